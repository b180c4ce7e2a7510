/*
 * A WPF settings panel for SMTP mail and notification recipients. The constructor copies stored
 * values from SAU_Environment into the text boxes. The save handlers validate the form, write the
 * values back through a fresh SAU_Environment and StoreMe, and report success or failure in a
 * localized DXMessageBox. The test handler first snapshots the stored settings, then validates,
 * saves and sends one test message per filled recipient list through MailManager. If anything
 * throws, it writes the snapshot back, so a failed test leaves the earlier stored settings in
 * place.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Windows.Controls;
using System.Windows.Media;
using Sage.NA.AT_AU.Util;
using Sage.NA.AT_AU.Util.Resources;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for NotificationSetup.xaml
    /// </summary>
    // ReSharper disable once RedundantExtendsListEntry
    public partial class NotificationSetup : UserControl
    {
        #region private variables
        /// <summary>
        /// Builds and sends the test messages, and supplies address lists to GetWrongFormatEmails.
        /// </summary>
        private readonly MailManager mailmanager = new MailManager();
        /// <summary>
        /// The list indices 1 to 4 choose which notification text box AddEmailsToList reads. The
        /// same numbers go to MailManager to name the notification type.
        /// </summary>
        private const int AVAILABLELIST = 1;
        private const int DOWNLOADEDLIST = 2;
        private const int INSTALLEDLIST = 3;
        private const int INVOICEAVAIL = 4;
        /// <summary>
        /// The invoice notification row is shown only when the stored enablefeature value equals
        /// this number.
        /// </summary>
        private const int PROFEATUREPACK = 4523;
        /// <summary>
        /// Product name and path placed in test messages, so they carry fixed sample values.
        /// </summary>
        private const string TESTNAME = "Test Product";
        private const string TESTPATH = @"C:\TestPath\";
        #endregion

        public NotificationSetup()
        {
            InitializeComponent();

            // Each load creates its own SAU_Environment(true) instead of sharing one across the
            // control.
            SAU_Environment sauEnvironment = new SAU_Environment(true);

            Server.Text = sauEnvironment.smtp.server;
            Port.Text = sauEnvironment.smtp.port;
            From.Text = sauEnvironment.smtp.from;
            EnableSsl.IsChecked = sauEnvironment.smtp.useSSL;
            UseCustCreds.IsChecked = sauEnvironment.smtp.useCustomCredentials;
            user.Text = sauEnvironment.smtp.credentials.User;
            passwordCredential.Text = sauEnvironment.smtp.credentials.Password;

            UpdatesAvailable.Text = sauEnvironment.emailnotification.available;
            UpdatesDownloaded.Text = sauEnvironment.emailnotification.downloaded;
            UpdatesInstalled.Text = sauEnvironment.emailnotification.installed;
            InvoiceAvail.Text = sauEnvironment.emailnotification.invoicesavailable;
            // When the feature value differs, the panel keeps whatever visibility the XAML gives
            // it.
            if (sauEnvironment.enablefeature == PROFEATUREPACK)
            {
                InvoiceAvailStackPanel.Visibility = System.Windows.Visibility.Visible;
            }
        }

        #region Message Box generic methods

        /// <summary>
        /// The localized message must contain a {0} placeholder, which receives the localized text
        /// for fieldid. The title comes from the SageAdvisorUpdate resource key.
        /// </summary>
        private static System.Windows.MessageBoxResult MyMessageBox(string messageid, string fieldid, System.Windows.MessageBoxButton button = System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage image = System.Windows.MessageBoxImage.Information)
        {
            return DevExpress.Xpf.Core.DXMessageBox.Show(String.Format(Localization.GetString(messageid), Localization.GetString(fieldid)), Localization.GetString("SageAdvisorUpdate"), button, image);
        }


        /// <summary>
        /// Same as the overload above, but shows the localized message without inserting a field
        /// name.
        /// </summary>
        private static System.Windows.MessageBoxResult MyMessageBox(string messageid, System.Windows.MessageBoxButton button = System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage image = System.Windows.MessageBoxImage.Information)
        {
            return DevExpress.Xpf.Core.DXMessageBox.Show(Localization.GetString(messageid), Localization.GetString("SageAdvisorUpdate"), button, image);
        }

        #endregion

        private static bool ValidateEmail(string emailaddress)
        {
            var regex = new Regex(@"\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*");
            var match = regex.Match(emailaddress);
            if (match.Success && match.Value.Equals(emailaddress))
                return true;
            else
                return false;
        }

        /// <summary>
        /// Prepends a comma before every entry, so ["a","b"] gives ",a,b" and an empty list gives
        /// an empty string.
        /// </summary>
        private static string EmailListOnString(List<string> emails)
        {
            string emailList = String.Empty;
            foreach (string email in emails)
            {
                emailList = emailList + "," + email;
            }
            return emailList;
        }

        /// <summary>
        /// Reduces an exception's ToString text to a short message. Because "." does not cross line
        /// breaks, only the rest of the first line holding "Exception:" is kept. For example,
        /// "System.Net.Mail.SmtpException: Failure sending mail." first becomes "Exception: Failure
        /// sending mail.", and the final replace leaves " Failure sending mail.", which the caller
        /// trims. Text with no "Exception:" yields an empty string.
        /// </summary>
        private static string GetErrorMessage(string errorMessage)
        {
            string errorStr = errorMessage;
            Regex regExp = new Regex("Exception:.*");

            Match match = regExp.Match(errorMessage);

            errorStr = match.Value;

            errorStr = Regex.Replace(errorStr, @"SmtpException:", String.Empty);

            regExp = new Regex(@"at System.*");
            match = regExp.Match(errorStr);

            // The matched stack-frame text is used as a pattern. With no match the pattern is
            // empty and the string is unchanged.
            errorStr = Regex.Replace(errorStr, match.Value, String.Empty);
            errorStr = Regex.Replace(errorStr, @"Learn more at", String.Empty);
            errorStr = Regex.Replace(errorStr, @"Exception:", String.Empty);

            return errorStr;
        }

        #region SMTP settings methods
        /// <summary>
        /// Snapshots the stored SMTP settings as seven strings in a fixed order: server, port,
        /// from, SSL, custom credentials, user, password. The catch block in
        /// TestEmailSettings_Click reads them back by these indices.
        /// </summary>
        private static List<string> FillSMTPList()
        {
            List<string> sauSMTP = new List<string>();
            var sauEnvironment = new SAU_Environment(true);

            sauSMTP.Add(sauEnvironment.smtp.server);
            sauSMTP.Add(sauEnvironment.smtp.port);
            sauSMTP.Add(sauEnvironment.smtp.from);
            // bool.ToString gives "True" or "False", which Convert.ToBoolean parses back on
            // restore.
            sauSMTP.Add(sauEnvironment.smtp.useSSL.ToString());
            sauSMTP.Add(sauEnvironment.smtp.useCustomCredentials.ToString());
            sauSMTP.Add(sauEnvironment.smtp.credentials.User);
            sauSMTP.Add(sauEnvironment.smtp.credentials.Password);

            return sauSMTP;

        }
        #endregion

        #region Notification settings methods

        /// <summary>
        /// Snapshots the four stored recipient lists in the order available, downloaded, installed,
        /// invoices, matching the indices read on restore.
        /// </summary>
        private static List<string> FillEmailNotificationList()
        {
            var sauNotificationInfo = new List<string>();
            var sauEnvironment = new SAU_Environment(true);

            sauNotificationInfo.Add(sauEnvironment.emailnotification.available);
            sauNotificationInfo.Add(sauEnvironment.emailnotification.downloaded);
            sauNotificationInfo.Add(sauEnvironment.emailnotification.installed);
            sauNotificationInfo.Add(sauEnvironment.emailnotification.invoicesavailable);

            return sauNotificationInfo;
        }
        #endregion

        #region SMTP server Configuration methods

        /// <summary>
        /// Checks server, port and from in that order and stops at the first blank one, so the user
        /// sees only one message at a time. User and password are required only while UseCustCreds
        /// is checked.
        /// </summary>
        private bool SMTPRequiredFieldsValidation()
        {
            //Check mandatory fields
            if (string.IsNullOrWhiteSpace(Server.Text))
            {
                MyMessageBox("MsgFieldIsRequired", "Error_Server", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                return false;
            }
            if (string.IsNullOrWhiteSpace(Port.Text))
            {
                MyMessageBox("MsgFieldIsRequired", "Error_Port", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                return false;
            }
            if (string.IsNullOrWhiteSpace(From.Text))
            {
                MyMessageBox("MsgFieldIsRequired", "Error_From", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                return false;
            }

            //check the mandatory fields if UseCustCreds is checked
            if (UseCustCreds.IsChecked.Value)
            {
                if (string.IsNullOrWhiteSpace(user.Text))
                {
                    MyMessageBox("MsgFieldIsRequired", "Error_User", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                    return false;
                }
                if (string.IsNullOrWhiteSpace(passwordCredential.Text))
                {
                    MyMessageBox("MsgFieldIsRequired", "Error_Password", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Runs the required-field checks first, then makes sure From holds exactly one address.
        /// </summary>
        private bool SmtpFormValidated()
        {
            if (!SMTPRequiredFieldsValidation())
                return false;

            if (From.Text.Contains(";"))
            {
                List<string> fromList = new List<string>(From.Text.Split(';'));
                fromList.Remove(string.Empty);
                if (fromList.Count > 1)
                {
                    MyMessageBox("MsgOnlyOneAddressInFromField", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                    return false;
                }
            }

            if (!ValidateEmail(From.Text))
            {
                MyMessageBox("MsgEmailAddressValidate", From.Text, System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                return false;

            }

            return true;
        }

        /// <summary>
        /// Loads the current stored settings, overwrites only the SMTP part from the form, and
        /// returns StoreMe's result. The notification lists are written back as they were loaded.
        /// </summary>
        private bool SaveSMTPConfigurationInfo()
        {
            var sauEnvironment = new SAU_Environment(true);
            sauEnvironment.smtp.server = Server.Text;
            sauEnvironment.smtp.port = Port.Text;
            sauEnvironment.smtp.from = From.Text;
            sauEnvironment.smtp.useSSL = EnableSsl.IsChecked.Value;
            sauEnvironment.smtp.useCustomCredentials = UseCustCreds.IsChecked.Value;
            // User and password are saved even when the credential boxes are disabled, so their
            // text persists after unchecking.
            sauEnvironment.smtp.credentials.User = user.Text;
            sauEnvironment.smtp.credentials.Password = passwordCredential.Text;
            return sauEnvironment.StoreMe();
        }

        /// <summary>
        /// Validation shows its own message on failure, so nothing more is shown when it fails.
        /// Save success and failure get separate localized messages.
        /// </summary>
        private void SaveSMTPConfiguration_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            if (SmtpFormValidated())
            {
                if (SaveSMTPConfigurationInfo())
                {
                    DevExpress.Xpf.Core.DXMessageBox.Show(Localization.GetString("MsgSettingsSaved"), Localization.GetString("SageAdvisorUpdate"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                }
                else
                {
                    DevExpress.Xpf.Core.DXMessageBox.Show(Localization.GetString("MsgSettingsFailed"), Localization.GetString("SageAdvisorUpdate"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                }
            }   
        }

        #endregion

        #region Email Notification methods

        /// <summary>
        /// Saves the four recipient lists without validating them, so callers must run
        /// FormValidated first.
        /// </summary>
        private bool SaveMailConfigurationInfo()
        {
            var sauEnvironment = new SAU_Environment(true);
            sauEnvironment.emailnotification.available = UpdatesAvailable.Text;
            sauEnvironment.emailnotification.downloaded = UpdatesDownloaded.Text;
            sauEnvironment.emailnotification.installed = UpdatesInstalled.Text;
            sauEnvironment.emailnotification.invoicesavailable = InvoiceAvail.Text;
            return sauEnvironment.StoreMe();
        }

        private void SaveMailConfiguration_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            if (FormValidated())
            {
                if (SaveMailConfigurationInfo())
                {
                    DevExpress.Xpf.Core.DXMessageBox.Show(Localization.GetString("MsgSettingsSaved"), Localization.GetString("SageAdvisorUpdate"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                }
                else
                {
                    DevExpress.Xpf.Core.DXMessageBox.Show(Localization.GetString("MsgSettingsFailed"), Localization.GetString("SageAdvisorUpdate"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                }
            }
        }

        /// <summary>
        /// These four checks decide whether a list counts as filled, both for the test requirement
        /// and for which test messages are sent.
        /// </summary>
        private bool IsAvailableNotNull()
        {
            return !string.IsNullOrWhiteSpace(UpdatesAvailable.Text);
        }

        private bool IsDownloadedNotNull()
        {
            return !string.IsNullOrWhiteSpace(UpdatesDownloaded.Text);
        }

        private bool IsInstalledNotNull()
        {
            return !string.IsNullOrWhiteSpace(UpdatesInstalled.Text);
        }

        private bool IsInvoiceAvailNotNull()
        {
            return !string.IsNullOrWhiteSpace(InvoiceAvail.Text);
        }

        /// <summary>
        /// Tests the lists in the order available, downloaded, installed, invoices. It stops at the
        /// first invalid one and shows a single message for it. Empty lists are valid.
        /// </summary>
        private bool FormValidated()
        {
            var isValid = false;

            if (!ValidateMultipleEmail(AVAILABLELIST))
            {
                MyMessageBox("MsgAvailableMultipleEmailAddressValidate", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
            }
            else if (!ValidateMultipleEmail(DOWNLOADEDLIST))
            {
                MyMessageBox("MsgDownloadMultipleEmailAddressValidate", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
            }
            else if (!ValidateMultipleEmail(INSTALLEDLIST))
            {
                MyMessageBox("MsgInstalledMultipleEmailAddressValidate", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
            }
            else if (!ValidateMultipleEmail(INVOICEAVAIL))
            {
                MyMessageBox("MsgInstalledMultipleEmailAddressValidate", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
            }
            else
            {
                isValid = true;
            }

            return isValid;
        }

        private List<string> AddEmailsToList(int listIndex)
        {
            var emailList = new List<string>();
            var emails = string.Empty;

            switch (listIndex)
            {
                case AVAILABLELIST:
                    emails = UpdatesAvailable.Text;
                    break;
                case DOWNLOADEDLIST:
                    emails = UpdatesDownloaded.Text;
                    break;
                case INSTALLEDLIST:
                    emails = UpdatesInstalled.Text;
                    break;
                case INVOICEAVAIL:
                    emails = InvoiceAvail.Text;
                    break;
            }

            // Text of only whitespace is not empty here, so it yields one blank entry.
            if (emails != String.Empty)
            {
                emailList = new List<string>(emails.Split(';'));
            }

            return emailList;
        }

        /// <summary>
        /// Collects the trimmed entries that fail ValidateEmail from the list MailManager returns
        /// for the index. List.Remove drops only the first empty entry.
        /// </summary>
        private List<string> GetWrongFormatEmails(int listIndex)
        {
            List<string> emailList = mailmanager.addEmailsToList(listIndex);
            List<string> wrongAddresses = new List<string>();

            emailList.Remove(String.Empty);

            foreach (string emailaddr in emailList)
            {
                if (!ValidateEmail(emailaddr.Trim()))
                {
                    wrongAddresses.Add(emailaddr.Trim());
                }

            }

            return wrongAddresses;
        }

        private bool ValidateMultipleEmail(int listIndex)
        {
            List<string> emailList = AddEmailsToList(listIndex);
            emailList.Remove(String.Empty);

            foreach (string emailaddr in emailList)
            {
                if (!ValidateEmail(emailaddr.Trim()))
                {
                    return false;
                }

            }
            return true;
        }
        #endregion

        #region Send test email methods

        /// <summary>
        /// Passes if any of the four recipient boxes has text. The stop message here is a literal
        /// string, not a localized resource.
        /// </summary>
        private bool UpdatesFieldsRequired()
        {
            if (IsAvailableNotNull())
                return true;
            if (IsDownloadedNotNull())
                return true;
            if (IsInstalledNotNull())
                return true;
            if (IsInvoiceAvailNotNull())
                return true;

            DevExpress.Xpf.Core.DXMessageBox.Show("At least one email address is required under Notification Type in order to test.", "Sage Advisor Update", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Stop);
            return false;
        }

        /// <summary>
        /// The stored settings are snapshotted before validation or saving, so the catch block can
        /// restore what was stored before this click.
        /// </summary>
        private void TestEmailSettings_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            string errorMsg = string.Empty;
            List<string> sauSMTP = FillSMTPList();
            List<string> sauNotificationInfo = FillEmailNotificationList();

            // && stops at the first failing check, so the user sees at most one validation
            // message.
            if (SmtpFormValidated() && UpdatesFieldsRequired() && FormValidated())
            {
                var isMailServerConfigValid = SmtpFormValidated();
                var isNotificationListValid = FormValidated();

                try
                {
                    if (isMailServerConfigValid)
                    {
                        // Both parts are stored before sending, and the send calls follow only
                        // after these saves.
                        SaveSMTPConfigurationInfo();
                    }

                    if (isNotificationListValid)
                    {
                        SaveMailConfigurationInfo();
                    }

                    if (isMailServerConfigValid)
                    {
                        if (isNotificationListValid)
                        {

                            var sauEnvironment = new SAU_Environment(true);
                            sauEnvironment.ReadMe();
                            // One test message is sent for each filled list, each built with the
                            // fixed test product name. An exception from any send skips the
                            // remaining sends and the success message.
                            if (IsAvailableNotNull())
                            {
                                string body = mailmanager.getBody(AVAILABLELIST, TESTNAME, null, "");
                                mailmanager.sendEmail(AVAILABLELIST, TESTNAME, body, TESTPATH);
                            }
                            if (IsDownloadedNotNull())
                            {
                                string body = mailmanager.getBody(DOWNLOADEDLIST, TESTNAME, null, "");
                                mailmanager.sendEmail(DOWNLOADEDLIST, TESTNAME, body, TESTPATH);
                            }
                            if (IsInstalledNotNull())
                            {
                                string body = mailmanager.getBody(INSTALLEDLIST, TESTNAME, null, "");
                                mailmanager.sendEmail(INSTALLEDLIST, TESTNAME, body, TESTPATH);
                            }
                            if (IsInvoiceAvailNotNull())
                            {
                                string body = mailmanager.getBody(INVOICEAVAIL, TESTNAME, null, "");
                                mailmanager.sendEmail(INVOICEAVAIL, TESTNAME, body, TESTPATH);
                            }
                        }
                    }

                    DevExpress.Xpf.Core.DXMessageBox.Show(Localization.GetString("MsgSettingsSaveEmailSent"), Localization.GetString("SageAdvisorUpdate"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                }
                catch (Exception ex)
                {
                    // Any exception from saving or sending lands here. Its text is cut down by
                    // GetErrorMessage before it is shown.
                    errorMsg = GetErrorMessage(ex.ToString()).Trim();
                    // Writes the pre-click snapshot back. The Count checks make sure the index
                    // reads below stay within the lists built by FillEmailNotificationList and
                    // FillSMTPList.
                    var sauEnvironment = new SAU_Environment(true);

                    if (sauNotificationInfo != null && sauNotificationInfo.Count == 4)
                    {
                        sauEnvironment.emailnotification.available = sauNotificationInfo[0];
                        sauEnvironment.emailnotification.downloaded = sauNotificationInfo[1];
                        sauEnvironment.emailnotification.installed = sauNotificationInfo[2];
                        sauEnvironment.emailnotification.invoicesavailable = sauNotificationInfo[3];
                        sauEnvironment.StoreMe();
                    }

                    // ReSharper disable once InvertIf
                    if (sauSMTP != null && sauSMTP.Count == 7)
                    {
                        // Restores the SMTP values by the positions set in FillSMTPList; changing
                        // that order would scramble the restored fields.
                        sauEnvironment.smtp.server = sauSMTP[0];
                        sauEnvironment.smtp.port = sauSMTP[1];
                        sauEnvironment.smtp.from = sauSMTP[2];
                        sauEnvironment.smtp.useSSL = Convert.ToBoolean(sauSMTP[3]);
                        sauEnvironment.smtp.useCustomCredentials = Convert.ToBoolean(sauSMTP[4]);
                        sauEnvironment.smtp.credentials.User = sauSMTP[5];
                        sauEnvironment.smtp.credentials.Password = sauSMTP[6];
                        sauEnvironment.StoreMe();
                    }
                    // The error box shows the extracted text under a literal title.
                    DevExpress.Xpf.Core.DXMessageBox.Show(errorMsg, "Sage Advisor Update", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error);
                }
            }

        }
        #endregion

        /// <summary>
        /// Enables the credential boxes and clears their gray background.
        /// </summary>
        private void UseCustCreds_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            user.IsEnabled = true;
            passwordCredential.IsEnabled = true;
            user.Background = new System.Windows.Media.SolidColorBrush(Colors.Transparent);
            passwordCredential.Background = new System.Windows.Media.SolidColorBrush(Colors.Transparent);
        }

        /// <summary>
        /// Disables and grays the credential boxes. Their text is kept and still saved.
        /// </summary>
        private void UseCustCreds_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            user.IsEnabled = false;
            passwordCredential.IsEnabled = false;
            user.Background = new System.Windows.Media.SolidColorBrush(Colors.LightGray);
            passwordCredential.Background = new System.Windows.Media.SolidColorBrush(Colors.LightGray);
        }
    }
}
