/*
 * Keeps a list of per-product override records, matched by key ignoring case, that is read from
 * and written to an XML file in app storage. The constructor loads the file and then sets every
 * record's keyexists flag to its argument. When that flag is false, the next pruning pass, run by
 * StoreMe, drops each record that AddProductOverride or UpdateProductOverride has not re-flagged
 * since. Override codes starting with a date and '=' are cleared once that date has passed.
 * AddProductOverride and ProductOverrideCodesOK change only memory and need a later StoreMe to
 * persist, while UpdateProductOverride saves at once.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.IO;
using System.ComponentModel;
using System.Xml.Serialization;
using Sage.NA.AT_AU.Util.Resources;

// Sage specific
namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// The aim of this class is to allow case-by-case overriding of the license requirements.
    /// For some clients, we should NOT act on License Requirements.  e.g. think of them as
    /// pre-Sage300, and they're using security cards, and use function keys.  We can't really
    /// control this state or the company would spend significant dollars to upgrade.
    /// </summary>
    public class ProductOverrides
    {
        private static readonly NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();

        /// <summary>
        /// Bare file name; StoreMe and ReadMe resolve it to a full path through
        /// SAU_Environment.GetAppStoragePath.
        /// </summary>
        private const string FILENAME = "ProductOverrides.xml";
        // ReSharper disable once InconsistentNaming
        public BindingList<ProductOverride> BindListProductOverride = new BindingList<ProductOverride>();

        /// <summary>
        /// ReadMe runs first, so its pruning sees the keyexists values read from the file; only
        /// afterwards is the flag overwritten for every surviving record. Passing false marks all
        /// records as unconfirmed, so a later StoreMe removes those not re-added or updated in the
        /// meantime.
        /// </summary>
        public ProductOverrides(bool keyExist = true)   // "keyExist" should be false if called from ingerator when CONSTRUCT "Pass2"
        {
            // A missing or unreadable file leaves the list as initialised, empty, and the loop
            // below then does nothing.
            ReadMe();
            for (var i=0; i < BindListProductOverride.Count;)
                BindListProductOverride[i++].keyexists = keyExist;
        }

        /// <summary>
        /// Inputs the plugins product info.  Returns the correponding override info
        /// from the license file (if exists)
        /// </summary>
        public void GetProductOverrides(ref ManagedProductInfo mpi)
        {
            // Returns at the first record whose key equals the product id ignoring case; later
            // records with the same key are never consulted.
            for (var i = 0; i < BindListProductOverride.Count; i++)
            {
                if (BindListProductOverride[i].Key.ToLower() != mpi.ProductId.ToLower()) continue;

                mpi.OverrideCode = BindListProductOverride[i].OverrideCode;
                mpi.LastNotifyInvoiceDate = BindListProductOverride[i].LastInvoiceNotfiedDate;
                mpi.LastNotifyUpdateAvailDate = BindListProductOverride[i].LastUpdateAvailNotifedDate;
                return;
            }

            // No matching record: the code is blanked and both notify dates are reset to the same
            // fixed default, so values left in mpi by an earlier lookup do not carry over.
            mpi.OverrideCode = string.Empty;
            mpi.LastNotifyInvoiceDate = mpi.LastNotifyUpdateAvailDate = new DateTime(1900, 1, 1, 0, 0, 0);
        }

        /// <summary>
        /// Same case-insensitive first-match lookup as GetProductOverrides, but returns only the
        /// code; an unknown key yields an empty string.
        /// </summary>
        public string GetProductOverride(string key)
        {
            for (var i = 0; i < BindListProductOverride.Count; ++i)
            {
                if( BindListProductOverride[i].Key.ToLower() == key.ToLower() )
                    return BindListProductOverride[i].OverrideCode;
            }

            return string.Empty;
        }

        /// <returns>true if added</returns>
        public bool AddProductOverride(string key, string overridecode, string productlinename, ManagedProductInfo.MnSState expirystatus, DateTime expriydate, string linkbuscare, string linkchat, string linkinvoice)
        {
            // For an existing key the record is updated in place from this temporary instance and
            // false is returned; otherwise a separate instance built from the same arguments is
            // appended and true is returned. Nothing is saved here.
            var pno = new ProductOverride(key, overridecode, productlinename, expirystatus, expriydate, linkbuscare, linkchat, linkinvoice);

            for (var i = 0; i < BindListProductOverride.Count; ++i)
            {
                if (BindListProductOverride[i].Key.ToLower() != key.ToLower()) continue;

                if (BindListProductOverride[i] != pno)
                {
                    BindListProductOverride[i].Copy(pno);
                }

                // Re-flagging the record keeps the next pruning pass from dropping it when the
                // constructor was called with keyExist false.
                BindListProductOverride[i].keyexists = true;
                return false;
            }
            BindListProductOverride.Add(new ProductOverride(key, overridecode, productlinename, expirystatus, expriydate, linkbuscare, linkchat, linkinvoice));

            return true;
        }

        /// <summary>
        /// Changes the status, links, expiry and notify dates of the first record with a matching
        /// key, leaving key, code and product line name as they were, then saves the whole list.
        /// Returns true whenever a record matched, even if StoreMe failed; returns false, without
        /// saving, when no key matched.
        /// </summary>
        public bool UpdateProductOverride(string key, ManagedProductInfo.MnSState expirystatus, string linkbuscare, DateTime expirydate, string linkchat, string linkinvoice, DateTime lastinvoicenotfydate, DateTime lastupdatenotifydate)
        {
            for (var i = 0; i < BindListProductOverride.Count; ++i)
            {
                if (BindListProductOverride[i].Key.ToLower() != key.ToLower()) continue;
                BindListProductOverride[i].ExpiryStatus = expirystatus;
                BindListProductOverride[i].linkBusCare = linkbuscare;
                BindListProductOverride[i].linkChat = linkchat;
                BindListProductOverride[i].linkInvoice = linkinvoice;
                // The stored expiry is computed by BindingProduct.PopulateExpiryDate from the
                // status and the date passed in, not copied directly.
                BindListProductOverride[i].ExpiryDate = BindingProduct.PopulateExpiryDate(expirystatus, expirydate);
                BindListProductOverride[i].keyexists = true;
                BindListProductOverride[i].LastInvoiceNotfiedDate = lastinvoicenotfydate;
                BindListProductOverride[i].LastUpdateAvailNotifedDate = lastupdatenotifydate;
                StoreMe();
                return true;
            }

            return false;
        }
        /// <summary>
        /// Clears the override code of every record that has a code and whose status is Expired,
        /// returning false if at least one was cleared; an empty list, or one without such records,
        /// gives true. The cleared codes stay only in memory until StoreMe runs.
        /// </summary>
        public bool ProductOverrideCodesOK()
        {
            var ret = true;
            for (var i = 0; i < BindListProductOverride.Count; i++)
            {
                if (!string.IsNullOrEmpty(BindListProductOverride[i].OverrideCode))
                {
                    if (BindListProductOverride[i].ExpiryStatus == ManagedProductInfo.MnSState.Expired)
                    {
                        ret = false;
                        BindListProductOverride[i].OverrideCode = string.Empty;
                    }
                }
            }
            return ret;
        }

        #region Read/store
        /// <summary>
        /// Prunes first, then overwrites the file with the whole list serialized as XML. Any
        /// exception, including one from pruning, is logged and yields false, and the writer is
        /// closed in every case.
        /// </summary>
        public bool StoreMe()
        {
            MyOutput.LogBegin(ReflectionUtil.get_current_method_name(), "");
            var saved = false;
            StreamWriter sw = null;
            try
            {
                // Pruning runs before the path is resolved, so records dropped here are gone from
                // memory even if the write then fails.
                RemoveOutOfDateOverrides();
                var fullpath = SAU_Environment.GetAppStoragePath(FILENAME);
                var xs = new XmlSerializer(typeof(BindingList<ProductOverride>));
                // The false argument truncates an existing file rather than appending to it.
                sw = new StreamWriter(fullpath, false);
                xs.Serialize(sw, BindListProductOverride);
                saved = true;
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
            }
            finally
            {
                if (sw != null) sw.Close();
            }
            MyOutput.LogEnd(ReflectionUtil.get_current_method_name(), string.Format("saved = {0}", saved));

            return saved;
        }

        /// <summary>
        /// Replaces the list with the file's contents when the file exists, and returns true only
        /// then. A missing file logs a warning and a read or deserialization error is logged; in
        /// both cases the list keeps its previous contents and false is returned.
        /// </summary>
        public bool ReadMe()
        {
            StreamReader sr = null;
            var read = false;
            try
            {
                var fullpath = SAU_Environment.GetAppStoragePath(FILENAME);
                if (File.Exists(fullpath))
                {
                    var x = new XmlSerializer(typeof(BindingList<ProductOverride>));
                    sr = new StreamReader(fullpath);
                    BindListProductOverride = (BindingList<ProductOverride>)x.Deserialize(sr);
                    read = true;
                }
                else
                {
                    logger.Warn("ReadMe - ProductOverrides: {0} not found.", fullpath);
                }
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
            }
            finally
            {
                // The finally block closes the reader first, then prunes even when reading failed,
                // and saves only if pruning cleared a code; records removed solely for a false
                // keyexists flag do not trigger a save on their own. Saving after the close means
                // the file is no longer held open for reading when StoreMe rewrites it.
                if (sr != null) sr.Close();
                // always remove out of date -- if someone thought they had an override code, but it has just run out
                if (RemoveOutOfDateOverrides()) StoreMe();
            }

            return read;
        }

        /// <summary>
        /// Returns true only when an override code was cleared, not when a record was removed.
        /// </summary>
        private bool RemoveOutOfDateOverrides()
        {
            bool removed = false;
            for (var i = 0; i < BindListProductOverride.Count; i++)
            {
                // Records not confirmed by the constructor or by a later add or update are
                // dropped; decrementing i keeps the loop from skipping the record that shifts into
                // this slot.
                if (!BindListProductOverride[i].keyexists)
                {
                    BindListProductOverride.RemoveAt(i--);
                    continue;
                }

                var txt = BindListProductOverride[i].OverrideCode;
                if (!string.IsNullOrEmpty(txt))
                {
                    // An override code may carry an expiry prefix: the text before the first '='
                    // is parsed with DateTime.Parse under the current culture. A code with no '='
                    // or starting with '=' is left alone; a prefix that does not parse makes Parse
                    // throw, which ends the pass.
                    var index = txt.IndexOf(@"=");
                    if (index > 0)
                    {
                        var date = txt.Substring(0, index);
                        var oridate = DateTime.Parse(date);
                        // The comparison is against the local time including time of day, so a
                        // prefix holding only a date counts from midnight at its start, e.g. a
                        // code dated today is already cleared at any time after midnight today.
                        if (oridate < DateTime.Now)
                        {
                            BindListProductOverride[i].OverrideCode = string.Empty;
                            removed = true;
                        }
                    }
                }
            }
            return removed;
        }

        #endregion
    }
}
