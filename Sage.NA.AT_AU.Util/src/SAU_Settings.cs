/*
 * Holds the updater's settings as plain data classes and stores them through XmlSerializer, so
 * each class has public fields, a parameterless constructor and field initializers. The
 * initializers supply the defaults, and they stay in place for any element the stored XML leaves
 * out. SAU_Download also turns an action into its localized label. SAU_UpdateService is kept in
 * its own file under the app storage path: ReadMe copies the stored service address into the
 * current instance, and StoreMe writes the whole instance back.
 */
using System;
using System.IO;
using System.Xml.Serialization;
using Sage.NA.AT_AU.Util.Resources;

namespace Sage.NA.AT_AU.Util
{
    // The parts of SAU_Environment; each one is stored through XmlSerializer, so public fields and a parameterless ctor.

    public class SAU_Download
    {
        // the values 1..4 are the ones the console's action list uses
        public enum dnActions { Default = 0, TakeNoAction = 1, NotifyOnly = 2, DownloadOnly = 3, DownloadInstall = 4, DownloadAndInstall = DownloadInstall, InstallOnly = 5 };

        /// <summary>
        /// Used when no stored value overrides it; Default (0) is not the starting value, so a
        /// fresh settings object downloads without installing.
        /// </summary>
        public dnActions actions = dnActions.DownloadOnly;
        /// <summary>
        /// Built from the machine-wide common application data folder, so every user on the machine
        /// shares it; it is computed each time an instance is constructed.
        /// </summary>
        public string directory = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SageAdvisorUpdate", "Downloads");

        /// <summary>
        /// Only the four console actions get a localized label. Default, InstallOnly and any other
        /// cast number fall to the enum's own text, so InstallOnly gives "InstallOnly" and
        /// (dnActions)9 gives "9". DownloadAndInstall has the same value as DownloadInstall, so it
        /// gets the same label.
        /// </summary>
        public static string DownloadAction(dnActions action)
        {
            switch (action)
            {
                case dnActions.TakeNoAction: return Localization.GetString("dnActionTakeNoAction");
                case dnActions.NotifyOnly: return Localization.GetString("dnActionNotifyOnly");
                case dnActions.DownloadOnly: return Localization.GetString("dnActionDownloadOnly");
                case dnActions.DownloadInstall: return Localization.GetString("dnActionDownloadInstall");
                default: return action.ToString();
            }
        }
    }

    public class SAU_Schedule
    {
    }

    /// <summary>seconds</summary>
    public class SAU_Timeout
    {
        public int Check = 60;
        public int Download = 300;
    }

    public class SAU_Credentials
    {
        public string User = string.Empty;
        public string Password = string.Empty;
    }

    public class SAU_Proxy
    {
        public bool use;
        public bool usedefault;
        public bool usedefaultcredentials;
        public string address = string.Empty;
        public string domain = string.Empty;
        /// <summary>
        /// Created up front so callers can set credentials.User straight away, as the settings test
        /// does for SMTP, without checking for null.
        /// </summary>
        public SAU_Credentials credentials = new SAU_Credentials();
    }

    public class SAU_SMTP
    {
        public string server = string.Empty;
        /// <summary>
        /// Kept as text with a default of "25"; nothing here checks that it is a number.
        /// </summary>
        public string port = "25";
        public string from = string.Empty;
        public bool useSSL;
        public bool useCustomCredentials;
        public SAU_Credentials credentials = new SAU_Credentials();
    }

    /// <summary>the mail lists (addresses separated by ';' or ',') and how often to repeat a notice, in days</summary>
    public class SAU_EmailNotification
    {
        public string available = string.Empty;
        public string downloaded = string.Empty;
        public string installed = string.Empty;
        public string invoicesavailable = string.Empty;
        /// <summary>
        /// Both counts are in days, so by default an available update is announced again each day
        /// and an invoice each week.
        /// </summary>
        public int freqUpdateAvailNotify = 1;
        public int freqInvoiceAvailNotify = 7;

        /// <summary>
        /// A list counts as set only when it has some non-whitespace text, so a value of "  " turns
        /// that notice off just as an empty string does.
        /// </summary>
        public bool IsAvailableNotify() { return !string.IsNullOrWhiteSpace(available); }
        public bool IsDownloadNotify() { return !string.IsNullOrWhiteSpace(downloaded); }
        public bool IsInstalledNotify() { return !string.IsNullOrWhiteSpace(installed); }
        public bool IsInvoiceAvailable() { return !string.IsNullOrWhiteSpace(invoicesavailable); }
    }

    /// <summary>where the update catalogue is; kept apart from the user's settings in SAU_UpdateService.xml</summary>
    public class SAU_UpdateService
    {
        private const string FILENAME = "SAU_UpdateService.xml";

        public string updateserviceuri = string.Empty;

        /// <summary>
        /// This constructor leaves the file alone, so the serializer can build an instance inside
        /// ReadMe without reading the file again.
        /// </summary>
        public SAU_UpdateService() { } // needed for Serialization

        /// <summary>
        /// Passing true loads the stored address at once; any failure only leaves the address
        /// empty, because ReadMe logs the error and returns false.
        /// </summary>
        public SAU_UpdateService(bool bLoad)
        {
            if (bLoad) ReadMe();
        }

        /// <summary>
        /// Returns false, with the address left as it was, when the file is missing or reading it
        /// throws. It deserializes a whole second instance but copies only its address across.
        /// </summary>
        public bool ReadMe()
        {
            try
            {
                var filename = SAU_Environment.GetAppStoragePath(FILENAME);
                if (!File.Exists(filename)) return false;
                using (var reader = new StreamReader(filename))
                    updateserviceuri = ((SAU_UpdateService)new XmlSerializer(typeof(SAU_UpdateService)).Deserialize(reader)).updateserviceuri;
                return true;
            }
            catch (Exception ex)
            {
                // Errors are logged under the current method's name and then reported as false,
                // not rethrown.
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
                return false;
            }
        }

        /// <summary>
        /// StreamWriter creates or truncates the file, so each store replaces the earlier content
        /// completely; any failure is logged and gives false.
        /// </summary>
        public bool StoreMe()
        {
            try
            {
                using (var writer = new StreamWriter(SAU_Environment.GetAppStoragePath(FILENAME)))
                    new XmlSerializer(typeof(SAU_UpdateService)).Serialize(writer, this);
                return true;
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
                return false;
            }
        }
    }
}
