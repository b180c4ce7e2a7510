/*
 * Connects the updates page's buttons, progress bar and status texts to the embedded
 * gridManageUpdates control. The constructor subscribes to the grid's events, so the grid decides
 * visibility, button enabling, the last-checked text and the cursor. The click handlers only call
 * into the grid. A download click disables all three buttons first and then turns back on only
 * CheckUpdates; the two download buttons return only when the grid raises its enable events.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Sage.NA.AT_AU.Util;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for AvailableUpdates.xaml: hosts ManageUpdates with its buttons, progress bar and messages.
    /// </summary>
    public partial class AvailableUpdates : UserControl
    {
        /// <summary>
        /// Raised when the cursor needs to be changed.
        /// </summary>
        public event EventHandler<EventArgs<Cursor>> SetCursor;

        public AvailableUpdates(MainWindow mainWindow)
        {
            InitializeComponent();
            gridManageUpdates.SetUpdatingUpdatesVisibility += (s, e) => UpdatingUpdates.Visibility = e.Value;
            gridManageUpdates.SetNoUpdatesAvailVisibility += (s, e) => NoUpdatesAvail.Visibility = e.Value;
            gridManageUpdates.SetDownloadOnlyEnabled += (s, e) => DownloadOnly.IsEnabled = e.Value;
            gridManageUpdates.SetDownLoadnInstallEnabled += (s, e) => DownloadnInstall.IsEnabled = e.Value;
            // Value2 carries the time of the refresh; the "g" format gives the current culture's
            // short date followed by its short time.
            gridManageUpdates.SetRefreshData += (s, e) => LastRefresh.Text = "Last checked: " + e.Value2.ToString("g");
            // Passes the grid's cursor request on with this control as the sender; the null check
            // skips it when nobody has subscribed to SetCursor.
            gridManageUpdates.SetCursor += (s, e) =>
            {
                if (SetCursor != null)
                {
                    SetCursor(this, e);
                }
            };
        }

        private void CheckUpdates_Click(object sender, RoutedEventArgs e)
        {
            gridManageUpdates.CheckForUpdates();
        }

        private void DownloadOnly_Click(object sender, RoutedEventArgs e)
        {
            SetButtonsEnabled(false);
            gridManageUpdates.DownLoadUpdates(progressBar);
            // Only CheckUpdates comes back on here; DownloadOnly and DownloadnInstall stay
            // disabled until the grid raises SetDownloadOnlyEnabled or SetDownLoadnInstallEnabled.
            CheckUpdates.IsEnabled = true;
        }

        private void DownloadnInstall_Click(object sender, RoutedEventArgs e)
        {
            SetButtonsEnabled(false);
            gridManageUpdates.DownLoadnInstallUpdates(progressBar);
            CheckUpdates.IsEnabled = true;
        }

        private void SetButtonsEnabled(bool enabled)
        {
            CheckUpdates.IsEnabled = DownloadOnly.IsEnabled = DownloadnInstall.IsEnabled = enabled;
        }
    }
}
