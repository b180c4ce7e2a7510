using System.Globalization;
using System.Resources;

namespace Sage.NA.AT_AU.Util.Resources
{
    /// <summary>
    /// The user-facing texts (Localization.resx, one .resx per further culture); an unknown key comes back as itself.
    /// </summary>
    public static class Localization
    {
        private static readonly ResourceManager resources = new ResourceManager("Sage.NA.AT_AU.Util.Resources.Localization", typeof(Localization).Assembly);

        public static string GetString(string key)
        {
            return resources.GetString(key, CultureInfo.CurrentUICulture) ?? key;
        }
    }
}
