/*
 * Builds one shared test environment on the real machine and tears it down again. The constructor
 * keeps a backup of the settings folder and then empties it. It fills a temporary work folder with
 * a zipped installer, an update catalogue and a customer list, starts the invoice API, stores the
 * catalogue as the update service and calls Reset. Reset, Settings, StartEndpoint and StopEndpoint
 * change that state between tests, and Dispose stops the servers and restores the backup.
 */
using System;
using System.IO;
using System.IO.Compression;
using netDumbster.smtp;
using Sage.NA.AT_AU.Util;
using WebEndpoint;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Sage.NA.AT_AU.Util.Tests
{
    /// <summary>
    /// The stand-ins and settings every test uses: the product endpoint and the invoice API (port 80), a loopback mail
    /// server, an update catalogue in a temp folder. The machine's settings folder is moved aside and put back afterwards.
    /// </summary>
    public sealed class Stage : IDisposable
    {
        public const string PRODUCT = "Sage.US.SBS.NPS.Millennium";
        public const string MNSPRODUCT = "Test.MnS.Product";
        public readonly string Bin = AppDomain.CurrentDomain.BaseDirectory;
        public readonly string Work = Path.Combine(Path.GetTempPath(), "sau-tests-" + Guid.NewGuid().ToString("N"));
        public readonly string EndpointFile;
        public readonly SimpleSmtpServer Smtp = SimpleSmtpServer.Start();
        private readonly string storage = Path.GetDirectoryName(SAU_Environment.GetAppStoragePath("x"));
        private readonly string backup;
        private ProductEndpoint endpoint;
        private readonly InvoiceApi invoiceapi;

        public Stage()
        {
            backup = storage + ".before-tests";
            // A backup that already exists means an earlier run ended before Dispose. That backup
            // still holds the machine's own settings, so the current folder, which holds that
            // run's test settings, is deleted instead of being moved over it.
            if (Directory.Exists(backup)) Directory.Delete(storage, true);   // left by a run that was stopped: keep its backup
            else Directory.Move(storage, backup);
            Directory.CreateDirectory(storage);

            Directory.CreateDirectory(Path.Combine(Work, "files"));
            EndpointFile = Path.Combine(Work, "endpoint.txt");
            var zip = Path.Combine(Work, "files", "Setup.zip");
            // The installer goes in as Setup.exe inside files/Setup.zip, the FileName and relative
            // Url that every Update entry in the catalogue names.
            using (var archive = ZipFile.Open(zip, ZipArchiveMode.Create))
                archive.CreateEntryFromFile(Path.Combine(Bin, "SampleInstaller.exe"), "Setup.exe");
            File.WriteAllText(Path.Combine(Work, "catalogue.xml"), string.Format(
@"<Catalogue>
  <Product Id=""{0}"">
    <Feed Key=""ms.linkone"" Value=""http://localhost/care"" />
    <Feed Key=""ms.linktwo"" Value=""http://localhost/details"" />
    <Feed Key=""ms.enable"" Value=""4523"" />
    <Feed Key=""ms.linkinvoice"" Value=""http://localhost/invoices/view/"" />
    <Feed Key=""ms.linkinvapi"" Value=""http://localhost{3}"" />
    <Update UpdateId=""U2"" VersionId=""2.0.0.0"" FriendlyName=""Two"" FileName=""Setup.zip"" Url=""files/Setup.zip"" Description=""Two;launchparms=&quot;{1}&quot; 2.0.0.0"" />
    <Update UpdateId=""U0"" VersionId=""0.9.0.0"" FriendlyName=""Old"" FileName=""Setup.zip"" Url=""files/Setup.zip"" />
  </Product>
  <Product Id=""{2}"" MnS=""true"">
    <Update UpdateId=""M2"" VersionId=""2.0.0.0"" FriendlyName=""Two"" FileName=""Setup.zip"" Url=""files/Setup.zip"" />
  </Product>
  <Product Id=""Sage.US.SAU"" MnS=""true"" />
</Catalogue>", PRODUCT, EndpointFile, MNSPRODUCT, InvoiceApi.PATH));
            var customers = Path.Combine(Work, "customers.txt");
            // One tab-separated line: serial SN-7, the same serial Reset writes to the endpoint
            // file, and a date 200 days after today, computed on each run so it never falls in the
            // past.
            File.WriteAllText(customers, "SN-7\t" + DateTime.Today.AddDays(200).ToString("yyyy-MM-dd"));
            invoiceapi = new InvoiceApi(customers);

            new SAU_UpdateService { updateserviceuri = new Uri(Path.Combine(Work, "catalogue.xml")).AbsoluteUri }.StoreMe();
            Reset();
        }

        /// <summary>each test starts from default settings (mail lists empty), no overrides, product 1.0.0.0 installed</summary>
        public void Reset()
        {
            File.Delete(SAU_Environment.GetAppStoragePath("ProductOverrides.xml"));
            var env = new SAU_Environment();
            env.download.directory = Path.Combine(Work, "Downloads");
            env.smtp.server = "localhost";
            env.smtp.port = Smtp.Configuration.Port.ToString();
            env.smtp.from = "updates@localhost";
            env.StoreMe();
            ClientManager.RefreshEnvironment();
            Smtp.ClearReceivedEmail();
            StartEndpoint("1.0.0.0\tSN-7");
        }

        public void StartEndpoint(string content)
        {
            File.WriteAllText(EndpointFile, content);
            // The endpoint is built once and kept, so later calls only rewrite its file; after
            // StopEndpoint the next call builds a new one.
            if (endpoint == null) endpoint = new ProductEndpoint(EndpointFile);
        }

        public void StopEndpoint()
        {
            if (endpoint != null) endpoint.Dispose();
            endpoint = null;
        }

        /// <summary>sets the mail lists (and anything else) in the stored settings and reloads them</summary>
        public void Settings(Action<SAU_Environment> change)
        {
            var env = new SAU_Environment(true);
            change(env);
            env.StoreMe();
            ClientManager.RefreshEnvironment();
        }

        public void Dispose()
        {
            StopEndpoint();
            invoiceapi.Dispose();
            Smtp.Stop();
            // The test folder is deleted first because Directory.Move cannot move onto an existing
            // folder.
            Directory.Delete(storage, true);
            Directory.Move(backup, storage);
            Directory.Delete(Work, true);
        }
    }

    /// <summary>
    /// xUnit creates one Stage for every test class marked [Collection("stage")] and disposes it
    /// after the last one. With parallelization turned off for the assembly, no two collections run
    /// at the same time against the one swapped settings folder.
    /// </summary>
    [CollectionDefinition("stage")]
    public class StageCollection : ICollectionFixture<Stage> { }
}
