/*
 * Holds the loaded plug-ins and the results of the last inventory. ForceRefreshInventory unloads
 * every plug-in domain, loads each DLL afresh, applies the stored overrides and asks ClientManager
 * for updates per product. It then writes the overrides back, updates the counters and raises
 * removal and version-change events against the previous inventory. RefreshInventory runs this at
 * most once a calendar day. ProductInfo turns the result into grid rows, and CloseProduct and the
 * install actions call into a product's plug-in by product id.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// Finds the update plug-ins (the *.dll of the plug-in folder), loads each through Wrapper.LoadPlugin in an
    /// application domain of its own, applies the ProductOverrides and checks each product through ClientManager.
    /// </summary>
    public class PluginManager : IDisposable
    {
        /// <summary>
        /// Passed to MnSStatus as the gap in days, so an expiry within 90 days counts as
        /// NearExpire.
        /// </summary>
        private const long NEAREXPIRYDAYS = 90;
        private static readonly NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();

        /// <summary>
        /// The Wrapper is created inside Domain, so unloading the domain ends it too.
        /// </summary>
        private class Plugin
        {
            public AppDomain Domain;
            public Wrapper Wrapper;
            public ManagedProductInfo Info;
            public List<SoftwareUpdate> Updates = new List<SoftwareUpdate>();
        }

        private readonly string pluginfolder;
        private List<Plugin> plugins = new List<Plugin>();
        private bool loaded;

        public ClientManager updateManager;
        public DateTime dtmLastUpdate;
        public int tsUpdateDuration;       // seconds the last refresh took
        public int availUpdates;
        public int CountInvoicesAvailable;

        public event EventHandler<ManagedProductInfoEventArgs> ProductRemoved;
        public event EventHandler<ManagedProductInfoEventArgs> ProductUpdated;
        public event EventHandler RefreshInventoryComplete;

        /// <param name="folder">the plug-in folder; empty for the "Plugins" folder beside the program</param>
        public PluginManager(string folder)
        {
            pluginfolder = string.IsNullOrEmpty(folder) ? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins") : folder;
            updateManager = new ClientManager();
            updateManager.Pluginmanager = this;
        }

        /// <summary>refreshes when nothing was loaded yet or the last refresh was not today</summary>
        public bool RefreshInventory()
        {
            // With a refresh at 09:00 today, a call at 17:00 returns at once, while the first call
            // after midnight reloads everything.
            if (loaded && dtmLastUpdate.Date == DateTime.Today) return true;
            return ForceRefreshInventory();
        }

        public bool ForceRefreshInventory()
        {
            MyOutput.LogBegin(ReflectionUtil.get_current_method_name(), pluginfolder);
            var start = DateTime.Now;
            // The old infos are saved before UnloadPlugins empties the list, so they can be
            // compared with the new inventory at the end.
            var previous = plugins.Select(p => p.Info).ToList();
            UnloadPlugins();
            plugins = LoadPlugins();

            var overrides = new ProductOverrides(false);
            // All overrides are applied in a pass of their own, before any update check runs.
            foreach (var p in plugins)
            {
                var mpi = p.Info;
                overrides.GetProductOverrides(ref mpi);
            }
            foreach (var p in plugins)
            {
                var mpi = p.Info;
                // CheckForUpdates may replace mpi, so the result is written back to p.Info; a null
                // list becomes empty, so the counting below needs no null checks.
                p.Updates = updateManager.CheckForUpdates(ref mpi) ?? new List<SoftwareUpdate>();
                p.Info = mpi;
                var state = mpi.MnSStatus(NEAREXPIRYDAYS);
                overrides.AddProductOverride(mpi.ProductId, mpi.OverrideCode, mpi.ProductLineName, state, mpi.ExpiryDate, mpi.linkBusCare, mpi.linkChat, mpi.linkInvoice);
                // The product's state, links, expiry and notification dates go back into the
                // overrides; StoreMe below then writes the set once for all products.
                overrides.UpdateProductOverride(mpi.ProductId, state, mpi.linkBusCare, mpi.ExpiryDate, mpi.linkChat, mpi.linkInvoice, mpi.LastNotifyInvoiceDate, mpi.LastNotifyUpdateAvailDate);
            }
            // A false result is only logged, and the refresh goes on.
            if (!overrides.ProductOverrideCodesOK()) logger.Warn("ForceRefreshInventory: expired override codes were cleared");
            overrides.StoreMe();

            // Notify-only products add nothing to the count. With products of 3 and 2 updates
            // where the second is notify-only, the count is 3; ProductInfo still lists rows for
            // both products.
            availUpdates = plugins.Sum(p => p.Info.IsNotifyOnly ? 0 : p.Updates.Count);
            CountInvoicesAvailable = plugins.Count(p => !string.IsNullOrEmpty(p.Info.linkInvoice));
            dtmLastUpdate = DateTime.Now;
            // The duration is in whole seconds, truncated, measured from before the unload until
            // now.
            tsUpdateDuration = (int)(dtmLastUpdate - start).TotalSeconds;
            loaded = true;

            // Products are matched by id, ignoring case. A product that is gone raises
            // ProductRemoved with its old info, and one whose VersionId changed raises
            // ProductUpdated with its new info; a newly found product raises nothing. Handlers run
            // after the counters and the loaded flag are set.
            foreach (var old in previous)
            {
                var now = plugins.FirstOrDefault(p => SameProduct(p.Info.ProductId, old.ProductId));
                if (now == null) Raise(ProductRemoved, old);
                else if (now.Info.VersionId != old.VersionId) Raise(ProductUpdated, now.Info);
            }
            RefreshInventoryComplete?.Invoke(this, EventArgs.Empty);
            MyOutput.LogEnd(ReflectionUtil.get_current_method_name(), string.Format("{0} product(s), {1} update(s)", plugins.Count, availUpdates));
            return true;
        }

        /// <summary>fills the list with one row per update of each product; returns the number of rows</summary>
        public int ProductInfo(ref BindingList<BindingProduct> list, bool refresh)
        {
            // A true refresh still goes through RefreshInventory, so it reloads only when nothing
            // is loaded or the last refresh was before today.
            if (refresh || !loaded) RefreshInventory();
            if (list == null) list = new BindingList<BindingProduct>();
            list.Clear();
            // A product with no updates gives no rows.
            foreach (var p in plugins)
                foreach (var su in p.Updates)
                    list.Add(new BindingProduct(p.Info, su, SAU_Download.dnActions.Default, string.Empty));
            return list.Count;
        }

        /// <returns>true when the plug-in reports a failure (or there is no such product); msg tells why</returns>
        public bool CloseProduct(string productId, out string msg)
        {
            return Call(productId, w => w.CloseProduct(), out msg);
        }

        public bool PreInstallActions(string productId, out string msg)
        {
            return Call(productId, w => w.PreInstallActions(), out msg);
        }

        public bool PostInstallActions(string productId, out string msg)
        {
            return Call(productId, w => w.PostInstallActions(), out msg);
        }

        public void Dispose()
        {
            UnloadPlugins();
        }

        /// <summary>
        /// Returns true for failure: when no loaded plug-in has the id, when the action throws (msg
        /// is then the exception message), or when the plug-in returns a non-empty text. An empty
        /// or null reply means success.
        /// </summary>
        private bool Call(string productId, Func<Wrapper, string> action, out string msg)
        {
            var plugin = plugins.FirstOrDefault(p => SameProduct(p.Info.ProductId, productId));
            if (plugin == null)
            {
                msg = string.Format("No plug-in is loaded for {0}", productId);
                return true;
            }
            try
            {
                msg = action(plugin.Wrapper);
            }
            catch (Exception ex)
            {
                msg = ex.Message;
            }
            return !string.IsNullOrEmpty(msg);
        }

        private List<Plugin> LoadPlugins()
        {
            var result = new List<Plugin>();
            if (!Directory.Exists(pluginfolder))
            {
                logger.Warn("LoadPlugins: plug-in folder {0} not found", pluginfolder);
                return result;
            }
            var utilfile = typeof(Wrapper).Assembly.Location;
            foreach (var file in Directory.GetFiles(pluginfolder, "*.dll"))
            {
                // Each DLL gets its own domain whose base is the folder of this assembly, so
                // Wrapper can be created there from that file; Wrapper then loads the plug-in by
                // its full path.
                var domain = AppDomain.CreateDomain("Plugin " + Path.GetFileNameWithoutExtension(file), null,
                    new AppDomainSetup { ApplicationBase = Path.GetDirectoryName(utilfile) });
                try
                {
                    var wrapper = (Wrapper)domain.CreateInstanceFromAndUnwrap(utilfile, typeof(Wrapper).FullName);
                    string description;
                    var loadresult = wrapper.LoadPlugin(Path.GetFullPath(file), out description);
                    logger.Info("LoadPlugins: {0} {1}", loadresult, description);
                    // Only a successful load keeps its domain, because continue skips the unload
                    // below; a failed result or an exception falls through to it.
                    if (loadresult == Wrapper.LoadPluginResult.Success)
                    {
                        result.Add(new Plugin { Domain = domain, Wrapper = wrapper, Info = wrapper.ProductInfo });
                        continue;
                    }
                }
                catch (Exception ex)
                {
                    MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), file);
                }
                AppDomain.Unload(domain);
            }
            return result;
        }

        private void UnloadPlugins()
        {
            foreach (var p in plugins)
            {
                // A failed unload is logged, and the loop goes on with the rest.
                try { AppDomain.Unload(p.Domain); }
                catch (Exception ex) { MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), ""); }
            }
            // loaded turns false, so the next RefreshInventory reloads even on the same day.
            plugins = new List<Plugin>();
            loaded = false;
        }

        private void Raise(EventHandler<ManagedProductInfoEventArgs> handler, ManagedProductInfo mpi)
        {
            handler?.Invoke(this, new ManagedProductInfoEventArgs { ManagedProductInfo = mpi });
        }

        private static bool SameProduct(string a, string b)
        {
            // Also true when both ids are null.
            return string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
        }
    }
}
