// Stand-in for WPFLocalizeExtension's LocalizeDictionary: only Instance.Culture, the culture that localized
// lookups of the update console use. Setting it also sets the UI culture of threads started afterwards.
using System.Globalization;

namespace WPFLocalizeExtension.Engine
{
    public sealed class LocalizeDictionary
    {
        private static readonly LocalizeDictionary instance = new LocalizeDictionary();
        private CultureInfo culture = CultureInfo.CurrentUICulture;

        private LocalizeDictionary()
        {
        }

        public static LocalizeDictionary Instance
        {
            get { return instance; }
        }

        public CultureInfo Culture
        {
            get { return culture; }
            set
            {
                culture = value ?? CultureInfo.InvariantCulture;
                CultureInfo.DefaultThreadCurrentUICulture = culture;
            }
        }
    }
}
