/*
 * Loads a signed plugin assembly, finds a public class implementing one of the IManagedProduct
 * interfaces by name, creates an instance and wraps it in ManagedProduct, which reads the plugin's
 * properties once by reflection and forwards method calls the same way. Wrapper derives from
 * MarshalByRefObject so a caller in another application domain can drive it through a proxy.
 * LoadPlugin must succeed before ProductInfo returns data or the four action methods reach the
 * plugin; until then ProductInfo is null and each action returns a fixed not-loaded message.
 * Failures come back as LoadPluginResult values and description or returned strings.
 */
using System;
using System.Linq;
using System.Reflection;

namespace Sage.NA.AT_AU.Util
{
    // ReSharper disable once UnusedMember.Global
    // ReSharper disable once ClassNeverInstantiated.Global
    // This class allows the plugin to be invoked from the calling exe
    public class Wrapper : MarshalByRefObject
    {
        private static readonly NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Unknown is only the starting value; LoadPlugin replaces it with one of the other four
        /// before returning on every path.
        /// </summary>
        public enum LoadPluginResult { Unknown, FailedAuthentication, NotAPlugin, FailedActivation, Success };
        private Assembly assembly;
        /// <summary>
        /// plugin and product are set only when a type is activated, and both hold the same
        /// ManagedProduct; a later failed load leaves the earlier ones in place.
        /// </summary>
        private IManagedProduct3 plugin;
        private ManagedProduct product;

        /// <summary>
        /// Checks the file's signature before loading anything; only an authenticated file is
        /// loaded with Assembly.LoadFrom and searched, and the return value tells the caller which
        /// stage failed.
        /// </summary>
        public LoadPluginResult LoadPlugin(string file, out string description)
        {
            MyOutput.LogBegin(ReflectionUtil.get_current_method_name(), "");
            logger.Debug("LoadPlugin: File: {0}", file);
            var result = LoadPluginResult.Unknown;

            if (AuthenticationHelper.AuthenticateSignedAssembly(file))
            {
                try
                {
                    // Interfaces are matched by their full name string, so the class does not have
                    // to be castable to this assembly's interface types; ManagedProduct likewise
                    // reaches its members by name through reflection.
                    assembly = Assembly.LoadFrom(file);

                    // Pull out types that implement one of the IManagedProduct interfaces.
                    var types =
                        from type in assembly.GetTypes()
                        where type.IsClass && type.IsPublic
                        && (type.GetInterface("Sage.NA.AT_AU.Util.IManagedProduct") != null || type.GetInterface("Sage.NA.AT_AU.Util.IManagedProduct2") != null || type.GetInterface("Sage.NA.AT_AU.Util.IManagedProduct3") != null)
                        select type;

                    // Only the first matching type in GetTypes order is activated, so an assembly
                    // with several plugin classes loads just one. Activator.CreateInstance needs a
                    // public parameterless constructor, and an exception from it or from the
                    // ManagedProduct property reads falls to the general catch as
                    // FailedActivation.
                    foreach (var type in types)
                    {
                        // Activate the plugin in the current application domain.
                        var instance = Activator.CreateInstance(type);
                        product = new ManagedProduct(instance, type);
                        plugin = product;
                        result = LoadPluginResult.Success;
                        break;
                    }

                    if (result == LoadPluginResult.Success)
                    {
                        description = file + " loaded successfully as a plugin.";
                        logger.Debug("LoadPlugin: File loaded successfully as a plugin.");
                    }
                    else
                    {
                        result = LoadPluginResult.NotAPlugin;
                        description = file + " is not a plugin.";
                        logger.Debug("LoadPlugin: File is not a plugin.");
                    }
                }
                catch (ReflectionTypeLoadException ex)
                {
                    // GetTypes throws ReflectionTypeLoadException when some of the assembly's
                    // types cannot be loaded; each loader exception message is logged with its
                    // index before FailedActivation is returned.
                    logger.Error("LoadPlugin: File failed to load as a plugin, missing dependency.");
                    MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
                    if (ex.LoaderExceptions != null)
                    {
                        for (var i = 0; i < ex.LoaderExceptions.Count(); i++)
                        {
                            logger.Warn("Exceptions:{0}:{1}",i, ex.LoaderExceptions[i].Message);
                        }
                    }
                    result = LoadPluginResult.FailedActivation;
                    description = string.Format("File failed to load as a plugin, missing dependency");
                }
                catch (Exception ex)
                {
                    result = LoadPluginResult.FailedActivation;
                    description = string.Format("{0} contained the correct type but could not be activated.", file);
                    logger.Error("LoadPlugin: File contained the correct type but could not be activated.");
                    MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), "");
                }
            }
            else
            {
                // A file that fails authentication is never loaded into the domain.
                result = LoadPluginResult.FailedAuthentication;
                description = file + " file is not signed correctly";
                logger.Error("LoadPlugin: \"{0}\" is not signed correctly", file);
            }
            MyOutput.LogEnd(ReflectionUtil.get_current_method_name(), "");
            return result;
        }

        /// <summary>
        /// Returns ProductInfo about the plugin
        /// </summary>
        public ManagedProductInfo ProductInfo
        {
            get
            {
                // Builds a fresh snapshot on each read from the values ManagedProduct captured at
                // load time, so changes inside the plugin after loading are not reflected;
                // ExpiryGap is not among the copied values. Null when no plugin has been loaded.
                ManagedProductInfo mpi = null;
                // Get the info and assign it to the ManagedProductInfo class 
                if (plugin != null)
                {
                    mpi = new ManagedProductInfo(plugin)
                    {
                         ProductId = plugin.ProductId,
                         ProductLineName = plugin.ProductLineName,
                         VersionId = plugin.VersionId,
                         SerialNumber = plugin.SerialNumber,
                         ClientId = plugin.ClientId,
                         Locale = plugin.Locale,
                         DisplayName = plugin.DisplayName,
                         IsNotifyOnly = plugin.IsNotifyOnly,
                         IsInstalled = plugin.IsInstalled,
                         IsSubscription = plugin.IsSubscription,
                         InvoiceSearchParms = plugin.InvoiceSearchParms,
                         CurrentSubscriptionExpriy = plugin.CurrentSubscriptionExpriy,
                         Executables = plugin.Executables,
                         Attributes = plugin.Attributes
                    };
                }
                return mpi;
            }
        }

        /// <summary>
        /// Close the product before trying to install it
        /// </summary>
        public string CloseProduct()
        {
            // Each action method returns this fixed message when LoadPlugin has not succeeded, and
            // otherwise the plugin's returned string or an error string built by ManagedProduct.
            return plugin == null ?
                "A plugin has not been loaded" :
                plugin.CloseProduct();
        }

        /// <summary>
        /// perform any pre-installation operations
        /// </summary>
        public string PreInstallActions()
        {
            return plugin == null ?
                "A plugin has not been loaded" :
                plugin.PreInstallActions();
        }

        /// <summary>
        /// perform any post-installation operations
        /// </summary>
        public string PostInstallActions()
        {
            return plugin == null ?
                "A plugin has not been loaded" :
                plugin.PostInstallActions();
        }

        /// <summary>
        /// Trigger the subscription processing
        /// </summary>
        public string ProcessSubscription(DateTime expriydate)
        {
            // The expiry date is handed to the plugin unchanged as the single argument of its
            // ProcessSubscription method.
            return plugin == null ?
                "A plugin has not been loaded" :
                plugin.ProcessSubscription(expriydate);
        }
    }

    /// <summary>
    /// Adapts an arbitrary plugin object to IManagedProduct3 without casting it, reading properties
    /// through their get_ accessor methods and invoking action methods by name.
    /// </summary>
    internal class ManagedProduct : IManagedProduct3
    {
        private readonly object instance;
        private readonly Type type;

        /// <summary>
        /// Reads every property once, at construction; the plugin is not asked again later. A
        /// missing required getter makes GetMethod return null and Invoke throw, and a getter
        /// returning another type makes the cast throw, e.g. ExpiryGap must be exactly a long,
        /// because unboxing an int as long fails.
        /// </summary>
        public ManagedProduct(object instance, Type type)
        {
            this.instance = instance;
            this.type = type;
            ProductId = (string)type.GetMethod("get_ProductId").Invoke(instance, null);
            ProductLineName = (string)type.GetMethod("get_ProductLineName").Invoke(instance, null);
            VersionId = (string)type.GetMethod("get_VersionId").Invoke(instance, null);
            SerialNumber = (string)type.GetMethod("get_SerialNumber").Invoke(instance, null);
            ClientId = (string)type.GetMethod("get_ClientId").Invoke(instance, null);
            Locale = (string)type.GetMethod("get_Locale").Invoke(instance, null);
            DisplayName = (string)type.GetMethod("get_DisplayName").Invoke(instance, null);
            ExpiryGap = (long)type.GetMethod("get_ExpiryGap").Invoke(instance, null);
            IsNotifyOnly = (bool)type.GetMethod("get_IsNotifyOnly").Invoke(instance, null);
            IsInstalled = (bool)type.GetMethod("get_IsInstalled").Invoke(instance, null);
            Executables = (string[])type.GetMethod("get_Executables").Invoke(instance, null);
            // Attributes is optional: when the plugin has no such getter the property stays null.
            var attr = type.GetMethod("get_Attributes");
            if (attr != null)
            {
                Attributes = (Attribute[])attr.Invoke(instance, null);
            }
            // The IsSubscription getter decides the whole subscription group: if present,
            // InvoiceSearchParms and CurrentSubscriptionExpriy become required too; without it the
            // three keep false, null and DateTime's default value.
            var getissubscription = type.GetMethod("get_IsSubscription");
            if (getissubscription != null)
            {
                IsSubscription = (bool)getissubscription.Invoke(instance, null);
                InvoiceSearchParms = (string)type.GetMethod("get_InvoiceSearchParms").Invoke(instance, null);
                CurrentSubscriptionExpriy = (DateTime)type.GetMethod("get_CurrentSubscriptionExpriy").Invoke(instance, null);
            }
        }

        public string ProductId { get; set; }
        public string ProductLineName { get; set; }
        public string VersionId { get; set; }
        public string SerialNumber { get; set; }
        public string ClientId { get; set; }
        public string Locale { get; set; }
        public string DisplayName { get; set; }
        public long ExpiryGap { get; set; }
        public bool IsNotifyOnly { get; set; }
        public bool IsInstalled { get; set; }
        public bool IsSubscription { get; set; }
        public string InvoiceSearchParms { get; set; }
        public DateTime CurrentSubscriptionExpriy { get; set; }
        public string[] Executables { get; set; }
        public Attribute[] Attributes { get; set; }

        /// <summary>
        /// Any exception is turned into a returned string of "Error" followed directly by the
        /// message, so callers must inspect the text rather than catch. For an exception thrown
        /// inside the plugin the message is that of the TargetInvocationException wrapper, not the
        /// plugin's own.
        /// </summary>
        public string CloseProduct()
        {
            try
            {
                return (string)type.GetMethod("CloseProduct").Invoke(instance, null);
            }
            catch (Exception ex)
            {
                return "Error" + ex.Message;
            }
        }

        /// <summary>
        /// Same pattern as CloseProduct; GetMethod by name also throws if the plugin has several
        /// overloads of this name, which likewise ends up in the returned error string.
        /// </summary>
        public string PreInstallActions()
        {
            try
            {
                return (string)type.GetMethod("PreInstallActions").Invoke(instance, null);
            }
            catch (Exception ex)
            {
                return "Error" + ex.Message;
            }
        }

        public string PostInstallActions()
        {
            try
            {
                return (string)type.GetMethod("PostInstallActions").Invoke(instance, null);
            }
            catch (Exception ex)
            {
                return "Error" + ex.Message;
            }
        }

        /// <summary>
        /// The date is boxed into a one-element argument array, so the plugin's method must take
        /// exactly one DateTime parameter for Invoke to succeed.
        /// </summary>
        public string ProcessSubscription(DateTime expirydate)
        {
            try
            {
                return (string)type.GetMethod("ProcessSubscription").Invoke(instance, new object[] { expirydate });
            }
            catch (Exception ex)
            {
                return "Error" + ex.Message;
            }
        }
    }
}
