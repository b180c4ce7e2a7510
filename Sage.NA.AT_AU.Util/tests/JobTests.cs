/*
 * Runs each updater job end to end through ClientManager, PluginManager, Wrapper and the update
 * manager, against the shared Stage fixture. The fixture supplies the plug-in folder, a scratch
 * folder, a product endpoint that can be stopped or restarted with new values, an SMTP capture and
 * a way to write settings. Tests in the "stage" collection do not run in parallel, and xUnit
 * builds the class once per test, so the constructor's Reset gives each test a fresh stage. Static
 * switches such as InvoiceApi.Paid and AutoUpdateClient.PaidThrough are always put back in finally
 * blocks, so other tests never see them changed.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Sage.NA.AT_AU.Util.Resources;
using Sage.Ssdp.Security.Client;
using WebEndpoint;
using Xunit;

namespace Sage.NA.AT_AU.Util.Tests
{
    /// <summary>one test a job, through ClientManager, PluginManager and Wrapper as the console calls them</summary>
    [Collection("stage")]
    public class JobTests
    {
        private readonly Stage stage;
        private string Plugins { get { return Path.Combine(stage.Bin, "Plugins"); } }

        public JobTests(Stage stage)
        {
            this.stage = stage;
            stage.Reset();
        }

        /// <summary>
        /// Returns the wrapper's product info whatever the load result was; the description the
        /// load reports is discarded.
        /// </summary>
        private ManagedProductInfo LoadPlugin(out Wrapper.LoadPluginResult result)
        {
            string description;
            var wrapper = new Wrapper();
            result = wrapper.LoadPlugin(Path.Combine(Plugins, Stage.PRODUCT + ".dll"), out description);
            return wrapper.ProductInfo;
        }

        /// <summary>
        /// Single fails the test unless the plug-in folder yields exactly one product row. The row
        /// is marked as selected because the console downloads only selected rows.
        /// </summary>
        private BindingProduct UpdateRow(PluginManager pm)
        {
            var rows = new BindingList<BindingProduct>();
            pm.ProductInfo(ref rows, false);
            var row = rows.Single();
            row.SelectedForProcessing = true;
            return row;
        }

        [Fact]
        public void LoadPlugin_ReadsVersionAndSerialFromTheEndpoint_AndReportsZerosWhenItIsDown()
        {
            Wrapper.LoadPluginResult result;
            var mpi = LoadPlugin(out result);
            Assert.Equal(Wrapper.LoadPluginResult.Success, result);
            Assert.Equal(new[] { "1.0.0.0", "SN-7" }, new[] { mpi.VersionId, mpi.SerialNumber });
            Assert.True(mpi.IsInstalled);

            var log = Path.Combine(Plugins, Stage.PRODUCT + ".log");
            // The log's length is counted first so the later assertion sees only the line added by
            // the second load.
            var before = File.Exists(log) ? File.ReadAllLines(log).Length : 0;
            stage.StopEndpoint();
            mpi = LoadPlugin(out result);
            Assert.Equal(new[] { "0.0.0.0", "1" }, new[] { mpi.VersionId, mpi.SerialNumber });
            Assert.False(mpi.IsInstalled);
            Assert.Contains("failed", File.ReadAllLines(log).Skip(before).Single());
        }

        /// <summary>
        /// A byte-by-byte search that returns the first offset where part appears in full, or -1.
        /// For example, data {1,2,3,2,3} and part {2,3} give 1, and an empty part gives 0.
        /// </summary>
        private static int IndexOf(byte[] data, byte[] part)
        {
            for (var i = 0; i + part.Length <= data.Length; i++)
                if (part.Select((b, j) => data[i + j] == b).All(x => x)) return i;
            return -1;
        }

        [Fact]
        public void LoadPlugin_RefusesAnAssemblyNotSignedWithTheUpdatersKey_OrChangedAfterSigning()
        {
            string description;
            // Loading assemblies from the test's own bin folder checks two refusals: one fails
            // authentication, and the other is rejected as not being a plug-in.
            Assert.Equal(Wrapper.LoadPluginResult.FailedAuthentication, new Wrapper().LoadPlugin(Path.Combine(stage.Bin, "WebEndpoint.dll"), out description));
            Assert.Equal(Wrapper.LoadPluginResult.NotAPlugin, new Wrapper().LoadPlugin(Path.Combine(stage.Bin, "UpdateClient.dll"), out description));

            // the plug-in with one byte of its code changed
            var bytes = File.ReadAllBytes(Path.Combine(Plugins, Stage.PRODUCT + ".dll"));
            // The version text is searched for as UTF-16, and its first byte is overwritten with
            // '9', so exactly one byte of the file changes. If the text were not found, the index
            // would be -1 and the write would throw.
            var at = IndexOf(bytes, System.Text.Encoding.Unicode.GetBytes("0.0.0.0"));
            bytes[at] = (byte)'9';
            var changed = Path.Combine(stage.Work, "changed.dll");
            // The changed copy goes to the scratch folder, so the real plug-in stays intact for
            // the other tests.
            File.WriteAllBytes(changed, bytes);
            Assert.Equal(Wrapper.LoadPluginResult.FailedAuthentication, new Wrapper().LoadPlugin(changed, out description));
        }

        [Fact]
        public void PluginManager_ListsTheUpdatesAboveTheInstalledVersion_AndSeesTheProductChange()
        {
            using (var pm = new PluginManager(Plugins))
            {
                Assert.True(pm.RefreshInventory());
                var row = UpdateRow(pm);
                Assert.Equal(new[] { "U2", "1.0.0.0", "2.0.0.0", "SN-7", "http://localhost/care", "http://localhost/details" },
                    new[] { row.UpdateId, row.VersionId, row.FutureVersionId, row.SerialNumber, row.linkBusCare, row.linkProdDetail });
                // One update is offered above the installed 1.0.0.0.
                Assert.Equal(1, pm.availUpdates);

                var updated = new List<string>();
                pm.ProductUpdated += (s, e) => updated.Add(e.ManagedProductInfo.VersionId);
                stage.StartEndpoint("2.0.0.0\tSN-7");
                pm.ForceRefreshInventory();
                var rows = new BindingList<BindingProduct>();
                Assert.Equal(0, pm.ProductInfo(ref rows, false));
                Assert.Equal(new[] { "2.0.0.0" }, updated);
            }
        }

        [Fact]
        public void CheckForUpdates_WithAnInvoicePending_ShowsItsLinkAndMailsIt_AndDropsTheLinkOncePaid()
        {
            // Setting an invoice mail list is what makes the refresh send the invoice mail checked
            // below.
            stage.Settings(e => e.emailnotification.invoicesavailable = "billing@localhost");
            using (var pm = new PluginManager(Plugins))
            {
                pm.RefreshInventory();
                var link = UpdateRow(pm).linkInvoice;
                Assert.StartsWith("http://localhost/invoices/view/", link);
                // The link must carry something after the common prefix, so an empty invoice id
                // would fail here.
                Assert.NotEqual("http://localhost/invoices/view/", link);
                Assert.Equal(1, pm.CountInvoicesAvailable);
                var mail = stage.Smtp.ReceivedEmail.Single();
                Assert.Contains("Invoice available", mail.Headers["Subject"]);
                Assert.Contains(link, mail.MessageParts[0].BodyData);

                try
                {
                    InvoiceApi.Paid = true;
                    pm.ForceRefreshInventory();
                }
                finally
                {
                    InvoiceApi.Paid = false;
                }
                Assert.Equal(0, pm.CountInvoicesAvailable);
                Assert.Empty(UpdateRow(pm).linkInvoice);
            }
        }

        [Fact]
        public void CheckForUpdates_WhenMaintenanceExpired_ListsOnlyTheExpiredNotice_AndTheUpdatesOncePaid()
        {
            stage.Settings(e => e.emailnotification.available = "ops@localhost");
            var cm = new ClientManager();
            var mpi = new ManagedProductInfo { ProductId = Stage.MNSPRODUCT, DisplayName = "Test product", VersionId = "1.0.0.0", IsInstalled = true };
            var updates = cm.CheckForUpdates(ref mpi);
            Assert.Equal(Localization.GetString("ExpiredUpdateType"), updates.Single().UpdateTypeId);
            Assert.True(mpi.IsMnSApplicable && mpi.IsNotifyOnly);
            // The expired notice sends no mail even though an address list is set.
            Assert.Equal(0, stage.Smtp.ReceivedEmailCount);

            try
            {
                AutoUpdateClient.PaidThrough = DateTime.Today.AddDays(200);
                // A fresh info object is built because the first call changed the previous one
                // through ref.
                mpi = new ManagedProductInfo { ProductId = Stage.MNSPRODUCT, DisplayName = "Test product", VersionId = "1.0.0.0", IsInstalled = true };
                updates = cm.CheckForUpdates(ref mpi);
            }
            finally
            {
                AutoUpdateClient.PaidThrough = null;
            }
            Assert.Equal("M2", updates.Single().UpdateId);
            Assert.False(mpi.IsNotifyOnly);
            // Setting PaidThrough to 200 days ahead must carry through to the product's expiry
            // date, so the check allows one day of slack.
            Assert.True(mpi.ExpiryDate > DateTime.Today.AddDays(199));
            Assert.Contains("Update available", stage.Smtp.ReceivedEmail.Single().Headers["Subject"]);
        }

        [Fact]
        public void DownloadAndInstall_FromTheService_WritesTheFiles_RunsTheInstaller_AndMails()
        {
            stage.Settings(e => e.emailnotification.downloaded = e.emailnotification.installed = "ops@localhost");
            using (var pm = new PluginManager(Plugins))
            {
                pm.RefreshInventory();
                var row = UpdateRow(pm);
                row.DownloadAction = SAU_Download.dnActions.DownloadAndInstall;
                var progress = new Dictionary<int, LogInfo>();
                // The (true, 3) call is the form the service uses; with DownloadAndInstall set, it
                // records one LogInfo entry keyed by its request id.
                pm.updateManager.DownloadUpdate(row, ref progress, true, 3);
                var log = progress.Values.Single();
                Assert.True(log.DownloadComplete);
                Assert.True(File.Exists(Path.Combine(log.DownloadPath, "Setup.exe")));

                pm.updateManager.InstallUpdates(ref progress, true, false);
                Assert.Equal("2.0.0.0\tSN-7", File.ReadAllText(stage.EndpointFile));
                Assert.Equal(new[] { "Update downloaded", "Update installed" },
                    stage.Smtp.ReceivedEmail.Select(m => m.Headers["Subject"].Split(':')[0]).OrderBy(s => s).ToArray());
            }
        }

        [Fact]
        public void DownloadUpdate_FromTheConsole_ReportsProgressAndCompletionUnderItsRequestId()
        {
            using (var pm = new PluginManager(Plugins))
            {
                pm.RefreshInventory();
                var row = UpdateRow(pm);
                var progress = new Dictionary<int, LogInfo>();
                var events = new List<string>();
                // The update client is static and shared by all tests, so the handlers are removed
                // in finally; otherwise later tests would keep feeding this list.
                var client = ClientManager.SSDPAutoUpdateClient;
                // The handlers lock the list because events may be raised on other threads while
                // the test thread reads it.
                ProgressUpdatedHandler onprogress = (int id, ISoftwareUpdate u, int p, int bytes, ref bool cancel) => { lock (events) events.Add("progress " + id); };
                DownloadCompletedHandler oncompleted = (id, u, ok, msg) => { lock (events) events.Add("completed " + id + " " + ok); };
                LogMessageHandler onlog = msg => { lock (events) events.Add(msg); };
                client.ProgressUpdated += onprogress;
                client.DownloadCompleted += oncompleted;
                client.LogMessage += onlog;
                try
                {
                    pm.updateManager.DownloadUpdate(row, ref progress, false, 1);
                    var id = progress.Keys.Single();
                    // Completion is awaited by polling for up to 30 seconds, pumping the
                    // dispatcher with DoEvents so that events queued for this thread can be
                    // delivered.
                    var until = DateTime.Now.AddSeconds(30);
                    while (DateTime.Now < until && !events.Contains("completed " + id + " True")) DispatcherHelper.DoEvents();
                    Assert.Contains("completed " + id + " True", events);
                    Assert.Contains("progress " + id, events);
                    // The log has to name the very file recorded for this request as written.
                    Assert.Contains(events, e => e.Contains("written successfully") && e.Contains(progress[id].DownloadFile));
                }
                finally
                {
                    client.ProgressUpdated -= onprogress;
                    client.DownloadCompleted -= oncompleted;
                    client.LogMessage -= onlog;
                }
            }
        }

        [Fact]
        public void UpdateSelf_IsFalseWhenNothingWasDownloaded()
        {
            // the catalogue offers the updater only the "maintenance expired" notice
            Assert.False(new ClientManager().UpdateSelf(1));
        }

        [Fact]
        public void ShutDownConsole_EndsAConsoleThatIgnoresTheCloseRequest()
        {
            // the self-update from the tray or the service, while a console of that name runs and does not close
            var console = Path.Combine(stage.Work, "Sage.NA.AT_AU.Console");
            // A copy of bash under the console's process name stands in for a running console.
            // trap '' TERM makes it ignore the close request, and read on redirected stdin keeps
            // it waiting, so only a forced end can stop it.
            File.Copy("/bin/bash", console);
            var start = new ProcessStartInfo(console, "-c \"trap '' TERM; read\"") { UseShellExecute = false, RedirectStandardInput = true };
            using (var p = Process.Start(start))
            {
                try
                {
                    // Running ShutDownConsole on a task with a 60-second limit makes a hang fail
                    // the test instead of stalling the run.
                    Assert.True(System.Threading.Tasks.Task.Run(() => ClientManager.ShutDownConsole()).Wait(60000));
                    Assert.True(p.HasExited);
                }
                finally
                {
                    // Kills the process if the shutdown left it running, so the process does not
                    // outlive the test.
                    if (!p.HasExited) p.Kill();
                }
            }
        }

        [Fact]
        public void CleanUpRunningProcesses_FailsOnlyWhenARunningProductCannotBeClosed()
        {
            // The test's own process name is used as the "running" program, since that process is
            // certain to exist.
            var running = new[] { Process.GetCurrentProcess().ProcessName };
            using (var pm = new PluginManager(Plugins))
            {
                pm.RefreshInventory();
                // The three calls cover a known product with its program running (true), an
                // unknown product with a running program (false), and an unknown product with
                // nothing running (true).
                Assert.True(pm.updateManager.CleanUpRunningProcesses(Stage.PRODUCT, running));
                Assert.False(pm.updateManager.CleanUpRunningProcesses("No.Such.Product", running));
                Assert.True(pm.updateManager.CleanUpRunningProcesses("No.Such.Product", new[] { "no-such-program" }));
            }
        }
    }
}
