/*
 * Builds and sends the notification mails. Each public send method picks one of the four list
 * numbers, has getBody compose the text and hands both to sendEmail. sendEmail looks up that
 * list's recipients and the SMTP settings, each through a fresh SAU_Environment(true) load, and
 * sends one message to all recipients. An empty list sends nothing. Exceptions from the SMTP
 * client or from parsing the port are not caught here and reach the caller.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Mail;
using System.Text;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// Sends the notification mails to the lists kept in SAU_Environment.emailnotification through the SMTP server
    /// in SAU_Environment.smtp; the settings are read again for every mail.
    /// </summary>
    public class MailManager
    {
        /// <summary>
        /// The list numbers also index the subject table in sendEmail, so 1 to 4 must stay in step
        /// with its entries.
        /// </summary>
        public const int AVAILABLELIST = 1;
        public const int DOWNLOADEDLIST = 2;
        public const int INSTALLEDLIST = 3;
        public const int INVOICEAVAIL = 4;

        private static readonly NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();

        public MailManager() { }

        public void sendNotificationsAvailable(ManagedProductInfo productinfo, SoftwareUpdate update)
        {
            sendEmail(AVAILABLELIST, productinfo.DisplayName, getBody(AVAILABLELIST, productinfo.DisplayName, update, string.Empty), string.Empty);
        }

        public void sendInvoicesAvailable(ManagedProductInfo productinfo)
        {
            sendEmail(INVOICEAVAIL, productinfo.DisplayName, getBody(INVOICEAVAIL, productinfo.DisplayName, null, productinfo.linkInvoice), string.Empty);
        }

        public void sendNotificationsDownloaded(BindingProduct product, string path)
        {
            sendEmail(DOWNLOADEDLIST, product.DisplayName, getBody(DOWNLOADEDLIST, product.DisplayName, null, path), path);
        }

        public void sendNotificationsInstalled(LogInfo log)
        {
            // The ?? "" guards keep Path.Combine from throwing when the log has no path or file;
            // with both null the body names an empty path.
            sendEmail(INSTALLEDLIST, log.DisplayName, getBody(INSTALLEDLIST, log.DisplayName, null, Path.Combine(log.DownloadPath ?? "", log.DownloadFile ?? "")), log.DownloadPath);
        }

        /// <summary>the addresses of one list (1 available, 2 downloaded, 3 installed, 4 invoices)</summary>
        public List<string> addEmailsToList(int list)
        {
            var notification = new SAU_Environment(true).emailnotification;
            string addresses;
            switch (list)
            {
                case AVAILABLELIST: addresses = notification.available; break;
                case DOWNLOADEDLIST: addresses = notification.downloaded; break;
                case INSTALLEDLIST: addresses = notification.installed; break;
                case INVOICEAVAIL: addresses = notification.invoicesavailable; break;
                default: addresses = string.Empty; break;
            }
            // Addresses may be separated by semicolons or commas, and blanks are dropped, so "a;
            // b,," gives the two entries a and b; an unknown list number gives an empty list.
            return (addresses ?? string.Empty).Split(new[] { ';', ',' }, StringSplitOptions.RemoveEmptyEntries)
                .Select(a => a.Trim()).Where(a => a.Length > 0).ToList();
        }

        /// <summary>
        /// Every body ends with the sender line naming the time and machine; a list number outside
        /// 1 to 4 gets only that line.
        /// </summary>
        public string getBody(int list, string name, SoftwareUpdate update, string path)
        {
            var sb = new StringBuilder();
            switch (list)
            {
                case AVAILABLELIST:
                    sb.AppendLine(string.Format("An update is available for {0}.", name));
                    // Without an update only the headline is written.
                    if (update != null)
                    {
                        sb.AppendLine(string.Format("Update: {0} {1}", update.FriendlyName, update.VersionId));
                        sb.AppendLine(update.Description);
                    }
                    break;
                case DOWNLOADEDLIST:
                    sb.AppendLine(string.Format("An update for {0} was downloaded to {1}.", name, path));
                    break;
                case INSTALLEDLIST:
                    sb.AppendLine(string.Format("An update for {0} was installed from {1}.", name, path));
                    break;
                case INVOICEAVAIL:
                    sb.AppendLine(string.Format("An invoice is available for {0}.", name));
                    if (!string.IsNullOrEmpty(path)) sb.AppendLine(path);
                    break;
            }
            sb.AppendLine(string.Format("Sent {0} by the update console on {1}.", DateTime.Now, Environment.MachineName));
            return sb.ToString();
        }

        public void sendEmail(int list, string name, string body, string path)
        {
            var recipients = addEmailsToList(list);
            // This check runs before the SMTP settings are read, so an empty or unknown list never
            // opens a connection.
            if (recipients.Count == 0)
            {
                logger.Debug("sendEmail: list {0} is empty, nothing sent", list);
                return;
            }
            var smtp = new SAU_Environment(true).smtp;
            string[] subjects = { "", "Update available", "Update downloaded", "Update installed", "Invoice available" };
            // int.Parse throws when the stored port is empty or not a number; the using blocks
            // dispose client and message even when Send throws.
            using (var client = new SmtpClient(smtp.server, int.Parse(smtp.port)))
            using (var message = new MailMessage())
            {
                client.EnableSsl = smtp.useSSL;
                if (smtp.useCustomCredentials)
                    client.Credentials = new NetworkCredential(smtp.credentials.User, smtp.credentials.Password);
                message.From = new MailAddress(smtp.from);
                foreach (var address in recipients) message.To.Add(address);
                // Entry 0 of the subject table is empty, and a list number past the table falls
                // back to it, giving a subject of the form ": name".
                message.Subject = string.Format("{0}: {1}", subjects[list < subjects.Length ? list : 0], name);
                message.Body = body;
                client.Send(message);
            }
            logger.Info("sendEmail: list {0} sent to {1}", list, string.Join(";", recipients));
        }
    }
}
