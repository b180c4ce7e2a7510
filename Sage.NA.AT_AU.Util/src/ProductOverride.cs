/*
 * Keeps, per product key, the override code and the last known maintenance state, links and
 * notification dates; Copy carries a newer snapshot into an existing entry.
 */
using System;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// One product's entry in ProductOverrides.xml: its override code and what was last known of its maintenance.
    /// </summary>
    public class ProductOverride
    {
        public string Key;
        public string OverrideCode;
        public string ProductLineName;
        public ManagedProductInfo.MnSState ExpiryStatus;
        public DateTime ExpiryDate;
        public string linkBusCare;
        public string linkChat;
        public string linkInvoice;
        /// <summary>
        /// Both notification dates start at a fixed early date, which any real notification date
        /// follows.
        /// </summary>
        public DateTime LastInvoiceNotfiedDate = new DateTime(1900, 1, 1);
        public DateTime LastUpdateAvailNotifedDate = new DateTime(1900, 1, 1);
        public bool keyexists = true;

        public ProductOverride() { } // needed for Serialization

        public ProductOverride(string key, string overridecode, string productlinename, ManagedProductInfo.MnSState expirystatus, DateTime expirydate, string linkbuscare, string linkchat, string linkinvoice)
        {
            Key = key;
            OverrideCode = overridecode;
            ProductLineName = productlinename;
            ExpiryStatus = expirystatus;
            // The stored date is what BindingProduct.PopulateExpiryDate derives from the state and
            // the given date, so it can differ from expirydate.
            ExpiryDate = BindingProduct.PopulateExpiryDate(expirystatus, expirydate);
            linkBusCare = linkbuscare;
            linkChat = linkchat;
            linkInvoice = linkinvoice;
        }

        /// <summary>
        /// Key, keyexists and both notification dates are left as they are, so an entry keeps its
        /// identity and its notice history when it is refreshed.
        /// </summary>
        public void Copy(ProductOverride other)
        {
            OverrideCode = other.OverrideCode;
            ProductLineName = other.ProductLineName;
            ExpiryStatus = other.ExpiryStatus;
            ExpiryDate = other.ExpiryDate;
            linkBusCare = other.linkBusCare;
            linkChat = other.linkChat;
            linkInvoice = other.linkInvoice;
        }
    }
}
