/*
 * Keeps the updater's settings (download, schedule, timeouts, proxy, mail lists, SMTP and a
 * feature switch) in SAU_Environment.xml, in a folder of its own under the common application data
 * folder. The loading constructor reads that file into the instance and, when reading fails,
 * writes the current values back. StoreMe and ReadMe do the writing and reading, and ReadMe also
 * has the separate update-service settings read, whose URI is exposed read-only.
 */
namespace Sage.NA.AT_AU.Util
{
    using System;
    using System.IO;
    using System.Text;
    using System.Windows.Controls;
    using System.Xml.Serialization;


    public class SAU_Environment
    {
        private const string FILENAME = "SAU_Environment.xml";
        /// <summary>
        /// Returns the full path of the named file in the storage folder and creates that folder
        /// when it is missing, so callers can open the file for writing at once.
        /// </summary>
        public static string GetAppStoragePath(string strFileName)
        {
            string strStorageLocation = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "SageAdvisorUpdate");
            string storageFile = System.IO.Path.Combine(strStorageLocation, strFileName);
            if (!System.IO.Directory.Exists(strStorageLocation))
            {
                System.IO.Directory.CreateDirectory(strStorageLocation);
            }
            return storageFile;
        }

        /// <summary>
        /// The update-service settings are loaded on their own by ReadMe. updateserviceuri has only
        /// a getter, so XmlSerializer leaves it out of this file.
        /// </summary>
        private readonly SAU_UpdateService m_UpdateService = new SAU_UpdateService(false);
        private SAU_Download m_download = new SAU_Download();
        private SAU_Schedule m_schedule = new SAU_Schedule();
        private SAU_Timeout m_timeout = new SAU_Timeout();
        private SAU_Proxy m_proxy = new SAU_Proxy();
        private SAU_EmailNotification m_emailnotification = new SAU_EmailNotification();
        private SAU_SMTP m_smtp = new SAU_SMTP();

        public SAU_Environment() { } // needed for Serialization

        public SAU_Environment(bool bLoad)
        {
            if (bLoad)
            {
                // A missing or unparsable file is replaced by one holding the current values,
                // which here are the built-in defaults.
                if (!ReadMe()) // try to load data from storage
                {
                    StoreMe();
                }
            }
        }

        public SAU_Download download
        {
            get { return m_download; }
            set { m_download = value; }
        }

        public SAU_Schedule schedule
        {
            get { return m_schedule; }
            set { m_schedule = value; }
        }

        public SAU_Timeout timeout
        {
            get { return m_timeout; }
            set { m_timeout = value; }
        }

        public SAU_Proxy proxy
        {
            get { return m_proxy; }
            set { m_proxy = value; }
        }

        public SAU_EmailNotification emailnotification
        {
            get { return m_emailnotification; }
            set { m_emailnotification = value; }
        }

        public SAU_SMTP smtp
        {
            get { return m_smtp; }
            set { m_smtp = value; }
        }

        public string updateserviceuri
        {
            get { return m_UpdateService.updateserviceuri; }
        }

        public int enablefeature
        {
            get; set;
        }

        /// <summary>
        /// Takes over the deserialized object's settings objects by reference; m_UpdateService is
        /// not touched here.
        /// </summary>
        private void CopyMe(SAU_Environment obj)
        {
            download = obj.download;
            schedule = obj.schedule;
            timeout = obj.timeout;
            proxy = obj.proxy;
            emailnotification = obj.emailnotification;
            smtp = obj.smtp;
            enablefeature = obj.enablefeature;
        }

        public bool StoreMe()
        {
            MyOutput.LogBegin(ReflectionUtil.get_current_method_name(), "");
            XmlSerializer serializer; string fileName; StreamWriter writer = null; bool bResult = false;
            try
            {
                fileName = SAU_Environment.GetAppStoragePath(FILENAME);
                serializer = new XmlSerializer(typeof(SAU_Environment));
                // The writer replaces any existing file. Any failure, from creating the folder to
                // serializing, is logged and gives false, and the finally block closes the file
                // either way.
                writer = new StreamWriter(fileName); // Create the file.
                serializer.Serialize(writer, this);
                bResult = true;
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
            }
            finally
            {
                if (writer != null)
                    writer.Close();
            }
            MyOutput.LogEnd(ReflectionUtil.get_current_method_name(), String.Format("saved = {0}", bResult));
            return bResult;
        }

        private static readonly NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();

        public bool ReadMe()
        {
            XmlSerializer serializer; string filename; StreamReader reader = null; bool bResult = false;
            try
            {
                filename = SAU_Environment.GetAppStoragePath(FILENAME);
                // A missing file is logged and gives false without throwing.
                if (File.Exists(filename))
                {
                    serializer = new XmlSerializer(typeof(SAU_Environment));
                    reader = new StreamReader(filename);
                    CopyMe((SAU_Environment)serializer.Deserialize(reader));
                    // The service settings are read only after this file has deserialized; if
                    // deserializing throws, they stay as constructed.
                    m_UpdateService.ReadMe();
                    bResult = true;
                }
                else
                {
                    logger.Warn("ReadMe - Environment: {0} not found.", filename);
                }
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
            }
            finally
            {
                if (reader != null)
                    reader.Close();
            }

            return bResult;
        }


        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();

            sb.AppendLine("\r\nEnvironment Settings");
            MyOutput.Appendline(sb, "UpdateServiceUri", updateserviceuri);
            MyOutput.Appendline(sb, "CheckTimeout", timeout.Check.ToString());
            MyOutput.Appendline(sb, "ConnectTimeout", timeout.Check.ToString());
            MyOutput.Appendline(sb, "DownloadActivityTimeout", timeout.Download.ToString());

            // Only the branch that applies is dumped: no proxy, the system default proxy, or an
            // explicit address with either default credentials or a domain and user name. The
            // proxy password is never written.
            if (proxy.use)
            {
                if (!proxy.usedefault)
                {
                    MyOutput.Appendline(sb, "ProxyAddress", proxy.address);
                    if (!proxy.usedefaultcredentials)
                    {
                        MyOutput.Appendline(sb, "ProxyCredentialDomain", proxy.domain);
                        MyOutput.Appendline(sb, "ProxyCredentialUsername", proxy.credentials.User);
                    }
                    else
                    {
                        MyOutput.Appendline(sb, "UseDefaultProxyCredentials", proxy.usedefaultcredentials.ToString());
                    }
                }
                else
                {
                    MyOutput.Appendline(sb, "UseDefaultProxy", proxy.usedefault.ToString());
                }
            }
            else
            {
                MyOutput.Appendline(sb, "UseProxy", proxy.use.ToString());
            }

            return sb.ToString();
        }
    }
}
