// The update console's part, run under Mono with the stand-ins (the WPF console itself cannot run here):
// starts the product endpoint and invoice API stand-ins (port 80) and a loopback mail server (netDumbster), writes an
// update catalogue and the settings, then through ClientManager/PluginManager loads the plug-in, lists the catalogue's
// updates for its product and its pending invoice, downloads one update, installs it, sends the notification mails,
// records and reads the history, and finally checks the plug-in again with the endpoint down.
//   mono SAU.Example.exe [work folder]        exit code 0 when every step worked
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Threading;
using netDumbster.smtp;
using Sage.NA.AT_AU.Console;
using Sage.NA.AT_AU.Util;
using WebEndpoint;

namespace SAU.Example
{
    /// <summary>
    /// Every check goes through Step, which prints ok or FAIL and counts failures; Main turns that
    /// count into the exit code.
    /// </summary>
    public static class Program
    {
        private const string PRODUCTID = "Sage.US.SBS.NPS.Millennium";   // the plug-in's product id
        /// <summary>
        /// Step increments this for each failed check; later steps still run, so one run reports
        /// every failure.
        /// </summary>
        private static int failures;

        public static int Main(string[] args)
        {
            var bin = AppDomain.CurrentDomain.BaseDirectory;
            // The work folder defaults to sau-example under the temp folder and is deleted and
            // recreated on each run, so files from an earlier run cannot affect the results.
            var work = Path.GetFullPath(args.Length > 0 ? args[0] : Path.Combine(Path.GetTempPath(), "sau-example"));
            if (Directory.Exists(work)) Directory.Delete(work, true);
            Directory.CreateDirectory(work);
            var endpointfile = Path.Combine(work, "endpoint.txt");
            // ProductEndpoint reads a version and a serial number separated by a tab. The
            // catalogue passes this path to the installer in launchparms, and the install step
            // later checks that the text starts with the new version.
            File.WriteAllText(endpointfile, "12.3.0.0\tSN-1001");
            var catalogue = WriteCatalogue(work, bin, endpointfile);
            var customersfile = Path.Combine(work, "customers.txt");
            // Maps the serial number to a date 200 days from today, tab separated, for InvoiceApi.
            File.WriteAllText(customersfile, "SN-1001\t" + DateTime.Today.AddDays(200).ToString("yyyy-MM-dd"));

            // netDumbster picks the port itself; WriteSettings stores that port as the SMTP port.
            var smtpserver = SimpleSmtpServer.Start();
            try
            {
                WriteSettings(work, catalogue, smtpserver.Configuration.Port);
                // Both servers are disposed as soon as ConsolePart returns, so the checks after
                // this block run with the endpoint stopped.
                using (new ProductEndpoint(endpointfile))
                using (new InvoiceApi(customersfile))
                {
                    ConsolePart(bin, endpointfile);
                }
                // MessageParts[0] is read only when a matching mail was found; line breaks are
                // removed so the body prints on one line.
                var invoicemail = smtpserver.ReceivedEmail.FirstOrDefault(m => m.Headers["Subject"].StartsWith("Invoice available"));
                Step("invoice mail received", invoicemail != null, invoicemail == null ? "(none)" : invoicemail.Headers["Subject"] + " -> " + invoicemail.Headers["To"] + ": " + invoicemail.MessageParts[0].BodyData.Replace("\r", "").Replace("\n", " "));
                Step("mail server received", smtpserver.ReceivedEmailCount > 0, string.Join(" | ", smtpserver.ReceivedEmail.Select(m => m.Headers["Subject"] + " -> " + m.Headers["To"])));
            }
            finally
            {
                // Stopping in finally releases the port even when a step throws.
                smtpserver.Stop();
            }

            // the endpoint is down now: the plug-in reports 0.0.0.0 and logs why beside itself
            {
                // Product builds a new Wrapper each time, so this is a fresh load of the plug-in,
                // not an earlier result.
                var version = Product(bin).VersionId;
                var log = Path.Combine(bin, "Plugins", PRODUCTID + ".log");
                Step("endpoint down: plug-in reports", version == "0.0.0.0", version);
                // The log is read only after File.Exists confirms it, and only its last line is
                // printed.
                Step("plug-in log", File.Exists(log), File.Exists(log) ? File.ReadAllLines(log).Last() : "(none)");
            }
            Console.WriteLine(failures == 0 ? "EXAMPLE OK" : "EXAMPLE FAILED: " + failures + " step(s)");
            return failures == 0 ? 0 : 1;
        }

        private static void ConsolePart(string bin, string endpointfile)
        {
            using (var pm = new PluginManager(Path.Combine(bin, "Plugins")))
            {
                // J6: check for updates
                pm.RefreshInventory();
                var rows = new BindingList<BindingProduct>();
                pm.ProductInfo(ref rows, false);
                var product = Product(bin);
                Step("plug-in loaded, version and serial from the endpoint", product.VersionId == "12.3.0.0" && rows.All(r => r.VersionId == "12.3.0.0" && r.SerialNumber == "SN-1001"), product.VersionId + " " + product.SerialNumber);
                foreach (var r in rows) Console.WriteLine("    update: {0} {1} -> {2} [{3}] {4} bytes", r.DisplayName, r.VersionId, r.FutureVersionId, r.UpdateId, r.FileLength);
                Step("catalogue updates listed", rows.Count == 2, rows.Count + " row(s), " + pm.availUpdates + " available");
                // Passes only when exactly one invoice is available and every row's invoice link
                // starts with the catalogue's ms.linkinvoice value.
                Step("invoice link on the product", pm.CountInvoicesAvailable == 1 && rows.All(r => r.linkInvoice.StartsWith("http://localhost/invoices/view/")), rows[0].linkInvoice);

                // J8: download & install the newest one, as ManageUpdates does
                var row = rows.OrderByDescending(r => new Version(r.FutureVersionId)).First();
                row.SelectedForProcessing = true;
                row.DownloadAction = SAU_Download.dnActions.DownloadAndInstall;
                // progress receives one LogInfo per queued download, keyed by an id; completed
                // records each id's outcome from the client's DownloadCompleted event.
                var progress = new Dictionary<int, LogInfo>();
                var completed = new Dictionary<int, bool>();
                var client = ClientManager.SSDPAutoUpdateClient;
                // The handler and the wait loop both touch completed, possibly on different
                // threads, so every access locks it.
                Sage.Ssdp.Security.Client.DownloadCompletedHandler done = (id, u, ok, msg) => { lock (completed) completed[id] = ok; Console.WriteLine("    " + msg); };
                Sage.Ssdp.Security.Client.LogMessageHandler logged = msg => Console.WriteLine("    client: " + msg);
                client.DownloadCompleted += done;
                client.LogMessage += logged;
                pm.updateManager.DownloadUpdate(row, ref progress, false, 1);
                // Waits up to 60 seconds, pumping the dispatcher so queued callbacks can run,
                // until every queued id has an outcome. With nothing queued, All is true at once
                // and the loop ends immediately.
                var until = DateTime.Now.AddSeconds(60);
                while (DateTime.Now < until && !progress.Keys.All(k => { lock (completed) return completed.ContainsKey(k); }))
                    DispatcherHelper.DoEvents();
                // Unsubscribing keeps these handlers off the shared client for the later calls.
                client.DownloadCompleted -= done;
                client.LogMessage -= logged;
                // An id with no outcome by the deadline is marked as neither downloaded nor
                // unzipped.
                foreach (var k in progress.Keys) progress[k].DownloadComplete = progress[k].UnzipComplete = completed.ContainsKey(k) && completed[k];
                var log = progress.Values.FirstOrDefault();
                // log is null when nothing was queued; the && chain then skips the file check.
                Step("downloaded into the download folder", log != null && log.DownloadComplete && File.Exists(Path.Combine(log.DownloadPath, log.DownloadFile)),
                    log == null ? "(nothing queued)" : Path.Combine(log.DownloadPath, log.DownloadFile));

                // InstallUpdates works from the same progress entries, which now carry the
                // outcomes set above.
                pm.updateManager.InstallUpdates(ref progress, false, false);
                var installed = File.ReadAllText(endpointfile);
                // The installer is launched with the endpoint file and the new version, so the
                // file's text starting with FutureVersionId shows that it ran.
                Step("installer ran", installed.StartsWith(row.FutureVersionId), installed.Replace("\t", " "));

                // J11: history
                HistoryStorage.RecordHistory(ref progress);
                // A new HistoryStorage reads the file back, so this checks what was written, not
                // the in-memory list.
                var history = new HistoryStorage().HistoryList;
                Step("history recorded and read", history.Any(h => h.UpdateId == row.UpdateId && h.DownloadComplete), history.Count + " entr(y/ies), last: " + history.Last());

                // J10: notification mails, as the notification page sends them
                var mail = new MailManager();
                // When nothing was queued, the download path falls back to an empty string for
                // both the body and the send.
                mail.sendEmail(MailManager.INSTALLEDLIST, row.DisplayName, mail.getBody(MailManager.INSTALLEDLIST, row.DisplayName, null, log == null ? "" : log.DownloadPath), log == null ? "" : log.DownloadPath);

                pm.ForceRefreshInventory();
                pm.ProductInfo(ref rows, false);
                Step("after install", Product(bin).VersionId == row.FutureVersionId && rows.Count == 0, Product(bin).VersionId + ", " + rows.Count + " update(s) left");
            }
        }

        private static string WriteCatalogue(string work, string bin, string endpointfile)
        {
            // Zips SampleInstaller.exe as ProductUpdate.exe; all three updates point at this one
            // file, and FileLength is the zip's real size.
            var files = Directory.CreateDirectory(Path.Combine(work, "catalogue", "files")).FullName;
            var zip = Path.Combine(files, "ProductUpdate.zip");
            using (var archive = ZipFile.Open(zip, ZipArchiveMode.Create))
                archive.CreateEntryFromFile(Path.Combine(bin, "SampleInstaller.exe"), "ProductUpdate.exe");
            var length = new FileInfo(zip).Length;
            var path = Path.Combine(work, "catalogue", "catalogue.xml");
            // Placeholders: {0} the product id, {1} the zip length, {2} the endpoint file passed
            // in launchparms, {3} InvoiceApi.PATH appended to the host. The third update has an
            // older version and no length or type.
            File.WriteAllText(path, string.Format(
@"<Catalogue>
  <Product Id=""{0}"" MnS=""false"">
    <Feed Key=""ms.linkone"" Value=""http://localhost/support"" />
    <Feed Key=""ms.linktwo"" Value=""http://localhost/details"" />
    <Feed Key=""ms.enable"" Value=""4523"" />
    <Feed Key=""ms.linkinvoice"" Value=""http://localhost/invoices/view/"" />
    <Feed Key=""ms.linkinvapi"" Value=""http://localhost{3}"" />
    <Update UpdateId=""U-1240"" VersionId=""12.4.0.0"" FriendlyName=""Release 12.4"" UpdateTypeId=""Release"" FileName=""ProductUpdate.zip"" Url=""files/ProductUpdate.zip"" FileLength=""{1}""
            Description=""Release 12.4;launchparms=&quot;{2}&quot; 12.4.0.0"" />
    <Update UpdateId=""U-1231"" VersionId=""12.3.1.0"" FriendlyName=""Patch 12.3.1"" UpdateTypeId=""Patch"" FileName=""ProductUpdate.zip"" Url=""files/ProductUpdate.zip"" FileLength=""{1}""
            Description=""Patch 12.3.1;launchparms=&quot;{2}&quot; 12.3.1.0"" />
    <Update UpdateId=""U-1200"" VersionId=""12.0.0.0"" FriendlyName=""Old release"" FileName=""ProductUpdate.zip"" Url=""files/ProductUpdate.zip"" />
  </Product>
</Catalogue>", PRODUCTID, length, endpointfile, InvoiceApi.PATH));
            // Returned as a file URI so it can serve as the update service address.
            return new Uri(path).AbsoluteUri;
        }

        private static void WriteSettings(string work, string catalogue, int smtpport)
        {
            // Stored before SAU_Environment is built below, so the environment and the client use
            // this catalogue.
            new SAU_UpdateService { updateserviceuri = catalogue }.StoreMe();
            File.Delete(SAU_Environment.GetAppStoragePath("ProductOverrides.xml"));   // no notification dates of an earlier run
            var env = new SAU_Environment(true);
            env.download.directory = Path.Combine(work, "Downloads");
            // Plain SMTP to the netDumbster port with no SSL and no custom credentials.
            env.smtp.server = "localhost";
            env.smtp.port = smtpport.ToString();
            env.smtp.from = "updates@localhost";
            env.smtp.useSSL = env.smtp.useCustomCredentials = false;
            // The three update notifications share one address and invoices use another, so the
            // invoice mail can be told apart by recipient.
            env.emailnotification.available = env.emailnotification.downloaded = env.emailnotification.installed = "admin@localhost";
            env.emailnotification.invoicesavailable = "billing@localhost";
            env.StoreMe();
            // The environment is stored before ClientManager reloads it.
            ClientManager.RefreshEnvironment();
        }

        /// <summary>what the plug-in reports now, read through Wrapper as the PluginManager reads it</summary>
        private static ManagedProductInfo Product(string bin)
        {
            string description;
            var wrapper = new Wrapper();
            wrapper.LoadPlugin(Path.Combine(bin, "Plugins", PRODUCTID + ".dll"), out description);
            // When ProductInfo is null, the load's description is returned as VersionId, so a
            // failed load still gives Step a value to compare and print.
            return wrapper.ProductInfo ?? new ManagedProductInfo { VersionId = description };
        }

        private static void Step(string what, bool ok, string detail)
        {
            if (!ok) failures++;
            Console.WriteLine("[{0}] {1}: {2}", ok ? "ok" : "FAIL", what, detail);
        }
    }
}
