/*
 * Merges a plug-in's product information and one catalogue update into a single mutable row. The
 * constructor copies identity, links, expiry and notify-only state from ManagedProductInfo, and
 * version, id, type and size from SoftwareUpdate, together with the chosen download action and
 * launch parameters. Later code sets SelectedForProcessing and the action fields on the row.
 * PopulateExpiryDate is a separate static helper for choosing which expiry to keep, and ToString
 * gives a short multi-line summary.
 */
using System;
using System.Text;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// None is the enum's default, which the constructor keeps unless IsNotifyOnly is true.
    /// </summary>
    public enum NotificationOnly_enum { None, NotifyOnly };

    /// <summary>
    /// One available update of one product: a row of the updates grid and the input of ClientManager.DownloadUpdate.
    /// </summary>
    public class BindingProduct
    {
        /// <summary>
        /// Attributes and Executables are array references, so the row shares those arrays with
        /// mpi; mpi and su must both be non-null.
        /// </summary>
        public BindingProduct(ManagedProductInfo mpi, SoftwareUpdate su, SAU_Download.dnActions action, string launchparms)
        {
            ProductId = mpi.ProductId;
            DisplayName = mpi.DisplayName;
            VersionId = mpi.VersionId;
            SerialNumber = mpi.SerialNumber;
            ClientId = mpi.ClientId;
            Locale = mpi.Locale;
            OverrideCode = mpi.OverrideCode;
            Attributes = mpi.Attributes;
            Executables = mpi.Executables;
            linkProdDetail = mpi.linkProdDetail;
            linkBusCare = mpi.linkBusCare;
            linkChat = mpi.linkChat;
            linkInvoice = mpi.linkInvoice;
            ExpiryDate = mpi.ExpiryDate;
            NotifyOnly = mpi.IsNotifyOnly ? NotificationOnly_enum.NotifyOnly : NotificationOnly_enum.None;
            FriendlyName = su.FriendlyName;
            UpdateTypeId = su.UpdateTypeId;
            Description = su.Description;
            FutureVersionId = su.VersionId;
            UpdateId = su.UpdateId;
            FileLength = su.FileLength;
            DownloadAction = action;
            LaunchParms = launchparms;
        }

        /// <summary>the expiry date to keep for a maintenance state: none when maintenance does not apply</summary>
        public static DateTime PopulateExpiryDate(ManagedProductInfo.MnSState state, DateTime expirydate)
        {
            // NotApplicable and Unknown both give the fixed early date built here; every other
            // state returns the given date unchanged.
            return (state == ManagedProductInfo.MnSState.NotApplicable || state == ManagedProductInfo.MnSState.Unknown) ? new DateTime(1900, 1, 1) : expirydate;
        }

        public string ProductId { get; set; }
        public string DisplayName { get; set; }
        public string VersionId { get; set; }
        public string SerialNumber { get; set; }
        public string ClientId { get; set; }
        public string Locale { get; set; }
        public string OverrideCode { get; set; }
        public string FriendlyName { get; set; }
        public string UpdateTypeId { get; set; }
        public string Description { get; set; }
        public string FutureVersionId { get; set; }
        public string UpdateId { get; set; }
        public string LaunchParms { get; set; }
        public long FileLength { get; set; }
        public DateTime ExpiryDate { get; set; }
        public Attribute[] Attributes { get; set; }
        public string[] Executables { get; set; }
        public SAU_Download.dnActions DownloadAction { get; set; }
        /// <summary>
        /// The constructor leaves this unset, so it starts at the enum's zero value.
        /// </summary>
        public SAU_Download.dnActions DownloadAction_Override { get; set; }
        public NotificationOnly_enum NotifyOnly { get; set; }
        /// <summary>
        /// SelectedForProcessing, Preinstallaction and Postinstallaction all start false; a row
        /// must be marked selected before it is downloaded.
        /// </summary>
        public bool SelectedForProcessing { get; set; }
        public bool Preinstallaction { get; set; }
        public bool Postinstallaction { get; set; }
        public string linkProdDetail { get; set; }
        public string linkBusCare { get; set; }
        public string linkChat { get; set; }
        public string linkInvoice { get; set; }

        public override string ToString()
        {
            var sb = new StringBuilder();
            // Only the ids, versions, size and both actions are written; links and product details
            // are left out.
            MyOutput.Appendline(sb, "ProductId", ProductId);
            MyOutput.Appendline(sb, "VersionId", VersionId);
            MyOutput.Appendline(sb, "FutureVersionId", FutureVersionId);
            MyOutput.Appendline(sb, "UpdateId", UpdateId);
            MyOutput.Appendline(sb, "FileLength", FileLength.ToString());
            MyOutput.Appendline(sb, "DownloadAction", DownloadAction.ToString());
            MyOutput.Appendline(sb, "DownloadAction_Override", DownloadAction_Override.ToString());
            return sb.ToString();
        }
    }
}
