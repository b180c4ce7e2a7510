/*
 * Keeps the download and install history as a list of LogInfo entries, serialized as XML into the
 * application storage folder. Building an instance loads the file. RecordHistory builds such an
 * instance, appends one run's entries to the loaded list and writes the whole list back, so each
 * run extends the file instead of replacing it. Read and write failures are logged and reported as
 * false rather than thrown.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml.Serialization;
using Sage.NA.AT_AU.Util;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// The history of downloads and installs (History.xml beside the other settings): ManageUpdates records each
    /// run's LogInfo entries, the History page shows them.
    /// </summary>
    public class HistoryStorage
    {
        private const string FILENAME = "History.xml";
        private static readonly NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Starts empty so HistoryList is non-null even when ReadMe fails before assigning it.
        /// </summary>
        private List<LogInfo> historyList = new List<LogInfo>();

        public HistoryStorage()
        {
            ReadMe();
        }

        public List<LogInfo> HistoryList
        {
            get { return historyList; }
        }

        /// <summary>
        /// Adds the entries of one download (and install) run to the stored history.
        /// </summary>
        public static void RecordHistory(ref Dictionary<int, LogInfo> downloadProgress)
        {
            // A null or empty run returns at once, so the file is neither read nor rewritten.
            if (downloadProgress == null || downloadProgress.Count == 0)
            {
                return;
            }
            HistoryStorage historyStorage = new HistoryStorage();
            // The new entries go after those already read from the file; the dictionary keys are
            // dropped.
            historyStorage.historyList.AddRange(downloadProgress.Values);
            historyStorage.StoreMe();
        }

        public bool StoreMe()
        {
            MyOutput.LogBegin(ReflectionUtil.current_method_name, "");
            bool bResult = false;
            StreamWriter writer = null;
            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(List<LogInfo>));
                // StreamWriter creates or truncates the file, so the file ends up holding exactly
                // the in-memory list.
                writer = new StreamWriter(SAU_Environment.GetAppStoragePath(FILENAME));
                serializer.Serialize(writer, historyList);
                bResult = true;
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.current_method_name, "");
            }
            finally
            {
                // Closing in finally releases the file even when serialization throws.
                if (writer != null)
                    writer.Close();
            }
            MyOutput.LogEnd(ReflectionUtil.current_method_name, String.Format("saved = {0}", bResult));
            return bResult;
        }

        public bool ReadMe()
        {
            bool bResult = false;
            StreamReader reader = null;
            try
            {
                string filename = SAU_Environment.GetAppStoragePath(FILENAME);
                if (File.Exists(filename))
                {
                    XmlSerializer serializer = new XmlSerializer(typeof(List<LogInfo>));
                    reader = new StreamReader(filename);
                    // Replaces the whole list only after Deserialize returns; if it throws, the
                    // previous list stays and false is returned.
                    historyList = (List<LogInfo>)serializer.Deserialize(reader);
                    bResult = true;
                }
                else
                {
                    // A missing file resets the list to empty but still returns false, the same
                    // result as a read failure.
                    logger.Warn("ReadMe - History: {0} not found.", filename);
                    historyList = new List<LogInfo>();
                }
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.current_method_name, "");
            }
            finally
            {
                if (reader != null)
                    reader.Close();
            }
            return bResult;
        }
    }
}
