/*
 * Holds the invoice status read from the invoice API's JSON reply, and a pair of helpers that
 * convert between UTF-8 JSON text and data-contract objects.
 */
using System.Linq;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Text;
using System.IO;

namespace Sage.NA.AT_AU.Util
{
    [DataContract]
    public class InvoiceStatus
    {
        /// <summary>
        /// Member names must match the JSON keys exactly; ExpiryDate stays a string, and the caller
        /// converts it to a date.
        /// </summary>
        [DataMember]
        public bool HasPaid { get; set; }
        [DataMember]
        public string OverrideKey { get; set; }
        [DataMember]
        public bool PendingInvoices { get; set; }
        [DataMember]
        public string ExpiryDate { get; set; }
    }

    public static class JSON
    {
        /// <summary>
        /// Deserializes UTF-8 JSON into T; stringfy does the reverse and returns UTF-8 text.
        /// </summary>
        public static T Parse<T>(string jsonString)
        {
            using (var stream = new MemoryStream(Encoding.UTF8.GetBytes(jsonString)))
            {
                var serializer = new DataContractJsonSerializer(typeof(T));
                return (T)serializer.ReadObject(stream);
            }
        }

        public static string stringfy(object jsonObject)
        {
            using (MemoryStream stream = new MemoryStream())
            {
                var serializer = new DataContractJsonSerializer(jsonObject.GetType());
                serializer.WriteObject(stream, jsonObject);
                return Encoding.UTF8.GetString(stream.ToArray());
            }
        }
    }
}
