/*
 * Shows and saves the download settings. The constructor fills the action selector and the folder
 * from a freshly built SAU_Environment. The save handler builds a second one, overwrites those two
 * fields, stores it and has ClientManager reload its environment.
 */
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Core;
using Sage.NA.AT_AU.Util;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for Config_Download.xaml: what to do when updates are found, and where downloads go.
    /// </summary>
    public partial class Config_Download : UserControl
    {
        public Config_Download()
        {
            InitializeComponent();

            SAU_Environment sauEnvironment = new SAU_Environment(true);
            // The action enum is shown as its integer value, so the selector's items must carry
            // int values for the cast back to the enum on save to work.
            GlobalAction.SelectedValue = (int)sauEnvironment.download.actions;
            DownloadDirectory.Text = sauEnvironment.download.directory;
        }

        private void SaveDownloadConfiguration_Click(object sender, RoutedEventArgs e)
        {
            bool saved = false;
            // Nothing is stored when no action is selected or the folder is blank or only
            // whitespace; the user then sees the failure message.
            if (GlobalAction.SelectedValue != null && !string.IsNullOrWhiteSpace(DownloadDirectory.Text))
            {
                SAU_Environment sauEnvironment = new SAU_Environment(true);
                sauEnvironment.download.actions = (SAU_Download.dnActions)(int)GlobalAction.SelectedValue;
                sauEnvironment.download.directory = DownloadDirectory.Text.Trim();
                saved = sauEnvironment.StoreMe();
                ClientManager.RefreshEnvironment();
            }
            DXMessageBox.Show(Localization.GetString(saved ? "MsgSettingsSaved" : "MsgSettingsFailed"), Localization.GetString("SageAdvisorUpdate"), MessageBoxButton.OK, MessageBoxImage.Information);
        }
    }
}
