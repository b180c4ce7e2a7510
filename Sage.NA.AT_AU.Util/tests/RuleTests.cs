/*
 * Checks the rules the jobs rely on: how a row's download action is chosen, when stored product
 * override codes are dropped, that settings read back as they were stored, and that MailManager
 * reads the settings at send time. The tests share the Stage fixture and its serial "stage"
 * collection with the job tests, and each one starts from a fresh Reset.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using Xunit;

namespace Sage.NA.AT_AU.Util.Tests
{
    /// <summary>the rules the jobs rest on</summary>
    [Collection("stage")]
    public class RuleTests
    {
        private readonly Stage stage;

        public RuleTests(Stage stage)
        {
            this.stage = stage;
            stage.Reset();
        }

        [Fact]
        public void DownloadAction_DefaultTakesTheSetting_TheServiceTakesTheOverride_AndOnlyDownloadInstallInstalls()
        {
            // The stored setting is DownloadOnly, so a row left at Default must resolve to it.
            stage.Settings(e => e.download.actions = SAU_Download.dnActions.DownloadOnly);
            using (var pm = new PluginManager(Path.Combine(stage.Bin, "Plugins")))
            {
                pm.RefreshInventory();
                var rows = new BindingList<BindingProduct>();
                pm.ProductInfo(ref rows, false);
                var row = rows.Single();
                row.SelectedForProcessing = true;

                var progress = new Dictionary<int, LogInfo>();
                pm.updateManager.DownloadUpdate(row, ref progress, true, 3);     // Default -> the setting
                Assert.Equal(SAU_Download.dnActions.DownloadOnly, progress.Values.Single().DownloadAction);
                pm.updateManager.InstallUpdates(ref progress, true, false);
                Assert.StartsWith("1.0.0.0", File.ReadAllText(stage.EndpointFile));

                row.DownloadAction = SAU_Download.dnActions.DownloadOnly;
                // The override wins over the row's own action on the service path.
                row.DownloadAction_Override = SAU_Download.dnActions.DownloadInstall;
                // The progress map is cleared so that Single sees only the entry from the next
                // call.
                progress.Clear();
                pm.updateManager.DownloadUpdate(row, ref progress, true, 3);     // the service follows the row's override
                Assert.Equal(SAU_Download.dnActions.DownloadInstall, progress.Values.Single().DownloadAction);

                row.SelectedForProcessing = false;
                progress.Clear();
                pm.updateManager.DownloadUpdate(row, ref progress, false, 1);    // the console downloads only selected rows
                Assert.Empty(progress);
            }
        }

        [Fact]
        public void ProductOverrides_DropCodesThatRanOutOrWhoseMaintenanceExpired()
        {
            var po = new ProductOverrides();
            // The new instance may already hold stored overrides, so they are cleared to start
            // from only the three entries below.
            po.BindListProductOverride.Clear();
            // The code for "a" carries a past date and the code for "c" an expired maintenance
            // state, so after a reload only the code for "b" should survive every check.
            po.AddProductOverride("a", "2000-01-01=OLD", "A", ManagedProductInfo.MnSState.Active, DateTime.Today, "", "", "");
            po.AddProductOverride("b", "2999-01-01=NEW", "B", ManagedProductInfo.MnSState.Active, DateTime.Today, "", "", "");
            po.AddProductOverride("c", "2999-01-01=EXP", "C", ManagedProductInfo.MnSState.Expired, DateTime.Today, "", "", "");
            Assert.True(po.StoreMe());

            po = new ProductOverrides();
            // Reading back drops "a" at once, because its date has passed; "c" still shows its
            // code at this point.
            Assert.Equal(new[] { "", "2999-01-01=NEW", "2999-01-01=EXP" }, new[] { "a", "b", "c" }.Select(po.GetProductOverride));
            // The check fails because "c" has expired maintenance, and afterwards "c" reads as
            // empty while "b" keeps its code.
            Assert.False(po.ProductOverrideCodesOK());
            Assert.Equal("", po.GetProductOverride("c"));
            Assert.Equal("2999-01-01=NEW", po.GetProductOverride("b"));
            // Updating a key that was never added returns false.
            Assert.False(po.UpdateProductOverride("missing", ManagedProductInfo.MnSState.Active, "", DateTime.Today, "", "", DateTime.Today, DateTime.Today));

            // a refresh keeps only the products still installed
            new PluginManager(Path.Combine(stage.Bin, "Plugins")).ForceRefreshInventory();
            Assert.Equal(new[] { Stage.PRODUCT }, new ProductOverrides().BindListProductOverride.Select(o => o.Key));
        }

        [Fact]
        public void Settings_AreStoredAndReadBack()
        {
            stage.Settings(e =>
            {
                e.smtp.credentials.User = "mailer";
                e.emailnotification.installed = "a@localhost; b@localhost";
                e.proxy.use = true;
                e.proxy.address = "http://localhost:3128";
                e.download.actions = SAU_Download.dnActions.DownloadInstall;
            });
            // Passing true reads the stored settings, so every value below comes back from the
            // file.
            var env = new SAU_Environment(true);
            Assert.Equal("mailer", env.smtp.credentials.User);
            Assert.Equal(SAU_Download.dnActions.DownloadInstall, env.download.actions);
            // The stored list "a@localhost; b@localhost" is split at ';' and trimmed into two
            // addresses.
            Assert.Equal(new[] { "a@localhost", "b@localhost" }, new MailManager().addEmailsToList(MailManager.INSTALLEDLIST));
            Assert.Contains("http://localhost:3128", env.ToString());
            Assert.EndsWith("catalogue.xml", env.updateserviceuri);
        }

        [Fact]
        public void MailManager_SendsWithTheSettingsAsTheyAreAtSendTime_AndNothingToAnEmptyList()
        {
            // The manager is created before the settings change, which shows that each send picks
            // up the settings current at that moment.
            var mail = new MailManager();
            stage.Settings(e => e.emailnotification.available = "");
            mail.sendEmail(MailManager.AVAILABLELIST, "Test product", mail.getBody(MailManager.AVAILABLELIST, "Test product", null, ""), "");
            // An empty list sends nothing, and no error is raised.
            Assert.Equal(0, stage.Smtp.ReceivedEmailCount);

            stage.Settings(e => e.emailnotification.available = "x@localhost,y@localhost");
            mail.sendEmail(MailManager.AVAILABLELIST, "Test product", mail.getBody(MailManager.AVAILABLELIST, "Test product", null, ""), "");
            var sent = stage.Smtp.ReceivedEmail.Single();
            Assert.Contains("y@localhost", sent.Headers["To"]);
            Assert.Contains("Test product", sent.Headers["Subject"]);

            stage.Settings(e => e.smtp.port = "1");
            // With the port set to 1, sending throws, and the exception reaches the caller.
            Assert.ThrowsAny<Exception>(() => mail.sendEmail(MailManager.AVAILABLELIST, "Test product", "body", ""));
        }
    }
}
