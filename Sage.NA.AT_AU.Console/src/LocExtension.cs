// System.Windows.Localization (PresentationFramework) would make "Localization" ambiguous in the console's files.
global using Localization = Sage.NA.AT_AU.Util.Resources.Localization;

using System;
using System.Windows.Markup;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// XAML text from the localized resources, e.g. Header="{local:Loc ManageUpdates}": the same text that
    /// MainWindow compares a navigation header against.
    /// </summary>
    public class LocExtension : MarkupExtension
    {
        public LocExtension(string key)
        {
            Key = key;
        }

        public string Key { get; set; }

        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return Localization.GetString(Key);
        }
    }
}
