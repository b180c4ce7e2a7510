using System;
using System.IO;
using System.Xml.Serialization;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// The customer's identification handed to the invoice pages (ManagedProductInfo.SID).
    /// </summary>
    [Serializable]
    public class SAUData
    {
        public string ProductId { get; set; }
        public string SerialNumber { get; set; }
        public string ClientId { get; set; }
        public string InvoiceSearchParms { get; set; }
    }

    /// <summary>
    /// Encodes SAUData for a URL: its XML, base64 with URL-safe characters; nothing when there is no data.
    /// </summary>
    public class Encryptor
    {
        public string Encode(SAUData data)
        {
            if (data == null) return string.Empty;
            using (var sw = new StringWriter())
            {
                new XmlSerializer(typeof(SAUData)).Serialize(sw, data);
                return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(sw.ToString())).TrimEnd('=').Replace('+', '-').Replace('/', '_');
            }
        }
    }
}
