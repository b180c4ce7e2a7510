/*
 * Carries one plug-in product through the updater: what the plug-in reports, the links and dates
 * added from the update service and the overrides, and the SID for the invoice pages. MnSStatus
 * turns the expiry date into a maintenance state against a gap the caller gives. ToString dumps
 * the main fields for the log.
 */
using System;
using System.Text;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// A plug-in's product as the updater keeps it: what the plug-in reported plus what the update service answered.
    /// </summary>
    [Serializable]
    public class ManagedProductInfo
    {
        /// <summary>
        /// Unknown is the zero value, so a field that was never set reads as Unknown.
        /// </summary>
        public enum MnSState { Unknown, Active, NearExpire, Expired, NotApplicable };

        public ManagedProductInfo()
        {
            Executables = new string[] { };
            Attributes = new Attribute[] { };
            // Both notification dates start at a fixed early date, which any real notification
            // date follows.
            LastNotifyInvoiceDate = LastNotifyUpdateAvailDate = new DateTime(1900, 1, 1);
            SendEmail = true;
        }

        /// <summary>SID: what the invoice lookup needs to find this customer's invoices, as the plug-in reports it</summary>
        public ManagedProductInfo(IManagedProduct3 plugin) : this()
        {
            // Only SID and the defaults of the parameterless constructor come from here;
            // ProductId, SerialNumber and the other properties stay null until the caller sets
            // them.
            SID = new SAUData { ProductId = plugin.ProductId, SerialNumber = plugin.SerialNumber, ClientId = plugin.ClientId, InvoiceSearchParms = plugin.InvoiceSearchParms };
        }

        public string ProductId { get; set; }
        public string ProductLineName { get; set; }
        public string VersionId { get; set; }
        public string SerialNumber { get; set; }
        public string ClientId { get; set; }
        public string Locale { get; set; }
        public string DisplayName { get; set; }
        public string InvoiceSearchParms { get; set; }
        public string OverrideCode { get; set; }
        public string encodedSID { get; set; }
        public string linkInvoice { get; set; }
        public string linkInvAPI { get; set; }
        public string linkBusCare { get; set; }
        public string linkProdDetail { get; set; }
        public string linkChat { get; set; }
        public bool IsNotifyOnly { get; set; }
        public bool IsInstalled { get; set; }
        public bool IsSubscription { get; set; }
        public bool IsMnSApplicable { get; set; }
        public bool IsOverride { get; set; }
        public bool SendEmail { get; set; }
        public DateTime CurrentSubscriptionExpriy { get; set; }
        public DateTime ExpiryDate { get; set; }
        public DateTime LastNotifyInvoiceDate { get; set; }
        public DateTime LastNotifyUpdateAvailDate { get; set; }
        private string[] executables;
        /// <summary>
        /// The setter turns null into an empty array, so Executables (and Attributes below) never
        /// return null.
        /// </summary>
        public string[] Executables { get { return executables; } set { executables = value ?? new string[] { }; } }
        private Attribute[] attributes;
        public Attribute[] Attributes { get { return attributes; } set { attributes = value ?? new Attribute[] { }; } }
        public SAUData SID { get; set; }

        /// <summary>the maintenance state as of today</summary>
        public MnSState MnSStatus(long expirygap)
        {
            // A product outside maintenance gets NotApplicable whatever its expiry date.
            if (!IsMnSApplicable) return MnSState.NotApplicable;
            // TotalDays is fractional and counts from the current time of day. With a gap of 90,
            // an expiry 30.5 days ahead gives NearExpire, one 120 days ahead gives Active, and one
            // already passed, even by an hour, gives Expired.
            var days = (ExpiryDate - DateTime.Now).TotalDays;
            return days <= 0 ? MnSState.Expired : days <= expirygap ? MnSState.NearExpire : MnSState.Active;
        }

        public override string ToString()
        {
            var sb = new StringBuilder();
            // The header begins with a line break, so the dump starts on a new line when it is
            // appended to other text.
            sb.AppendLine("\r\nManaged Product Info");
            MyOutput.Appendline(sb, "ProductId", ProductId);
            MyOutput.Appendline(sb, "ProductLineName", ProductLineName);
            MyOutput.Appendline(sb, "DisplayName", DisplayName);
            MyOutput.Appendline(sb, "VersionId", VersionId);
            MyOutput.Appendline(sb, "SerialNumber", SerialNumber);
            MyOutput.Appendline(sb, "ClientId", ClientId);
            MyOutput.Appendline(sb, "Locale", Locale);
            MyOutput.Appendline(sb, "IsInstalled", IsInstalled.ToString());
            MyOutput.Appendline(sb, "IsNotifyOnly", IsNotifyOnly.ToString());
            MyOutput.Appendline(sb, "IsMnSApplicable", IsMnSApplicable.ToString());
            MyOutput.Appendline(sb, "ExpiryDate", ExpiryDate.ToString());
            MyOutput.Appendline(sb, "IsOverride", IsOverride.ToString());
            MyOutput.Appendline(sb, "linkBusCare", linkBusCare);
            MyOutput.Appendline(sb, "linkProdDetail", linkProdDetail);
            MyOutput.Appendline(sb, "linkChat", linkChat);
            MyOutput.Appendline(sb, "linkInvoice", linkInvoice);
            return sb.ToString();
        }
    }
}
