using System;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// What a product's update plug-in tells the updater about the installed product.
    /// </summary>
    public interface IManagedProduct
    {
        string ProductId { get; }
        string ProductLineName { get; }
        string VersionId { get; }
        string SerialNumber { get; }
        string ClientId { get; }
        string Locale { get; }
        string DisplayName { get; }
        long ExpiryGap { get; }
        bool IsNotifyOnly { get; }
        bool IsInstalled { get; }
        string[] Executables { get; }
        string CloseProduct();
        string PreInstallActions();
        string PostInstallActions();
    }

    public interface IManagedProduct2 : IManagedProduct
    {
        Attribute[] Attributes { get; }
    }

    /// <summary>
    /// A key/value pair a plug-in passes on to the update service.
    /// </summary>
    [Serializable]
    public class Attribute
    {
        public string Key { get; set; }
        public string Value { get; set; }

        public Attribute() { }
    }
}
