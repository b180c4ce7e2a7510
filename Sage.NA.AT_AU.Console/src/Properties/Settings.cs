using System.Configuration;

namespace Sage.NA.AT_AU.Console.Properties
{
    /// <summary>
    /// The console's settings.
    /// </summary>
    internal sealed class Settings : ApplicationSettingsBase
    {
        private static readonly Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        /// <summary>
        /// Culture name of the console (e.g. "en-US"); empty means the culture of the machine.
        /// </summary>
        [UserScopedSetting]
        [DefaultSettingValue("")]
        public string Culture
        {
            get { return (string)this["Culture"]; }
            set { this["Culture"] = value; }
        }
    }
}
