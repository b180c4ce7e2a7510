/*
 * Checks that two successive RecordHistory calls append to the same History.xml and that a new
 * HistoryStorage reads all three entries back, in order and with their fields intact. The test
 * uses the real file under the application storage path, so it saves that file's text first and
 * afterwards restores it, or deletes the file if none existed.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Sage.NA.AT_AU.Util;
using Xunit;

namespace Sage.NA.AT_AU.Console.Tests
{
    public class HistoryStorageTests
    {
        [Fact]
        public void EachRunIsAddedToTheStoredHistoryAndReadBack()
        {
            string file = SAU_Environment.GetAppStoragePath("History.xml");
            string kept = File.Exists(file) ? File.ReadAllText(file) : null;
            try
            {
                // Starting with no file means the history holds only this test's three entries.
                File.Delete(file);
                var first = new Dictionary<int, LogInfo>
                {
                    { 7, new LogInfo { ProductId = "P1", DownloadAction = SAU_Download.dnActions.DownloadOnly, DownloadComplete = true } },
                    { 8, new LogInfo { ProductId = "P2", DownloadAction = SAU_Download.dnActions.DownloadInstall, DownloadComplete = false } }
                };
                var second = new Dictionary<int, LogInfo> { { 1, new LogInfo { ProductId = "P3", DownloadComplete = true } } };

                HistoryStorage.RecordHistory(ref first);
                HistoryStorage.RecordHistory(ref second);
                List<LogInfo> history = new HistoryStorage().HistoryList;

                // Order P1, P2, P3 shows that the second run was appended after the first.
                Assert.Equal(new[] { "P1", "P2", "P3" }, history.Select(h => h.ProductId));
                Assert.Equal(new[] { true, false, true }, history.Select(h => h.DownloadComplete));
                Assert.Equal(SAU_Download.dnActions.DownloadInstall, history[1].DownloadAction);
                // TimeStamp must come through the XML round trip unchanged.
                Assert.Equal(first[7].TimeStamp, history[0].TimeStamp);
            }
            finally
            {
                if (kept != null)
                    File.WriteAllText(file, kept);
                else
                    File.Delete(file);
            }
        }
    }
}
