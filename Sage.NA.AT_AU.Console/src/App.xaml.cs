/*
 * Starts the console as a single-instance WPF program. Main scans the command line first: /service
 * hands the launch to a running service and exits, and /kill marks a shutdown request. Otherwise
 * the first instance shows the splash, sets cultures, loads App.xaml, runs a self-update check and
 * then the UI. A later instance started with /kill asks the console to shut down, and
 * SignalExternalCommandLineArgs lets the running instance act on /kill.
 */
using Microsoft.Shell;
using NLog;
using Sage.NA.AT_AU.Console.Properties;
using Sage.NA.AT_AU.Util;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows;
using WPFLocalizeExtension.Engine;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for App.xaml
    /// </summary>
    public partial class App : Application, ISingleInstanceApp
    {
        private static Logger logger = LogManager.GetCurrentClassLogger();

        #region Constants

        /// <summary>
        /// Key that SingleInstance uses to tell whether another console instance already holds the
        /// slot.
        /// </summary>
        private const string Unique = "Sage.NA.AT_AU.Console";

        #endregion Constants

        [STAThread]
        public static void Main()
        {
            bool StartingService = false;
            bool Shutdown = false;
            string[] args = Environment.GetCommandLineArgs();

            // GetCommandLineArgs puts the program path first. The loop stops at /kill, or at a
            // /service that finds the service running, so later arguments are not examined; a
            // /service with no running service is only logged and scanning goes on.
            for (int i = args.GetLowerBound(0); i <= args.GetUpperBound(0); i++)
            {
                logger.Debug("Testing Command Line Args {0}", args[i]);
                if (String.Equals(args[i], "/service", StringComparison.CurrentCultureIgnoreCase))
                {
                    logger.Trace("Is Service Running?");
                    if (ServiceManager.IsRunning)
                    {
                        logger.Info("Launching Console from Service");
                        ServiceManager.ExecuteCommand((int)Commands.LaunchConsole);
                        StartingService = true;
                        break;
                    }
                    else
                    {
                        logger.Trace("Servcie is not running");
                    }
                }
                else if (String.Equals(args[i], "/kill", StringComparison.CurrentCultureIgnoreCase))
                {
                    logger.Trace("Terminiating console with /kill command.");
                    Shutdown = true;
                    break;
                }
            }

            // When the service took over the launch, neither the working-directory change nor the
            // single-instance check happens.
            if (StartingService == false)
            {
                // Warning: Coding hack done after first build
                // This was to supports Relative Paths for loading DLL's using the .XML files
                Environment.CurrentDirectory = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
                
                // Only the first instance gets true. Cleanup below is reached even when the update
                // check or the UI throws, because the catch logs the exception and does not
                // rethrow.
                if (SingleInstance<App>.InitializeAsFirstInstance(Unique))
                {
                    // A first instance started with /kill does nothing except release the slot.
                    if (Shutdown == false)
                    {

                        // No high CPU usage task, so background worker is not needed
                        Splasher.Splash = new SplashScreen();
                        Splasher.ShowSplash();

                        App app = new App();
                        // The culture is applied before InitializeComponent loads App.xaml, so
                        // localized lookups made during that load already use it.
                        app.InitializeCultures();
                        app.InitializeComponent();

                        try
                        {
                            ClientManager clientManager = new ClientManager();

                            // The UI runs only when UpdateSelf(1) returns false; on true, Main
                            // goes straight to Cleanup.
                            if (clientManager.UpdateSelf(1) == false)
                            {
                                // If Service is running tell it not to launch.
                                if (ServiceManager.IsRunning)
                                {
                                    ServiceManager.ExecuteCommand((int)Commands.StopLaunch);
                                }
                                // Run the UI
                                app.Run();
                            }
                        }
                        catch (Exception ex)
                        {
                            MyOutput.LogException(ex, ReflectionUtil.current_method_name, "");
                        }
                    }

                    // Allow single instance code to perform cleanup operations
                    SingleInstance<App>.Cleanup();
                }
                else
                {
                    if (Shutdown)
                    {
                        ClientManager.ShutDownConsole();
                    }
                }
            }
            else
            {
                logger.Debug("Exiting Console to Launch from Service.");
            }
        }

        #region ISingleInstanceApp Members

        /// <summary>
        /// Handles an argument list handed over through ISingleInstanceApp: /kill shuts down the
        /// current application if there is one, other arguments are ignored, and true is always
        /// returned.
        /// </summary>
        public bool SignalExternalCommandLineArgs(IList<string> args)
        {
            for (int i = 0; i < args.Count; ++i)
            {
                if (String.Equals(args[i], "/kill", StringComparison.CurrentCultureIgnoreCase))
                {
                    if (Application.Current != null)
                    {
                        Application.Current.Shutdown();
                    }
                    break;
                }
            }

            return true;
        }

        #endregion ISingleInstanceApp Members

        /// <summary>
        /// An empty setting uses the current culture. Otherwise the name, such as 'xx-YY', is tried
        /// as given and, if it is not found, its first two letters 'xx' are tried. If that fallback
        /// fails too, including for a setting shorter than two characters, the invariant culture is
        /// used. The finally block applies the result to the localization dictionary and to the
        /// thread's culture and UI culture.
        /// </summary>
        private void InitializeCultures()
        {
            CultureInfo culture = CultureInfo.InvariantCulture;
            try
            {
                if (string.IsNullOrEmpty(Settings.Default.Culture) == true)
                {
                    culture = CultureInfo.CurrentCulture;
                }
                else
                {
                    culture = new CultureInfo(Settings.Default.Culture);
                }
            }
            catch (CultureNotFoundException)
            {
                try
                {
                    culture = new CultureInfo(Settings.Default.Culture.Substring(0, 2));
                }
                catch (Exception)
                {
                    culture = CultureInfo.InvariantCulture;
                }
            }
            finally
            {
                LocalizeDictionary.Instance.Culture = culture;
                Thread.CurrentThread.CurrentCulture = culture;
                Thread.CurrentThread.CurrentUICulture = culture;
            }
        }
    }
}
