// Stand-in for the maker's billing service, the invoice API that the catalogue's ms.linkinvapi feed points at:
// GET http://localhost/invoices/status/<encoded SID> answers the JSON that InvoiceStatus parses, for the customer
// the SID names. The SID is the customer data's XML in base64 with URL-safe characters; its SerialNumber must be a
// line of the customers file ("serial<TAB>maintenance expiry yyyy-MM-dd"), else 404. It always answers unpaid (an
// invoice pending, nothing paid, no override key); only a test's own call may set Paid.
// Served on this machine by LocalService (port 80 needs root); Dispose stops it.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace WebEndpoint
{
    public sealed class InvoiceApi : LocalService
    {
        public const string PATH = "/invoices/status/";
        private readonly string customersfile;

        /// <summary>answer paid: no invoice pending, paid. Tests only.</summary>
        public static bool Paid { get; set; }

        public InvoiceApi(string customersfile, int port = 80) : base(port, PATH)
        {
            this.customersfile = customersfile;
        }

        protected override void Answer(HttpListenerRequest request, HttpListenerResponse response)
        {
            string expiry;
            try
            {
                expiry = Expiry(request.Url.AbsolutePath.Substring(PATH.Length));
            }
            catch (Exception)
            {
                response.StatusCode = 400;   // not a SID
                return;
            }
            if (expiry == null)
            {
                response.StatusCode = 404;
                return;
            }
            var body = Encoding.UTF8.GetBytes(string.Format("{{\"HasPaid\":{0},\"PendingInvoices\":{1},\"ExpiryDate\":\"{2}\"}}",
                Paid ? "true" : "false", Paid ? "false" : "true", expiry));
            response.ContentType = "application/json";
            response.OutputStream.Write(body, 0, body.Length);
        }

        /// <returns>the maintenance expiry of the customer whose serial the SID holds; null for one not in the file</returns>
        private string Expiry(string sid)
        {
            var base64 = sid.Replace('-', '+').Replace('_', '/');
            base64 = base64.PadRight(base64.Length + (4 - base64.Length % 4) % 4, '=');
            var xml = XDocument.Parse(Encoding.UTF8.GetString(Convert.FromBase64String(base64)));
            var serial = (string)xml.Root.Element("SerialNumber");
            var customer = File.Exists(customersfile) ? File.ReadAllLines(customersfile).Select(l => l.Split('\t')).FirstOrDefault(f => f.Length == 2 && f[0] == serial) : null;
            return customer == null ? null : customer[1];
        }
    }
}
