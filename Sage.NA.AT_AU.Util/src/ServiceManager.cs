/*
 * Controls the updater's Windows service through ServiceController and passes it work through a
 * file. IsRunning, Stop and ExecuteCommand each open a fresh controller on the fixed service name,
 * log any error and report it as false. SAU_InstallParms writes its install command to a file
 * under the app storage path as soon as it is built, and IExist and DeleteMe check for that file
 * and remove it. StagingDescription reads staging values out of an update's description text.
 */
using System;
using System.IO;
using System.ServiceProcess;
using System.Xml.Serialization;

namespace Sage.NA.AT_AU.Util
{
    // Windows service custom commands must be 128..255
    public enum ServiceCommand { Update = 128 };
    /// <summary>
    /// These values continue from Update (128), so all three custom codes stay inside the 128..255
    /// range the service accepts.
    /// </summary>
    public enum Commands { LaunchConsole = 129, StopLaunch = 130 };

    /// <summary>
    /// Talks to the updater's Windows service; where there is no such service it is simply not running.
    /// </summary>
    public static class ServiceManager
    {
        public const string ServiceName = "Sage.NA.AT_AU.Service";

        /// <summary>
        /// Any exception, such as the one for a service that is not installed, reads as "not
        /// running".
        /// </summary>
        public static bool IsRunning
        {
            get
            {
                try
                {
                    using (var sc = new ServiceController(ServiceName))
                        return sc.Status == ServiceControllerStatus.Running;
                }
                catch (Exception)
                {
                    return false;
                }
            }
        }

        public static bool Stop()
        {
            try
            {
                using (var sc = new ServiceController(ServiceName))
                {
                    // Calling Stop on a service that is already stopped throws, so that case skips
                    // straight to success.
                    if (sc.Status != ServiceControllerStatus.Stopped)
                    {
                        sc.Stop();
                        // WaitForStatus throws a timeout exception after 30 seconds; the catch
                        // logs it, and the method then returns false even though the stop request
                        // was sent.
                        sc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30));
                    }
                    return true;
                }
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
                return false;
            }
        }

        /// <summary>
        /// Takes a plain int so that values from both ServiceCommand and Commands can be passed
        /// after a cast.
        /// </summary>
        public static bool ExecuteCommand(int command)
        {
            try
            {
                using (var sc = new ServiceController(ServiceName))
                    sc.ExecuteCommand(command);
                return true;
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
                return false;
            }
        }
    }

    /// <summary>
    /// The install command handed to the service in SAU_InstallParms.xml; the service deletes the file once it ran it.
    /// </summary>
    public class SAU_InstallParms
    {
        private const string FILENAME = "SAU_InstallParms.xml";

        public string cmd;
        public string args;
        public bool isSelfUpdate;

        public SAU_InstallParms() { } // needed for Serialization

        /// <summary>
        /// Writing the file is a side effect of this constructor: it overwrites any earlier
        /// command, and unlike the service methods it lets I/O and serialization errors reach the
        /// caller.
        /// </summary>
        public SAU_InstallParms(string cmd, string args, bool isSelfUpdate)
        {
            this.cmd = cmd;
            this.args = args;
            this.isSelfUpdate = isSelfUpdate;
            using (var writer = new StreamWriter(SAU_Environment.GetAppStoragePath(FILENAME)))
                new XmlSerializer(typeof(SAU_InstallParms)).Serialize(writer, this);
        }

        /// <summary>
        /// Checks only that the file exists; its contents are not read or validated.
        /// </summary>
        public bool IExist()
        {
            return File.Exists(SAU_Environment.GetAppStoragePath(FILENAME));
        }

        /// <summary>
        /// File.Delete does not throw when the file is already gone, so calling this twice is
        /// harmless.
        /// </summary>
        public void DeleteMe()
        {
            File.Delete(SAU_Environment.GetAppStoragePath(FILENAME));
        }
    }

    /// <summary>
    /// The staging instructions an update carries in its description: "name=value" items separated by ';' or
    /// line breaks (launchparms, preinstallaction, postinstallaction); other text is the description proper.
    /// </summary>
    public class StagingDescription
    {
        public string launchparms = string.Empty;
        public int preinstallaction;
        public int postinstallaction;

        public StagingDescription(string description)
        {
            // A null description behaves like an empty one, so all three values keep their
            // defaults (empty text, 0 and 0). Splitting on ';', CR and LF with empty entries
            // removed treats "a=1;;b=2" and a multi-line block the same way.
            foreach (var item in (description ?? string.Empty).Split(new[] { ';', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries))
            {
                // Only the first '=' separates name from value, so "launchparms=/x=1" gives the
                // value "/x=1". Items with no '=' at all are treated as plain description text and
                // skipped.
                var eq = item.IndexOf('=');
                if (eq < 0) continue;
                // The name is trimmed and lower-cased with the invariant culture, so "
                // PreInstallAction =2" still matches. The value is trimmed but keeps its case.
                var name = item.Substring(0, eq).Trim().ToLowerInvariant();
                var value = item.Substring(eq + 1).Trim();
                // A later item overrides an earlier one with the same name. An action value that
                // does not parse is ignored: "preinstallaction=3;preinstallaction=x" leaves 3.
                int n;
                if (name == "launchparms") launchparms = value;
                else if (name == "preinstallaction" && int.TryParse(value, out n)) preinstallaction = n;
                else if (name == "postinstallaction" && int.TryParse(value, out n)) postinstallaction = n;
            }
        }
    }
}
