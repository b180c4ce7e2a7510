/*
 * Shows and stores the proxy settings of the update client. The constructor copies each proxy
 * field of a new SAU_Environment into its control. The save handler builds another
 * SAU_Environment, writes every control back, stores it, asks ClientManager to reload the
 * environment and reports whether the store worked. No field is checked before storing.
 */
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Core;
using Sage.NA.AT_AU.Util;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for Config_Proxy.xaml: the proxy the update client goes through.
    /// </summary>
    public partial class Config_Proxy : UserControl
    {
        public Config_Proxy()
        {
            InitializeComponent();

            SAU_Environment sauEnvironment = new SAU_Environment(true);
            UseProxy.IsChecked = sauEnvironment.proxy.use;
            UseDefaultProxy.IsChecked = sauEnvironment.proxy.usedefault;
            UseDefaultCredentials.IsChecked = sauEnvironment.proxy.usedefaultcredentials;
            ProxyAddress.Text = sauEnvironment.proxy.address;
            ProxyDomain.Text = sauEnvironment.proxy.domain;
            ProxyUser.Text = sauEnvironment.proxy.credentials.User;
            ProxyPassword.Text = sauEnvironment.proxy.credentials.Password;
        }

        private void SaveProxyConfiguration_Click(object sender, RoutedEventArgs e)
        {
            SAU_Environment sauEnvironment = new SAU_Environment(true);
            // IsChecked is a nullable bool; comparing it with true turns the unset (null) state
            // into false.
            sauEnvironment.proxy.use = UseProxy.IsChecked == true;
            sauEnvironment.proxy.usedefault = UseDefaultProxy.IsChecked == true;
            sauEnvironment.proxy.usedefaultcredentials = UseDefaultCredentials.IsChecked == true;
            sauEnvironment.proxy.address = ProxyAddress.Text;
            sauEnvironment.proxy.domain = ProxyDomain.Text;
            sauEnvironment.proxy.credentials.User = ProxyUser.Text;
            sauEnvironment.proxy.credentials.Password = ProxyPassword.Text;
            bool saved = sauEnvironment.StoreMe();
            // The reload runs whether or not StoreMe succeeded, and the message box then reflects
            // only the StoreMe result.
            ClientManager.RefreshEnvironment();
            DXMessageBox.Show(Localization.GetString(saved ? "MsgSettingsSaved" : "MsgSettingsFailed"), Localization.GetString("SageAdvisorUpdate"), MessageBoxButton.OK, MessageBoxImage.Information);
        }
    }
}
