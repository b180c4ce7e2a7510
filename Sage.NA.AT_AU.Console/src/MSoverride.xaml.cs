/*
 * Shows each product's override entries in a grid bound to a ProductOverrides instance and stores
 * them on request. After a successful store, it makes the main window's updates grid check for
 * updates again. A value converter in the same file turns a maintenance state into a pack URI for
 * its status icon.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Navigation;
using DevExpress.Xpf.Core;
using Sage.NA.AT_AU.Util;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for MSoverride.xaml: each product's maintenance state and the override code that the
    /// user was given; the code is stored in ProductOverrides and sent with the next check for updates.
    /// </summary>
    public partial class MSoverride : UserControl
    {
        private readonly MainWindow mainWindow;
        /// <summary>
        /// The grid is bound to this instance's list, and the save handler stores this same
        /// instance, so grid edits and the saved data stay tied to one object for the page's
        /// lifetime.
        /// </summary>
        private readonly ProductOverrides productOverrides = new ProductOverrides();

        public MSoverride(MainWindow mainWindow)
        {
            InitializeComponent();
            this.mainWindow = mainWindow;
            gridOverrides.DataSource = productOverrides.BindListProductOverride;
        }

        private void SaveOverrides_Click(object sender, RoutedEventArgs e)
        {
            if (productOverrides.StoreMe())
            {
                DXMessageBox.Show(Localization.GetString("MsgSettingsSaved"), Localization.GetString("SageAdvisorUpdate"), MessageBoxButton.OK, MessageBoxImage.Information);
                // Reaches through MainWindow to the updates page's grid, so the MainWindow passed
                // to the constructor must be non-null and its availableUpdates already created.
                mainWindow.availableUpdates.gridManageUpdates.CheckForUpdates();
            }
            else
            {
                DXMessageBox.Show(Localization.GetString("MsgSettingsFailed"), Localization.GetString("SageAdvisorUpdate"), MessageBoxButton.OK, MessageBoxImage.Information);
            }
        }

        private void Hyperlink_RequestNavigate(object sender, RequestNavigateEventArgs e)
        {
            // A null or empty URI is ignored; any other address is handed to Process.Start to
            // open.
            if (e.Uri != null && string.IsNullOrEmpty(e.Uri.ToString()) == false)
            {
                System.Diagnostics.Process.Start(e.Uri.ToString());
            }
        }
    }

    /// <summary>
    /// The status icon (ImageUtil) of a maintenance state.
    /// </summary>
    public class MSoverride_StatusImageConverter : MarkupExtension, IValueConverter
    {
        public Object Convert(Object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            Agent.FeatureStatus status;
            // A null value, or text that parses as no FeatureStatus name or number, maps to 0.
            // Enum.TryParse also accepts numeric text such as "2", including numbers with no named
            // member.
            int intStatus = (value != null && Enum.TryParse(value.ToString(), out status)) ? (int)status : 0;
            // The name from ImageUtil.GetNameImage is appended to the pack application authority,
            // so it must be a resource path inside the application.
            return new Uri("pack://application:,,,/" + ImageUtil.GetNameImage(intStatus));
        }

        public Object ConvertBack(Object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }

        public override Object ProvideValue(IServiceProvider serviceProvider)
        {
            // Returning itself lets XAML use the converter inline as a markup extension instead of
            // declaring it as a resource.
            return this;
        }
    }
}
