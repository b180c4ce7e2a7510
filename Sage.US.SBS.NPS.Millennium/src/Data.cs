/*
 * Describes the installed product for the updater. Data(true) sets fixed defaults, then
 * getInfoWithProtocol fetches a tab-separated version and serial from a local web address, trying
 * HTTP and then HTTPS. getAutoUpdateInfo makes the request and getInfo parses the reply into
 * VersionId, SerialNumber and IsInstalled, each wrapping errors on the way up. If both attempts
 * fail, the constructor falls back to fixed values and appends the message to a log beside the
 * module. The parameterless constructor sets nothing, so Attributes may be null until addAttribute
 * runs.
 */
using System;
using System.IO;
using System.Diagnostics;
using System.Threading;
using System.Reflection;
using System.Net;
using Microsoft.Win32;

namespace Sage.US.SBS.NPS.Millennium
{
    /// <summary>
    /// holds the information pertaining to the product required for update.
    /// the installed version and serial number are obtained from a local web endpoint.
    /// </summary>
    public class Data
    {
        private const string FILENAME = "Sage.US.SBS.NPS.Millennium.xml";
        private const string HTTP = "http://";
        private const string HTTPS = "https://";
        private const string URI = "localhost/scripts/mill/WinData.dll?AutoUpdateInfo";
        
        public string ProductId { get; set; }
        public string ProductLineName { get; set; }
        public string VersionId { get; set; }
        public string Locale { get; set; }
        public string DisplayName { get; set; }
        public string SerialNumber { get; set; }
        public string ClientId { get; set; }
        public long ExpriyGap { get; set; }
        public bool IsNotifyOnly { get; set; }
        public bool IsInstalled { get; set; }
        public string[] Executables { get; set; }
        public Sage.NA.AT_AU.Util.Attribute[] Attributes { get; set; }

        public Data()
        {
        }
        public Data(bool bload)
        {
            try
            {
                ProductId = "Sage.US.SBS.NPS.Millennium";  //<product line name>
                ProductLineName = "Sage.US.SBS.NPS.Millennium"; //<product line name>
                DisplayName = "Sage Millennium";  //Product name
                // Only a starting value: a reply from the endpoint replaces it with the installed
                // product's version.
                VersionId = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location).ProductVersion; //plugin assembly version id
                Locale = Thread.CurrentThread.CurrentCulture.Name;  //current culture name
                SerialNumber = "SerialNumber";
                ClientId = "Not Applicable";
                ExpriyGap = 90L;
                IsNotifyOnly = false;  //set to true if the update prompt should be turned off
                IsInstalled = false;  //set to true if product is already installed
                Executables = new string[] { }; //executabls of product
                Attributes = new Sage.NA.AT_AU.Util.Attribute[] { };

                getInfoWithProtocol();
            }
            catch (Exception ex)
            {
                // Reached when the HTTPS attempt throws, or when an earlier line of the try
                // throws. VersionId and SerialNumber are forced to fixed values, and IsInstalled
                // stays false.
                IsNotifyOnly = false;
                VersionId = "0.0.0.0";
                SerialNumber = "1";

                Module manifestResourceModule = Assembly.GetExecutingAssembly().GetModules()[0];
                //append errors to the log file beside the plugin.
                string logfile = Path.ChangeExtension(manifestResourceModule.FullyQualifiedName, "log");
                // The message carries the whole chain, for example "Plugin.getInfo() failed:
                // Plugin.getAutoUpdateInfo() failed: " followed by the web error. The log path is
                // the module's path with its extension changed to .log.
                File.AppendAllText(logfile, String.Format("{0}   {1}\r\n", DateTime.Now.ToString(), ex.Message));
            }
        }

        /// <summary>
        /// try HTTP first. if it fails try HTTPS
        /// </summary>
        public void getInfoWithProtocol()
        {
            bool success = false;
            try
            {
                success = getInfo(HTTP);
            }
            catch (Exception)
            {
            }
            // getInfo returns true or throws, so this is false only when the HTTP attempt threw.
            // An empty HTTP reply counts as success, and HTTPS is then not tried. Exceptions from
            // the HTTPS attempt are not caught here.
            if (!success)
            {
                getInfo(HTTPS);
            }
        }

        public bool getInfo(string protocol)
        {
            bool IsSuccessful = false;
            string data = String.Empty;
            try
            {
                data = getAutoUpdateInfo(protocol);
                if (!String.IsNullOrEmpty(data))
                {
                    VersionId = data.Split('\t').GetValue(0).ToString().Trim();
                    SerialNumber = data.Split('\t').GetValue(1).ToString().Trim();
                    IsInstalled = true;
                }
                IsSuccessful = true;
            }
            catch (Exception ex)
            {
                throw new Exception("Plugin.getInfo() failed: " + ex.Message, ex);
            }
            return IsSuccessful;
        }
        
        public string getAutoUpdateInfo(string protocol)
        {
            string data = String.Empty;
            string uri = getUri(protocol);
            HttpWebRequest request = null;
            HttpWebResponse response = null;

            Console.WriteLine(uri);

            try
            {
                request = (HttpWebRequest)WebRequest.Create(uri);
                response = (HttpWebResponse)request.GetResponse();
                StreamReader sr = new StreamReader(response.GetResponseStream());
                data = sr.ReadToEnd().ToString();
            }
            catch (Exception e)
            {
                throw new Exception("Plugin.getAutoUpdateInfo() failed: " + e.Message, e);
            }
            finally
            {
                // Null when Create or GetResponse threw; GetResponse throws WebException for an
                // error status.
                if (response != null)
                {
                    response.Close();
                }
            }
            return data;
        }

        private string getUri(string protocol)
        {
            return protocol + URI;
        }

        public void addAttribute(string key, string value)
        {
            if (Attributes == null)
                Attributes = new Sage.NA.AT_AU.Util.Attribute[] { };

            // Copies into an array one element longer: with 2 attributes the result has 3, and the
            // new one sits at index 2. A key that is already present is appended again, not
            // replaced.
            var attrLength = Attributes.Length;
            var newAttributes = new Sage.NA.AT_AU.Util.Attribute[attrLength + 1];
            for (int i = 0; i < attrLength; i++)
            {
                newAttributes[i] = Attributes[i];
            }

            var newAttribute = new Sage.NA.AT_AU.Util.Attribute()
            {
                Key = key,
                Value = value
            };

            newAttributes[attrLength] = newAttribute;
            Attributes = newAttributes;
        }
    }
}
