/*
 * Main console window. A navigation bar picks which view fills ManagedContent, and
 * ManageMenuSelection maps the selected localized label to that view, the banner title and a help
 * context number. The updates view is created once in the constructor and reused, while every
 * other view is built new on each selection. F1 or the help icon opens a local help page in the
 * default browser, with the current help number as its fragment, and then raises the browser
 * window with SetWindowPos. Loading the window closes the splash shown by Main.
 */
using NLog;
using Sage.NA.AT_AU.Util;
using Sage.NA.AT_AU.Util.Resources;
using System;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for MainWindow.xaml
    /// </summary>
    public partial class MainWindow : Window
    {
        #region WindowsDLL

        /// <summary>
        /// Win32 call used by LaunchHelp to put the browser window on top. hwndtop is zero, the
        /// HWND_TOP value, and the flags keep the window's size and position while showing it.
        /// </summary>
        [DllImport("user32.dll", SetLastError = true)]
        public static extern bool SetWindowPos(IntPtr hwnd, IntPtr hwndinsertafter, int x, int y, int w, int h, uint uflags);

        //flags for positioning
        private const uint SWPNOSIZE = 0x0001;

        private const uint SWPNOMOVE = 0x0002;
        private const uint SWPSHOWWINDOW = 0x0040;
        private static readonly IntPtr hwndtop = new IntPtr(0);

        #endregion WindowsDLL

        private static readonly Logger logger = LogManager.GetCurrentClassLogger();

        /// <summary>
        /// Help context numbers appended to the help page address. The welcome number is only the
        /// field's initial value, because the constructor switches to the updates view's number.
        /// </summary>
        private const int IDHWELCOME = 1000;

        private const int IDHCONFIGDOWNLOADWINDOW = 1001;
        private const int IDHCONFIGPROXYWINDOW = 1002;
        private const int IDHCONFIGUPDATEWINDOW = 1003;
        private const int IDHHISTORYWINDOW = 1004;
        private const int IDHMANAGEUPDATESWINDOW = 1005;
        private const int IDHNOTIFICATIONWINDOW = 1006;
        private const int IDHMANAGEMSWINDOW = 1007;

        private readonly AvailableUpdates inMemAvailableUpdates;

        public AvailableUpdates availableUpdates
        {
            get { return inMemAvailableUpdates; }
        }

        private int currenthelpid = IDHWELCOME;

        /// <summary>
        /// Shows the updates view at start, with its title and help number, and subscribes to its
        /// events so its grid can move the window to another view and the view can set this
        /// window's cursor.
        /// </summary>
        public MainWindow()
        {
            InitializeComponent();
            if (inMemAvailableUpdates == null)
            {
                inMemAvailableUpdates = new AvailableUpdates(this);
            }
            BannerTitle.Text = GetLocalString("ManageUpdates");
            curVersion.Text = "v" + Assembly.GetExecutingAssembly().GetName().Version.ToString();
            currenthelpid = IDHMANAGEUPDATESWINDOW;
            ManagedContent.Content = inMemAvailableUpdates;
            inMemAvailableUpdates.gridManageUpdates.JumpToBusinessCare += new EventHandler(gridManageUpdates_JumpToBusinessCare);
            inMemAvailableUpdates.SetCursor += new EventHandler<EventArgs<Cursor>>(inMemAvailableUpdates_SetCursor);
        }

        private void inMemAvailableUpdates_SetCursor(object sender, EventArgs<Cursor> e)
        {
            this.Cursor = e.Value;
        }

        /// <summary>
        /// Switches the content first, then makes the matching navigation group active.
        /// </summary>
        private void gridManageUpdates_JumpToBusinessCare(object sender, System.EventArgs e)
        {
            ManageMenuSelection(GetLocalString("SageBusinessCare"));
            navBar.ActiveGroup = SageBusinessCare;
        }

        private static string GetLocalString(string resourceKey)
        {
            return Localization.GetString(resourceKey);
        }

        /// <summary>
        /// Reads the default value of the http open command under HKEY_CLASSES_ROOT and extracts
        /// the executable. A quoted command is split on quotes: '"X:\b.exe" "%1"' gives parts[1] =
        /// 'X:\b.exe'. An unquoted command is cut just after the first '.exe', so 'X:\b.exe %1'
        /// gives 'X:\b.exe'; without '.exe' the trimmed command is returned.
        /// </summary>
        private static string GetDefaultBrowserPath()
        {
            using (Microsoft.Win32.RegistryKey regkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(@"http\shell\open\command", false))
            {
                string command = (string)regkey.GetValue(null, null);
                string[] parts = command.Split('"');
                if (parts.Length > 1)
                {
                    return parts[1];
                }
                int exeEnd = command.IndexOf(".exe", StringComparison.OrdinalIgnoreCase);
                return exeEnd >= 0 ? command.Substring(0, exeEnd + 4) : command.Trim();
            }
        }

        /// <summary>
        /// Matching is by exact localized text, so a label must equal one of these resource
        /// strings; any other text leaves the content, title and help number as they were. The
        /// three configuration pages share one banner title but keep separate help numbers.
        /// </summary>
        private void ManageMenuSelection(string selection)
        {
            if (selection == GetLocalString("ManageUpdates"))
            {
                ManagedContent.Content = inMemAvailableUpdates;
                BannerTitle.Text = selection;
                currenthelpid = IDHMANAGEUPDATESWINDOW;
            }
            else if (selection == GetLocalString("Notification"))
            {
                ManagedContent.Content = new NotificationSetup();
                BannerTitle.Text = selection;
                currenthelpid = IDHNOTIFICATIONWINDOW;
            }
            else if (selection == GetLocalString("History"))
            {
                ManagedContent.Content = new History();
                BannerTitle.Text = selection;
                currenthelpid = IDHHISTORYWINDOW;
            }
            else if (selection == GetLocalString("SageBusinessCare"))
            {
                ManagedContent.Content = new MSoverride(this);
                BannerTitle.Text = GetLocalString("SageBusinessCare2Line");
                currenthelpid = IDHMANAGEMSWINDOW;
            }

            else if (selection == GetLocalString("Update"))
            {
                ManagedContent.Content = new Config_Update();
                BannerTitle.Text = GetLocalString("Configuration");
                currenthelpid = IDHCONFIGUPDATEWINDOW;
            }
            else if (selection == GetLocalString("Proxy"))
            {
                ManagedContent.Content = new Config_Proxy();
                BannerTitle.Text = GetLocalString("Configuration");
                currenthelpid = IDHCONFIGPROXYWINDOW;
            }
            else if (selection == GetLocalString("Download"))
            {
                ManagedContent.Content = new Config_Download();
                BannerTitle.Text = GetLocalString("Configuration");
                currenthelpid = IDHCONFIGDOWNLOADWINDOW;
            }
        }

        private void LeftPane_ItemSelected(object sender, DevExpress.Xpf.NavBar.NavBarItemSelectedEventArgs e)
        {
            ManageMenuSelection((e.Item.Content).ToString());
        }

        /// <summary>
        /// Activating the configuration group shows its update page and selects its first item; any
        /// other group is looked up by its header text.
        /// </summary>
        private void LeftPan_ActiveGroupChanged(object sender, DevExpress.Xpf.NavBar.NavBarActiveGroupChangedEventArgs e)
        {
            if ((e.Group.Header).ToString() == GetLocalString("Configuration"))
            {
                ManageMenuSelection(GetLocalString("Update"));
                e.Group.SelectedItemIndex = 0;
            }
            else
            {
                ManageMenuSelection((e.Group.Header).ToString());
            }
        }

        // This is how we launch our help via the question mark.
        private void Help_Clicked(object sender, MouseButtonEventArgs e)
        {
            LaunchHelp();
        }

        /// <summary>
        /// Closes the splash that Main shows before the application runs.
        /// </summary>
        private void IsLoaded(object sender, RoutedEventArgs e)
        {
            Splasher.CloseSplash();
        }

        // This is how we launch our help via the F1 button.
        private void MainWindow_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.F1)
            {
                LaunchHelp();
            }
        }

        // Format and open our specific help file in the correct browser.
        private void LaunchHelp()
        {
            // Builds a file URI for WebHelp/Default_CSH.htm under the current directory, which
            // Main sets to the executable's folder. It appends '#' and the help number, for
            // example '#1004' on the history view, and passes the quoted result as the browser's
            // argument. Failures are logged and not rethrown.
            try
            {
                Uri HelpURL = new Uri(System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "WebHelp", "Default_CSH.htm"));

                var strport = "\"" + HelpURL + "#" + currenthelpid + "\"";
                // Disposing the Process object releases only this program's handle to it; the
                // browser keeps running.
                using (System.Diagnostics.Process myprocess = System.Diagnostics.Process.Start(GetDefaultBrowserPath(), strport))
                {
                    // Beginning with IE7 we have a performance optimization
                    // that disallows focus stealing. Must bring front through SetWindowsPos call.
                    SetWindowPos(myprocess.MainWindowHandle, hwndtop, 0, 0, 0, 0, SWPNOMOVE | SWPNOSIZE | SWPSHOWWINDOW);
                }
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.current_method_name, "");
            }
        }

        private void IsMainWindowInitialized(object sender, System.EventArgs e)
        {
        }
    }
}
