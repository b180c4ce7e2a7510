/*
 * Holds the record of one download. The constructor taking a BindingProduct copies the product's
 * identity, the current and future version, the launch parameters and the install switches. The
 * download fields (file, path, source, action, progress flags, bytes received) start empty and are
 * set while the download runs. ToString gives a one-line summary for the log.
 */
using System;
using System.Linq;
using Sage.Ssdp.Security.Client;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// One download (and install) as it runs and as the history keeps it.
    /// </summary>
    public class LogInfo
    {
        public LogInfo()  // needed for Serialization
        {
            // The time stamp is the moment of construction; the product constructor chains here,
            // so it gets its stamp the same way.
            TimeStamp = DateTime.Now;
            Executables = new string[] { };
        }

        public LogInfo(BindingProduct product, bool canruninservice) : this()
        {
            ProductId = product.ProductId;
            DisplayName = product.DisplayName;
            VersionId = product.VersionId;
            FutureVersionId = product.FutureVersionId;
            UpdateId = product.UpdateId;
            LaunchParms = product.LaunchParms;
            Preinstallaction = product.Preinstallaction;
            Postinstallaction = product.Postinstallaction;
            // A null list from the product becomes an empty array, so both constructors leave
            // Executables non-null.
            Executables = product.Executables ?? new string[] { };
            CanRunInService = canruninservice;
        }

        public static string LogAppInstall(AppInstall app)
        {
            // A null app gives just the prefix, because string concatenation treats null as empty.
            return "AppInstall: " + app;
        }

        public DateTime TimeStamp { get; set; }
        public string ProductId { get; set; }
        public string DisplayName { get; set; }
        public string VersionId { get; set; }
        public string FutureVersionId { get; set; }
        public string UpdateId { get; set; }
        public string DownloadFile { get; set; }
        public string DownloadPath { get; set; }
        public string Source { get; set; }
        public string LaunchParms { get; set; }
        public SAU_Download.dnActions DownloadAction { get; set; }
        public bool DownloadComplete { get; set; }
        public bool UnzipComplete { get; set; }
        public bool CanRunInService { get; set; }
        public bool Preinstallaction { get; set; }
        public bool Postinstallaction { get; set; }
        public string[] Executables { get; set; }
        public long BytesRecieved { get; set; }

        public override string ToString()
        {
            // The "s" specifier writes the time stamp in the sortable year-month-day T
            // hour:minute:second form, whatever the current culture.
            return string.Format("{0:s} {1} {2} -> {3} [{4}] {5} {6} complete={7}", TimeStamp, ProductId, VersionId, FutureVersionId, UpdateId, DownloadAction, DownloadFile, DownloadComplete);
        }
    }
}
