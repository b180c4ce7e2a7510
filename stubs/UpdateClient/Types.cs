// Stand-in for the maker's unpublished update-service client: the request and answer types
// (AppInstall, ISoftwareUpdate, ICheckForUpdateResponse, Feed) with only the members the updater calls.
using System.Collections.Generic;
using System.Linq;

namespace Sage.Ssdp.Security.Client
{
    public delegate void ProgressUpdatedHandler(int requestId, ISoftwareUpdate update, int progress, int bytesReceived, ref bool cancel);
    public delegate void LogMessageHandler(string message);
    public delegate void DownloadCompletedHandler(int requestId, ISoftwareUpdate update, bool success, string message);

    /// <summary>the installed product a check is made for</summary>
    public class AppInstall
    {
        private readonly List<Feed> attributes = new List<Feed>();

        public string ProductId { get; set; }
        public string VersionId { get; set; }
        public string OS { get; set; }
        public string DetailedOS { get; set; }
        public string SerialNumber { get; set; }
        public string ClientId { get; set; }
        public string Locale { get; set; }

        public void addAttribute(string key, string value)
        {
            attributes.Add(new Feed { Key = key, Value = value });
        }

        public override string ToString()
        {
            return string.Format("ProductId={0}; VersionId={1}; OS={2}; DetailedOS={3}; SerialNumber={4}; ClientId={5}; Locale={6}; Attributes={7}",
                ProductId, VersionId, OS, DetailedOS, SerialNumber, ClientId, Locale, string.Join(",", attributes.Select(a => a.Key + "=" + a.Value)));
        }
    }

    public interface ISoftwareUpdate
    {
        string ProductId { get; }
        string VersionId { get; }
        string UpdateId { get; }
        string FriendlyName { get; }
        string UpdateTypeId { get; }
        string Description { get; }
        string FileName { get; }
        long FileLength { get; }
    }

    public interface ICheckForUpdateResponse
    {
        ISoftwareUpdate[] Updates { get; }
        Feed[] Feeds { get; }
    }

    /// <summary>a key/value pair of a check's answer (ms.linkone, ms.status, ...)</summary>
    public class Feed
    {
        public string Key { get; set; }
        public string Value { get; set; }
    }

    internal class SoftwareUpdate : ISoftwareUpdate
    {
        public string ProductId { get; set; }
        public string VersionId { get; set; }
        public string UpdateId { get; set; }
        public string FriendlyName { get; set; }
        public string UpdateTypeId { get; set; }
        public string Description { get; set; }
        public string FileName { get; set; }
        public long FileLength { get; set; }
        public string Url { get; set; }
    }

    internal class CheckForUpdateResponse : ICheckForUpdateResponse
    {
        public ISoftwareUpdate[] Updates { get; set; }
        public Feed[] Feeds { get; set; }
    }
}
