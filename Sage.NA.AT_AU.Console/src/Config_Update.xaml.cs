/*
 * Edits the update-check and download timeouts. The constructor shows the service address and both
 * timeouts from a new SAU_Environment. The save handler writes back only the two timeouts, then
 * has ClientManager reload the environment, so changes typed into the address field are not saved.
 */
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Core;
using Sage.NA.AT_AU.Util;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for Config_Update.xaml: the update service in use and the check and download timeouts.
    /// </summary>
    public partial class Config_Update : UserControl
    {
        public Config_Update()
        {
            InitializeComponent();

            SAU_Environment sauEnvironment = new SAU_Environment(true);
            UpdateServiceUri.Text = sauEnvironment.updateserviceuri;
            CheckTimeout.Text = sauEnvironment.timeout.Check.ToString();
            DownloadTimeout.Text = sauEnvironment.timeout.Download.ToString();
        }

        private void SaveUpdateConfiguration_Click(object sender, RoutedEventArgs e)
        {
            int check, download;
            bool saved = false;
            // Both texts must parse as integers above zero. For example, "30" and "0" fail on the
            // last test, so nothing is stored and the failure message appears. When this condition
            // is false, download may stay unassigned, but it is only read inside the branch.
            if (int.TryParse(CheckTimeout.Text, out check) && check > 0 && int.TryParse(DownloadTimeout.Text, out download) && download > 0)
            {
                SAU_Environment sauEnvironment = new SAU_Environment(true);
                sauEnvironment.timeout.Check = check;
                sauEnvironment.timeout.Download = download;
                saved = sauEnvironment.StoreMe();
                ClientManager.RefreshEnvironment();
            }
            DXMessageBox.Show(Localization.GetString(saved ? "MsgSettingsSaved" : "MsgSettingsFailed"), Localization.GetString("SageAdvisorUpdate"), MessageBoxButton.OK, MessageBoxImage.Information);
        }
    }
}
