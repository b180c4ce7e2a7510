// Stand-in for the maker's unpublished update-service client (namespace Sage.Ssdp.Security.Client).
// Its wire protocol is unknown, so it reads an update catalogue of its own plain XML form from
// UpdateServiceUri (a file:// or http:// address on this machine):
//   <Catalogue>
//     <Product Id="..." MnS="false">
//       <Feed Key="ms.linkone" Value="..." />
//       <Update UpdateId="..." VersionId="..." FriendlyName="..." UpdateTypeId="..." Description="..." FileName="x.zip" Url="files/x.zip" FileLength="0" />
//     </Product>
//   </Catalogue>
// An update applies when its product matches and its VersionId is above the installed one. A product marked
// MnS="true" gets an ms.status feed that is always expired (maintenance is never paid here); only a test's
// own call may set PaidThrough. Downloads land in DownloadDir; a .zip is unpacked there.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Threading;
using System.Xml.Linq;

namespace Sage.Ssdp.Security.Client
{
    public class AutoUpdateClient
    {
        private static int lastRequestId;

        /// <summary>maintenance paid through this day; null (the default) reports it expired yesterday. Tests only.</summary>
        public static DateTime? PaidThrough { get; set; }

        public int CheckTimeout { get; set; }
        public int ConnectTimeout { get; set; }
        public int DownloadActivityTimeout { get; set; }
        public string UpdateServiceUri { get; set; }
        public bool UseProxy { get; set; }
        public bool UseDefaultProxy { get; set; }
        public bool UseDefaultProxyCredentials { get; set; }
        public string ProxyAddress { get; set; }
        public string ProxyCredentialDomain { get; set; }
        public string ProxyCredentialUsername { get; set; }
        public string ProxyCredentialPassword { get; set; }
        public string DownloadDir { get; set; }

        public event ProgressUpdatedHandler ProgressUpdated;
        public event LogMessageHandler LogMessage;
        public event DownloadCompletedHandler DownloadCompleted;

        public ISoftwareUpdate[] CheckForUpdatesEx(AppInstall app)
        {
            return CheckForUpdatesExWithFeeds(app, DateTime.MinValue).Updates;
        }

        public ICheckForUpdateResponse CheckForUpdatesExWithFeeds(AppInstall app, DateTime since)
        {
            var updates = new List<ISoftwareUpdate>();
            var feeds = new List<Feed>();
            foreach (var product in ReadCatalogue().Elements("Product")
                .Where(p => string.Equals((string)p.Attribute("Id"), app.ProductId, StringComparison.OrdinalIgnoreCase)))
            {
                feeds.AddRange(product.Elements("Feed").Select(f => new Feed { Key = (string)f.Attribute("Key"), Value = (string)f.Attribute("Value") }));
                if ((bool?)product.Attribute("MnS") == true)
                {
                    var paid = PaidThrough ?? DateTime.Today.AddDays(-1);
                    feeds.Add(new Feed { Key = "ms.status", Value = ((int)paid.ToOADate() - 1).ToString(CultureInfo.InvariantCulture) });
                }
                foreach (var u in product.Elements("Update"))
                {
                    var update = new SoftwareUpdate
                    {
                        ProductId = (string)product.Attribute("Id"),
                        VersionId = (string)u.Attribute("VersionId"),
                        UpdateId = (string)u.Attribute("UpdateId"),
                        FriendlyName = (string)u.Attribute("FriendlyName") ?? "",
                        UpdateTypeId = (string)u.Attribute("UpdateTypeId") ?? "",
                        Description = (string)u.Attribute("Description") ?? "",
                        FileName = (string)u.Attribute("FileName"),
                        Url = (string)u.Attribute("Url") ?? (string)u.Attribute("FileName"),
                        FileLength = (long?)u.Attribute("FileLength") ?? 0
                    };
                    if (IsNewer(update.VersionId, app.VersionId)) updates.Add(update);
                }
            }
            Log(string.Format("Check for {0} {1}: {2} update(s), {3} feed(s)", app.ProductId, app.VersionId, updates.Count, feeds.Count));
            return new CheckForUpdateResponse { Updates = updates.ToArray(), Feeds = feeds.ToArray() };
        }

        /// <summary>downloads on a worker thread; the events come on the caller's synchronization context when it has one</summary>
        public int DownloadUpdateAsync(ISoftwareUpdate update)
        {
            var id = Interlocked.Increment(ref lastRequestId);
            var dir = DownloadDir;
            var context = SynchronizationContext.Current;
            new Thread(() => Download(id, update, dir, context)) { IsBackground = true }.Start();
            return id;
        }

        /// <summary>downloads and returns once the file is written (or the download failed)</summary>
        public int DownloadUpdate(ISoftwareUpdate update)
        {
            var id = Interlocked.Increment(ref lastRequestId);
            Download(id, update, DownloadDir, null);
            return id;
        }

        private void Download(int id, ISoftwareUpdate update, string dir, SynchronizationContext context)
        {
            bool success = false;
            string message;
            try
            {
                Directory.CreateDirectory(dir);
                var target = Path.Combine(dir, update.FileName);
                var url = (update as SoftwareUpdate)?.Url ?? update.FileName;
                var request = CreateRequest(new Uri(new Uri(UpdateServiceUri), url));
                using (var response = request.GetResponse())
                using (var source = response.GetResponseStream())
                using (var file = File.Create(target))
                {
                    long length = update.FileLength > 0 ? update.FileLength : response.ContentLength;
                    var buffer = new byte[81920];
                    int read, total = 0;
                    bool cancel = false;
                    while (!cancel && (read = source.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        file.Write(buffer, 0, read);
                        total += read;
                        var progress = length > 0 ? (int)(total * 100L / length) : 0;
                        Raise(context, () => ProgressUpdated?.Invoke(id, update, progress, total, ref cancel));
                    }
                    if (cancel) throw new OperationCanceledException("Download of " + update.FileName + " cancelled");
                }
                if (string.Equals(Path.GetExtension(target), ".zip", StringComparison.OrdinalIgnoreCase))
                {
                    using (var zip = ZipFile.OpenRead(target))
                        foreach (var entry in zip.Entries.Where(e => e.Name.Length > 0))
                            entry.ExtractToFile(Path.Combine(dir, entry.Name), true);
                }
                Raise(context, () => Log(string.Format("{0} written successfully to {1}", update.FileName, dir)));
                success = true;
                message = "Download of " + update.FileName + " completed";
            }
            catch (WebException ex) when (ex.Status == WebExceptionStatus.Timeout)
            {
                message = "Download of " + update.FileName + " timed out";
                Raise(context, () => Log(message));
            }
            catch (Exception ex)
            {
                message = "Download of " + update.FileName + " failed: " + ex.Message;
                Raise(context, () => Log(message));
            }
            Raise(context, () => DownloadCompleted?.Invoke(id, update, success, message));
        }

        private XElement ReadCatalogue()
        {
            if (string.IsNullOrEmpty(UpdateServiceUri)) throw new InvalidOperationException("No update service address is set");
            using (var response = CreateRequest(new Uri(UpdateServiceUri)).GetResponse())
            using (var stream = response.GetResponseStream())
                return XElement.Load(stream);
        }

        private WebRequest CreateRequest(Uri uri)
        {
            var request = WebRequest.Create(uri);
            if (ConnectTimeout > 0) request.Timeout = ConnectTimeout * 1000;
            var http = request as HttpWebRequest;
            if (http != null)
            {
                if (DownloadActivityTimeout > 0) http.ReadWriteTimeout = DownloadActivityTimeout * 1000;
                if (!UseProxy) http.Proxy = null;
                else if (UseDefaultProxy) http.Proxy = WebRequest.DefaultWebProxy;
                else http.Proxy = new WebProxy(ProxyAddress)
                {
                    UseDefaultCredentials = UseDefaultProxyCredentials,
                    Credentials = UseDefaultProxyCredentials ? null : new NetworkCredential(ProxyCredentialUsername, ProxyCredentialPassword, ProxyCredentialDomain)
                };
            }
            return request;
        }

        private static bool IsNewer(string candidate, string installed)
        {
            Version a, b;
            if (Version.TryParse(candidate, out a) && Version.TryParse(installed, out b)) return a > b;
            return !string.Equals(candidate, installed, StringComparison.OrdinalIgnoreCase);
        }

        private void Log(string message)
        {
            LogMessage?.Invoke(message);
        }

        private static void Raise(SynchronizationContext context, Action action)
        {
            if (context == null) action();
            else context.Send(_ => action(), null);
        }
    }
}
