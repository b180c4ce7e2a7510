/*
 * Drives the update cycle for installed products against an update service: it checks for updates
 * and maintenance status, downloads the matching packages and runs their installers.
 * RefreshEnvironment builds or rereads a shared static environment and update client, and the
 * constructor calls it, so every instance uses the same settings and service connection.
 * CheckForUpdates queries the service and reads feed values into the product record. It may then
 * consult an invoice endpoint and query again with an override code. DownloadUpdate fetches a
 * matching package into a dictionary keyed by job id, which InstallUpdates then works through.
 * UpdateSelf chains all three for the updater's own product.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization.Json;
using System.Linq;
using System.Net;
using System.Text;
using Sage.NA.AT_AU.Util;
using NLog;
using Sage.NA.AT_AU.Util.Resources;
using System.IO;
using System.Security.Principal;
using System.ServiceProcess;
using sauutil = Sage.NA.AT_AU.Util;
using System.Diagnostics;
using System.Reflection;
using System.Web.Script.Serialization;
using Sage.Ssdp.Security.Client;


namespace Sage.NA.AT_AU.Util
{
    public class ClientManager
    {
        /// <summary>
        /// Created on first use by CleanUpRunningProcesses, PreInstallProcessing or
        /// PostInstallProcessing, with its inventory force-refreshed once at creation; later calls
        /// reuse the same instance without refreshing its inventory again.
        /// </summary>
        public PluginManager Pluginmanager;
        /// <summary>
        /// Static, so all instances and the static helpers share one service client; DownloadUpdate
        /// overwrites its DownloadDir for each product it downloads.
        /// </summary>
        private static AutoUpdateClient ssdpAutoUpdateClient;
        /// <summary>
        /// Shared settings object: created on the first RefreshEnvironment call and reread on later
        /// ones; ExtractFeeds can also change and persist its enablefeature value.
        /// </summary>
        private static SAU_Environment sauenvironment;
        /// <summary>
        /// Created lazily the first time any notification mail is about to be sent, then reused for
        /// later mails from this instance.
        /// </summary>
        private MailManager mailmanager;
        /// <summary>
        /// Produces the encoded SID that is appended to the invoice link and to the invoice API
        /// request.
        /// </summary>
        private readonly Encryptor encrypt = new Encryptor();

        private static readonly Logger logger = LogManager.GetCurrentClassLogger();

        public ClientManager()
        {
            RefreshEnvironment();
        }

        public static AutoUpdateClient SSDPAutoUpdateClient
        {
            get { return ssdpAutoUpdateClient; }
        }

        public static SAU_Environment SAUEnvironment
        {
            get { return sauenvironment; }
        }

        /// <summary>
        /// Kills every running process with the systray name outright, waiting for each to exit; an
        /// exception ends the loop and is only logged, so any processes after the one that threw
        /// are left running.
        /// </summary>
        public static void ShutDownSysTray()
        {
            try
            {
                Process[] procs = Process.GetProcessesByName("Sage.NA.AT_AU.SysTray");
                foreach (Process proc in procs)
                {
                    Process proc2 = Process.GetProcessById(proc.Id);
                    proc2.Kill();
                    proc2.WaitForExit();
                }
            }
            catch (Exception e)
            {
                MyOutput.LogException(e, ReflectionUtil.get_current_method_name(), "");
            }
        }

        /// <summary>
        /// Asks each console process to close its main window and gives it 30 seconds to exit; if
        /// it has no window to close or doesn't exit in time, it is killed. The current process is
        /// skipped so a console calling this doesn't end itself.
        /// </summary>
        public static void ShutDownConsole()
        {
            try
            {
                Process[] procs = Process.GetProcessesByName("Sage.NA.AT_AU.Console");
                foreach (Process proc in procs)
                {
                    if (proc.Id == Process.GetCurrentProcess().Id) continue;
                    Process proc2 = Process.GetProcessById(proc.Id);
                    if (!proc2.CloseMainWindow() || !proc2.WaitForExit(30000))
                        proc2.Kill();
                    proc2.WaitForExit();
                }
            }
            catch (Exception e)
            {
                MyOutput.LogException(e, ReflectionUtil.get_current_method_name(), "");
            }
        }

        /// <summary>
        /// Returns the updates to show for one product, or a single notify-only entry when
        /// maintenance has expired, or null if anything throws. The product record is updated in
        /// place with links, expiry, override state and notification dates, so callers must keep
        /// the changed record.
        /// </summary>
        public List<SoftwareUpdate> CheckForUpdates(ref ManagedProductInfo productinfo)
        {
            try
            {
                logger.Debug("CheckForUpdates Started for {0}", productinfo.ProductId);
                var isMSExpired = false;
                // CheckUpdates runs ExtractFeeds, which fills the links and expiry on productinfo
                // and may set isMSExpired before the invoice check below looks at them.
                ICheckForUpdateResponse updateResponse = CheckUpdates(ref productinfo,ref isMSExpired);

                //check for invoice/paid status if an invoice was available
                if (!string.IsNullOrEmpty(productinfo.linkInvoice))
                {
                    // linkInvoice survives ExtractFeeds only when the feature value matches and
                    // both invoice links came back, so reaching this call implies the invoice API
                    // link is also set.
                    var invstatus = GetInvoiceStatus(productinfo.SID, productinfo.encodedSID, productinfo.linkInvAPI);
                    if (invstatus != null)
                    {
                        //if Mn&S is not applicable from the above check, then check invoice   
                        if (!productinfo.IsMnSApplicable)
                        {
                            // Convert.ToDateTime on a null string gives DateTime.MinValue, which
                            // the next line then counts as expired.
                            productinfo.ExpiryDate = Convert.ToDateTime(invstatus.ExpiryDate);
                            productinfo.IsMnSApplicable = true;
                            isMSExpired = (productinfo.ExpiryDate - DateTime.Now).TotalDays <= 0;
                        }

                        // With no pending invoices the invoice link is cleared; with pending
                        // invoices it is kept, and that kept link is what triggers the invoice
                        // mail further down.
                        if (!invstatus.PendingInvoices)
                        {
                            if (invstatus.HasPaid)
                            {
                                // Paid but expired with an override key: the key becomes
                                // OverrideCode, GetAppInstall sends it as the Ms.Override
                                // attribute, and the second query's ExtractFeeds decides again
                                // whether maintenance is expired, overwriting isMSExpired and the
                                // response used below.
                                if (isMSExpired && !string.IsNullOrEmpty(invstatus.OverrideKey))
                                {
                                    productinfo.OverrideCode = invstatus.OverrideKey;
                                    updateResponse = CheckUpdates(ref productinfo, ref isMSExpired);
                                }
                            }
                            productinfo.linkInvoice = string.Empty;
                        }
                    }
                    else
                    {
                        // A null status means there was no API link or the request failed;
                        // clearing the link suppresses the invoice mail.
                        productinfo.linkInvoice = string.Empty;
                    }
                }
                logger.Debug(productinfo.ToString());


                // Element count from the array bounds; an empty array has upper bound -1 and lower
                // bound 0, giving 0.
                int cnt = (updateResponse.Updates.GetUpperBound(0) - updateResponse.Updates.GetLowerBound(0)) + 1;
                logger.Debug("CheckForUpdates: Update(s) found {0}", cnt);


                var listUpdates = new List<SoftwareUpdate>();
                
                // Expired maintenance replaces all real updates with one localized placeholder
                // entry and marks the product notify-only; no update or invoice mails are sent on
                // this path.
                if ((productinfo.IsMnSApplicable) && (isMSExpired != false))
                {
                    productinfo.IsNotifyOnly = true;
                    listUpdates.Add(
                        new SoftwareUpdate
                                        {
                                            FriendlyName = productinfo.DisplayName,
                                            UpdateTypeId = Localization.GetString("ExpiredUpdateType"),
                                            Description = Localization.GetString("ExpiredUpdateDescription")
                                        });
                }
                else
                {
                    // Append the updates to the list of updates
                    for (int l = 0; l < cnt; l++)
                    {
                        SoftwareUpdate theUpdate = new SoftwareUpdate(updateResponse.Updates[l]);
                        listUpdates.Add(theUpdate);
                        // Mail is gated per product by SendEmail, the environment switch and a
                        // frequency in days. Example: with a frequency of 7 and a last notice 5
                        // days ago, 5 < 7 and no mail goes out. After a send the date becomes
                        // today, so later updates in this same loop see 0 days and get no mail
                        // unless the frequency is 0 or less.
                        if (productinfo.SendEmail && sauenvironment.emailnotification.IsAvailableNotify())
                        {
                            if ((DateTime.Today - productinfo.LastNotifyUpdateAvailDate.Date).Days >= sauenvironment.emailnotification.freqUpdateAvailNotify)
                            {
                                if (mailmanager == null)
                                {
                                    mailmanager = new MailManager();
                                }
                                logger.Debug("CheckForUpdates: Sending Mail Update Available");
                                // A failed send is swallowed and leaves the notice date unchanged,
                                // so the mail is tried again on the next check.
                                try
                                {
                                    mailmanager.sendNotificationsAvailable(productinfo, theUpdate);
                                    productinfo.LastNotifyUpdateAvailDate = DateTime.Today;
                                }
                                catch { }
                            }
                        }
                    }

                    // now send the invoice available notifications if necessary
                    if (sauenvironment.emailnotification.IsInvoiceAvailable() && !string.IsNullOrEmpty(productinfo.linkInvoice) )
                    {
                        // Same day-count rule as the update mail, using the invoice frequency;
                        // linkInvoice is non-empty here only when the invoice API reported pending
                        // invoices.
                        if ((DateTime.Today - productinfo.LastNotifyInvoiceDate.Date).Days >= sauenvironment.emailnotification.freqInvoiceAvailNotify)
                        {
                            if (mailmanager == null)
                            {
                                mailmanager = new MailManager();
                            }
                            logger.Debug("CheckForUpdates: Sending Mail Invoice Available");
                            try
                            {
                                mailmanager.sendInvoicesAvailable(productinfo);
                                productinfo.LastNotifyInvoiceDate = DateTime.Today;
                            }
                            catch { }
                        }
                    }

                }

                foreach(var u in listUpdates)
                {
                    logger.Debug(u.ToString());
                }
                sauutil.MyOutput.LogEnd(sauutil.ReflectionUtil.get_current_method_name(), productinfo.ProductId);
                               
                return listUpdates;
            }
            catch (Exception e)
            {
                // On any exception the method logs and returns null instead of a list, so callers
                // that enumerate the result must handle null.
                sauutil.MyOutput.LogException(e, sauutil.ReflectionUtil.get_current_method_name(), "");
                sauutil.MyOutput.LogEnd(sauutil.ReflectionUtil.get_current_method_name(), productinfo.ProductId);                
                return null;
            }
        }

        /// <summary>
        /// Queries the service again for the product and downloads the update whose product, future
        /// version and update id all match the record. Each started download is added to
        /// downloadProgress, keyed by its job id, together with a LogInfo that InstallUpdates later
        /// reads. Service calls download synchronously and may send a mail; other callers start an
        /// async job.
        /// </summary>
        public void DownloadUpdate(BindingProduct productinfo,
                                    ref Dictionary<int, LogInfo> downloadProgress,
                                    bool isCalledFromService = false, 
                                    int source = 1)
        {
            sauutil.MyOutput.LogBegin(sauutil.ReflectionUtil.get_current_method_name(), productinfo.ProductId);
            try
            {
                SAU_Download.dnActions action;
                // Default on the product defers to the environment's action. Example: product
                // Default and environment DownloadInstall gives DownloadInstall; a product set to
                // DownloadOnly keeps DownloadOnly whatever the environment says.
                if (productinfo.DownloadAction == SAU_Download.dnActions.Default)
                {
                    action = sauenvironment.download.actions;
                }
                else
                {
                    action = productinfo.DownloadAction;
                }

                // if the download action is coming from the service and the
                // productinfo.DownloadAction_Override is not "Use Default"
                // then set the action to the override
                if (isCalledFromService && (productinfo.DownloadAction_Override > SAU_Download.dnActions.Default))
                {
                    // The override only replaces a download action, so a product whose resolved
                    // action does not download is not turned into a download by the service.
                    if(action == SAU_Download.dnActions.DownloadOnly || action == SAU_Download.dnActions.DownloadInstall)
                        action = productinfo.DownloadAction_Override;
                }

                var msgline1 = new StringBuilder();
                msgline1.AppendLine(Environment.NewLine + Environment.NewLine + "Function: ClientManager.DownloadUpdate");
                msgline1.AppendLine("Function called from:    " + ActionSource(source));
                msgline1.AppendLine("Called From Service:     " + isCalledFromService);
                msgline1.AppendLine(productinfo.ToString());
                msgline1.AppendLine("Selected for Processing: " + productinfo.SelectedForProcessing);
                msgline1.AppendLine("Download Action:         " + SAU_Download.DownloadAction(sauenvironment.download.actions));
                msgline1.AppendLine("Action To Take:          " + SAU_Download.DownloadAction(action));
                logger.Debug(msgline1.ToString());

                // Interactive callers go ahead only for products the user selected; the service
                // also goes ahead for any product whose resolved action downloads.
                if (productinfo.SelectedForProcessing || (isCalledFromService && (action == SAU_Download.dnActions.DownloadOnly || action == SAU_Download.dnActions.DownloadInstall)))
                {
                    AppInstall apps = GetAppInstall(productinfo);
                    // Uses the BindingProduct overload of GetAppInstall, which adds the override
                    // attribute but does not touch IsOverride.
                    ISoftwareUpdate[] sus = ssdpAutoUpdateClient.CheckForUpdatesEx(apps);
                    int cnt = (sus.GetUpperBound(0) - sus.GetLowerBound(0)) + 1;
                    for (int l = 0; l < cnt; l++)
                    {
                        // All three ids must match, ignoring case; a response with no match
                        // downloads nothing and adds nothing to downloadProgress.
                        if (String.Equals(sus[l].ProductId, productinfo.ProductId, StringComparison.CurrentCultureIgnoreCase) &&
                            String.Equals(sus[l].VersionId, productinfo.FutureVersionId, StringComparison.CurrentCultureIgnoreCase) &&
                            String.Equals(sus[l].UpdateId, productinfo.UpdateId, StringComparison.CurrentCultureIgnoreCase))
                        {
                            // The update's description carries the launch parameters and the pre-
                            // and post-install flags; only a flag value of 1 counts as true.
                            StagingDescription stgdesc = new StagingDescription(sus[l].Description);

                            productinfo.LaunchParms = stgdesc.launchparms;
                            productinfo.Postinstallaction = stgdesc.postinstallaction == 1;
                            productinfo.Preinstallaction = stgdesc.preinstallaction == 1;

                            // Each product downloads into its own subfolder of the configured
                            // download directory; the value is set on the shared client, so it
                            // holds until the next download changes it.
                            ssdpAutoUpdateClient.DownloadDir = Path.Combine(sauenvironment.download.directory, productinfo.ProductId);
                            LogInfo log = new LogInfo(productinfo, true)
                            {
                                DownloadFile = sus[l].FileName,
                                DownloadPath = ssdpAutoUpdateClient.DownloadDir,
                                DownloadAction = action,
                                Source = ActionSource(source)
                            };

                            // Interactive callers get a job id from an async download and pump UI
                            // events; the service blocks until the download returns. In both
                            // branches a job id already in the dictionary makes Add throw, and the
                            // outer catch ends processing of any further matches.
                            if (!isCalledFromService)
                            {
                                logger.Debug("DownloadUpdate: DownloadUpdateAsync");
                                var asyncjobid = ssdpAutoUpdateClient.DownloadUpdateAsync(sus[l]);
                                if (downloadProgress != null) downloadProgress.Add(asyncjobid, log);
                                DispatcherHelper.DoEvents();
                            }
                            else
                            {
                                logger.Debug("DownloadUpdate: DownloadUpdate");
                                var syncjobid = ssdpAutoUpdateClient.DownloadUpdate(sus[l]);
                                // DownloadComplete is true only if the expected file exists once
                                // the synchronous download returns; UpdateSelf uses this flag to
                                // report success.
                                log.DownloadComplete = File.Exists(Path.Combine(log.DownloadPath, log.DownloadFile));
                                if (downloadProgress != null) downloadProgress.Add(syncjobid, log);
                                if (sauenvironment.emailnotification.IsDownloadNotify())
                                {
                                    if (mailmanager == null)
                                    {
                                        mailmanager = new MailManager();
                                    }
                                    logger.Debug("DownloadUpdate: Sending Mail");
                                    mailmanager.sendNotificationsDownloaded(productinfo, log.DownloadPath);
                                }
                            }                           
                        }
                    }
                }
            }
            catch (Exception e)
            {
                sauutil.MyOutput.LogException(e, sauutil.ReflectionUtil.get_current_method_name(), "");
            }
            sauutil.MyOutput.LogEnd(sauutil.ReflectionUtil.get_current_method_name(), productinfo.ProductId);
        }

        /// <summary>
        /// Installs each downloaded entry whose action is DownloadInstall and leaves DownloadOnly
        /// entries untouched. For each entry it closes running product processes, runs the optional
        /// pre-install step, finds the MSI or EXE and launches it through ProcessInstallCommand,
        /// then runs the optional post-install step and sends the install mail. A failure on one
        /// entry is logged and the loop moves on to the next.
        /// </summary>
        public void InstallUpdates(ref Dictionary<int, LogInfo> downloadprogress,
                                    bool isCalledFromService = false,
                                    bool isSelfUpdate = false)
        {
            sauutil.MyOutput.LogBegin(sauutil.ReflectionUtil.get_current_method_name(), "");

            try
            {
                var ret = true;

                foreach (int key in downloadprogress.Keys)
                {
                    LogInfo result = downloadprogress[key];
                    logger.Debug("Installing {0}, Download Action:{1}", result.ProductId, result.DownloadAction.ToString());

                    if (result.DownloadAction == SAU_Download.dnActions.DownloadInstall)
                    {
                        logger.Debug("CleanUpRunningProcesses - {0}; {1}", result.ProductId, result.Executables.ToString());
                        // If any listed executable is running, the product is asked to close
                        // through the plugin manager; a false result skips this entry.
                        ret = CleanUpRunningProcesses(result.ProductId, result.Executables);
                        logger.Debug("CleanUpRunningProcesses - Results {0}", ret.ToString());

                        if (ret)
                        {
                            if (result.Preinstallaction)
                            {
                                logger.Debug("PreInstallProcessing - {0}", result.ProductId);
                                ret = PreInstallProcessing(result.ProductId);
                            }

                            if (ret)
                            {
                                var filename = Path.Combine(result.DownloadPath, result.DownloadFile);
                                var filename_m = Path.ChangeExtension(filename, "msi");
                                var filename_x = Path.ChangeExtension(filename, "exe");
                                var parms = string.Empty;
                                try
                                {
                                    // An async download may not have finished yet, so this polls
                                    // for the installer: at most 10001 checks, each miss sleeping
                                    // 1 ms. The MSI is preferred when both an .msi and an .exe
                                    // share the downloaded file's base name.
                                    var loops = true;
                                    int loopcontrl = 0;

                                    while (loops)
                                    {
                                        loops = (loopcontrl++ != 10000) ? loops : false;

                                        if (File.Exists(filename_m))
                                        {
                                            // The literal placeholder "launchparms" counts as no
                                            // parameters: this MSI branch matches it exactly,
                                            // while the EXE branch ignores case. Without
                                            // parameters, entries that can run in the service get
                                            // "/qn" for a silent msiexec install.
                                            if (string.IsNullOrEmpty(result.LaunchParms) || result.LaunchParms == "launchparms")
                                            {
                                                if (result.CanRunInService)
                                                    parms = string.Format("/i \"{0}\" /qn", filename_m);
                                                else
                                                    parms = string.Format("/i \"{0}\"", filename_m);
                                            }
                                            else
                                            {
                                                parms = string.Format("/i \"{0}\" {1}", filename_m, result.LaunchParms);
                                            }
                                            logger.Debug("Updating from MSI: parameters = {0}", parms);
                                            // MSI packages go through msiexec.exe from the system
                                            // folder, with the package passed after /i.
                                            ProcessInstallCommand(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "msiexec.exe"),
                                                                    parms,
                                                                    result.CanRunInService,
                                                                    isSelfUpdate,
                                                                    isCalledFromService);

                                            // DownloadFile is replaced with the installer actually
                                            // run, so the install mail reports the real file.
                                            result.DownloadFile = filename_m;
                                            loops = false;
                                        }
                                        else if (File.Exists(filename_x))
                                        {
                                            parms = (string.IsNullOrEmpty(result.LaunchParms) || string.Compare(result.LaunchParms, "launchparms", true) == 0) ? string.Empty : result.LaunchParms;
                                            logger.Debug("Updating from EXE: parameters = {0} {1}", filename_x, parms);
                                            ProcessInstallCommand(filename_x, parms, result.CanRunInService, isSelfUpdate, isCalledFromService);
                                            result.DownloadFile = filename_x;
                                            loops = false;
                                        }
                                        else System.Threading.Thread.Sleep(1);
                                    }
                                    // When neither file appeared within the polling limit,
                                    // continue skips the post-install step and the install mail
                                    // for this entry.
                                    if (!File.Exists(filename_m) && !File.Exists(filename_x)) { logger.Error("InstallUpdates: no installer found for {0}", filename); continue; }

                                    if (result.Postinstallaction)
                                    {
                                        if (!PostInstallProcessing(result.ProductId))
                                        {
                                            logger.Error("InstallUpdates: PostInstallProcessing failed.");
                                        }
                                    }

                                    // The install mail goes out only for service runs that are not
                                    // self-updates and only when the environment enables it.
                                    if (isCalledFromService && !isSelfUpdate && sauenvironment.emailnotification.IsInstalledNotify())
                                    {
                                        if (mailmanager == null)
                                        {
                                            mailmanager = new MailManager();
                                        }
                                        logger.Debug("InstallUpdates: Sending Mail");
                                        mailmanager.sendNotificationsInstalled(result);
                                    }
                                }
                                catch (Exception e)
                                {
                                    sauutil.MyOutput.LogException(e, sauutil.ReflectionUtil.get_current_method_name(), "");
                                }
                            }
                            else
                            {
                                logger.Error("InstallUpdates Aborted: PreInstallProcessing failed.");
                            }
                        }
                        else
                        {
                            logger.Error("InstallUpdates Aborted: CleanUpRunningProcesses failed.");
                        }
                    }
                }
            }
            catch (Exception e)
            {
                sauutil.MyOutput.LogException(e, sauutil.ReflectionUtil.get_current_method_name(), "");
            }
            sauutil.MyOutput.LogEnd(sauutil.ReflectionUtil.get_current_method_name(), "");
        }       

        /// <summary>
        /// Checks, downloads and installs updates for the updater itself, returning true when at
        /// least one download finished. source selects the caller (1 console, 2 systray, 3
        /// service), which sets the installer's relaunch properties and which other processes are
        /// shut down first. Exceptions are logged and give false unless an earlier download already
        /// succeeded.
        /// </summary>
        public bool UpdateSelf(int source)
        {
            sauutil.MyOutput.LogBegin(sauutil.ReflectionUtil.get_current_method_name(), "");
            var result = false;
            var pi = new ManagedProductInfo();
            pi.ProductId = "Sage.US.SAU";
            pi.ProductLineName = pi.DisplayName = "Sage Advisor Update";
            // The version sent to the service is that of the running assembly, so the check
            // compares against this build.
            pi.VersionId = Assembly.GetExecutingAssembly().GetName().Version.ToString();
            pi.IsInstalled = true;
            // SendEmail false suppresses update-available mails for the updater itself; the
            // invoice mail is gated separately by the environment and the invoice link.
            pi.SendEmail = false;

            try
            {
                List<SoftwareUpdate> su = CheckForUpdates(ref pi);
                foreach (SoftwareUpdate su2 in su)
                {
                    // The product is marked selected and set to DownloadInstall, and
                    // DownloadUpdate is called as if from the service, so the download is
                    // synchronous and DownloadComplete is filled.
                    BindingProduct bpi = new BindingProduct(pi, su2, SAU_Download.dnActions.DownloadInstall, string.Empty);
                    Dictionary<int, LogInfo> updaterslog = new Dictionary<int, LogInfo>();

                    bpi.SelectedForProcessing = true;
                    bpi.DownloadAction = SAU_Download.dnActions.DownloadInstall;
                    DownloadUpdate(bpi, ref updaterslog, true, source);
                    foreach (int key in updaterslog.Keys)
                    {
                        LogInfo updaterlog = updaterslog[key];
                        var msifile = Path.Combine(updaterlog.DownloadPath, updaterlog.DownloadFile);
                        // The .exe check decides whether the MSI properties are passed directly or
                        // wrapped for the EXE installer below.
                        var exefileexists = File.Exists(Path.ChangeExtension(msifile, "exe"));

                        // Each caller closes the other user-interface processes before installing;
                        // a source outside 1 to 3 leaves LaunchParms as DownloadUpdate set it and
                        // closes nothing.
                        switch (source)
                        {
                            case 1: // Console calls UpdateSelf
                                // The chained assignment stores the MSI properties both in
                                // LaunchParms and in a local; for an EXE they are wrapped, e.g.
                                // "LAUNCHSYSTRAY=1 /quiet" becomes /S /v"LAUNCHSYSTRAY=1 /quiet".
                                var conslouputparms = updaterlog.LaunchParms = "LAUNCHCONSOLE=1 LAUNCHSYSTRAY=1 /quiet";
                                if (exefileexists) updaterlog.LaunchParms = string.Format("/S /v\"{0}\"", conslouputparms);
                                ShutDownSysTray();
                                break;
                            case 2: // Systray calls UpdateSelf
                                var systrayoutputparms = updaterlog.LaunchParms = "LAUNCHSYSTRAY=1 /quiet";
                                if (exefileexists) updaterlog.LaunchParms = string.Format("/S /v\"{0}\"", systrayoutputparms);
                                ShutDownConsole();
                                break;
                            case 3: // Service calls UpdateSelf
                                var serviceoutputparms = updaterlog.LaunchParms = "/quiet";
                                if (exefileexists) updaterlog.LaunchParms = string.Format("/S /v\"{0}\"", serviceoutputparms);
                                ShutDownSysTray();
                                ShutDownConsole();
                                break;
                        }
                    }
                    // With isCalledFromService and isSelfUpdate both true, ProcessInstallCommand
                    // stops the service and starts the installer without waiting for it to finish.
                    InstallUpdates(ref updaterslog, true, true);
                    // Success reflects only whether a download completed; whether the installer
                    // then succeeds is not checked.
                    result = result || updaterslog.Values.Any(l => l.DownloadComplete);
                }
            }
            catch (Exception e)
            {
                sauutil.MyOutput.LogException(e, sauutil.ReflectionUtil.get_current_method_name(), "");
            }
            sauutil.MyOutput.LogEnd(sauutil.ReflectionUtil.get_current_method_name(), result.ToString());
            return result;
        }


        /// <summary>
        /// Returns true when none of the named executables is running or the array is empty. At the
        /// first name with running processes, the plugin manager is asked once to close the whole
        /// product and the loop stops there. A true result from CloseProduct is treated as failure
        /// and its message is logged. An exception on one name gives false and the loop goes on to
        /// the next name.
        /// </summary>
        public bool CleanUpRunningProcesses(string productId, string[] executables)
        {
            bool openexe;
            bool ret = true;

            for (int i = 0; i < executables.Length; i++)
            {
                try
                {
                    // Process.GetProcessesByName matches the process name without the .exe
                    // extension.
                    Process[] runningProcesses = Process.GetProcessesByName(executables[i]);
                    openexe = runningProcesses.Length > 0;
                    if (openexe)
                    {
                        if (Pluginmanager == null)
                        {
                            Pluginmanager = new PluginManager("");
                            Pluginmanager.ForceRefreshInventory();
                        }

                        string msg = string.Empty;

                        if (Pluginmanager.CloseProduct(productId, out msg))
                        {
                            logger.Error("CleanUpRunningProcesses: {0}",msg);                            
                            ret = false;
                        }
                        break;
                    }
                }
                catch (Exception e) 
                {
                    sauutil.MyOutput.LogException(e, sauutil.ReflectionUtil.get_current_method_name(), "");
                    ret = false;
                }
            }
            return ret;
        }

        /// <summary>
        /// Static, so every instance shares one environment and one client. The first call creates
        /// both; later calls reread the environment from storage and keep the same client. Each
        /// call copies the timeouts, service address and proxy settings onto the client, so changed
        /// settings take effect on the next service call.
        /// </summary>
        public static void RefreshEnvironment()
        {
            if (sauenvironment == null)
            {
                sauenvironment = new SAU_Environment(true);
            }
            else
            {
                sauenvironment.ReadMe();
            }

            if (ssdpAutoUpdateClient == null)
            {
                ssdpAutoUpdateClient = new AutoUpdateClient();
            }

            // Both the check and the connect timeouts come from the same Check setting.
            ssdpAutoUpdateClient.CheckTimeout = sauenvironment.timeout.Check;
            ssdpAutoUpdateClient.ConnectTimeout = sauenvironment.timeout.Check;
            ssdpAutoUpdateClient.DownloadActivityTimeout = sauenvironment.timeout.Download;
            ssdpAutoUpdateClient.UpdateServiceUri = sauenvironment.updateserviceuri;
            ssdpAutoUpdateClient.UseProxy = sauenvironment.proxy.use;
            ssdpAutoUpdateClient.UseDefaultProxy = sauenvironment.proxy.usedefault;
            ssdpAutoUpdateClient.UseDefaultProxyCredentials = sauenvironment.proxy.usedefaultcredentials;
            ssdpAutoUpdateClient.ProxyAddress = sauenvironment.proxy.address;
            ssdpAutoUpdateClient.ProxyCredentialDomain = sauenvironment.proxy.domain;
            ssdpAutoUpdateClient.ProxyCredentialUsername = sauenvironment.proxy.credentials.User;
            ssdpAutoUpdateClient.ProxyCredentialPassword = sauenvironment.proxy.credentials.Password;

            logger.Debug(sauenvironment.ToString());
        }

        /// <summary>
        /// Builds the service request for a product: ids, OS strings, serial, client, locale and
        /// every product attribute. A non-empty override code is sent trimmed as Ms.Override, and
        /// IsOverride is set so that ExtractFeeds can tell an override was requested.
        /// </summary>
        private static AppInstall GetAppInstall(ManagedProductInfo productinfo)
        {
            var app = new AppInstall
            {
                ProductId = productinfo.ProductId,
                VersionId = productinfo.VersionId,
                OS = GetOS(),
                DetailedOS = GetDetailedOS(),
                SerialNumber = productinfo.SerialNumber,
                ClientId = productinfo.ClientId,
                Locale = productinfo.Locale
            };

            for (int i = 0; i < productinfo.Attributes.Length; i++)
                app.addAttribute(productinfo.Attributes[i].Key, productinfo.Attributes[i].Value);

            if (!string.IsNullOrEmpty(productinfo.OverrideCode))
            {
                app.addAttribute("Ms.Override", productinfo.OverrideCode.Trim());
                productinfo.IsOverride = true;
            }
            
            logger.Debug(LogInfo.LogAppInstall(app));
                        
            return app;
        }

        /// <summary>
        /// Same request as the ManagedProductInfo overload, but IsOverride is not set here, so the
        /// override state that ExtractFeeds relies on is untouched by downloads.
        /// </summary>
        private static AppInstall GetAppInstall(BindingProduct productinfo)
        {
            var app = new AppInstall
            {
                ProductId = productinfo.ProductId,
                VersionId = productinfo.VersionId,
                OS = GetOS(),
                DetailedOS = GetDetailedOS(),
                SerialNumber = productinfo.SerialNumber,
                ClientId = productinfo.ClientId,
                Locale = productinfo.Locale
            };

            for (int i = 0; i < productinfo.Attributes.Length; i++)
                app.addAttribute(productinfo.Attributes[i].Key, productinfo.Attributes[i].Value);

            if (!string.IsNullOrEmpty(productinfo.OverrideCode))
            {
                app.addAttribute("Ms.Override", productinfo.OverrideCode.Trim());                
            }
            
            logger.Debug(LogInfo.LogAppInstall(app));
            
            return app;
        }

        /// <summary>
        /// Major and minor version only, e.g. version 6.1 gives "Windows.6.1".
        /// </summary>
        private static string GetOS()
        {
            return (@"Windows." + Environment.OSVersion.Version.Major + "." + Environment.OSVersion.Version.Minor);
        }

        private static string GetDetailedOS()
        {
            return (Environment.OSVersion.VersionString);
        }

        /// <summary>
        /// Maps the caller codes used by UpdateSelf and DownloadUpdate to names for the log; any
        /// other value gives "Undefined".
        /// </summary>
        private static string ActionSource(int source)
        {
            switch (source)
            {
                case 1:
                    {
                        return "Console";
                    }
                case 2:
                    {
                        return "Systray";
                    }
                case 3:
                    {
                        return "Service";
                    }

                default:
                    return "Undefined";
            }
        }

        /// <summary>
        /// Runs an installer command line by one of four routes. A self-update run as admin or from
        /// the service stops the service and starts the installer without waiting. When the service
        /// is running and the entry can run there, the work is handed to the service. A service run
        /// of such an entry waits for its installer to exit, and every other case launches and
        /// waits as well. Exceptions are logged and not rethrown.
        /// </summary>
        private static void ProcessInstallCommand(string tcmdline, string tgostring, bool runinservcie, bool isSelfUpdate, bool isCalledFromService)
        {
            try
            {
                var role = new WindowsPrincipal(WindowsIdentity.GetCurrent());
                var ownsAdminRole = role.IsInRole(WindowsBuiltInRole.Administrator);
                // The service is stopped before the installer starts because the installer
                // replaces the updater itself; the caller does not wait for it to finish.
                if (isSelfUpdate && (ownsAdminRole || isCalledFromService))
                {
                    if (isSelfUpdate)
                    {
                        ServiceManager.Stop();
                    }
                    Process prc = Process.Start(tcmdline, tgostring);
                    return;
                }

                if (ServiceManager.IsRunning && runinservcie)
                {
                    // The command is written out as a command-file object, and the service is told
                    // to run its Update command and pick it up.
                    var cmdfile = new SAU_InstallParms(tcmdline, tgostring, isSelfUpdate);
                    ServiceManager.ExecuteCommand((int)ServiceCommand.Update);

                    // Pumps UI events while the command object reports that its file still exists,
                    // so the interface stays responsive while the service works; there is no
                    // timeout, so this waits until IExist returns false.
                    while (cmdfile.IExist())
                    {
                        // wait until the service has processed the command file
                        DispatcherHelper.DoEvents();                                   
                    }                       
                    
                    cmdfile.DeleteMe();                    
                    return;
                }
                else if (isCalledFromService && runinservcie)
                {
                    // Already inside the service, the installer is run directly and waited for, so
                    // the next entry does not start until this one ends.
                    Process prs = Process.Start(tcmdline, tgostring);
                    prs.WaitForExit();
                    return;
                }

                // Every remaining case launches the installer directly and blocks until it exits.
                Process prc2 = Process.Start(tcmdline, tgostring);
                prc2.WaitForExit();
            }
            catch (Exception e)
            {
                sauutil.MyOutput.LogException(e, sauutil.ReflectionUtil.get_current_method_name(), "");
            }
        }

        /// <summary>
        /// Runs the product's pre-install actions through the plugin manager, creating it and
        /// refreshing its inventory if needed. A true result from PreInstallActions is treated as
        /// failure: its message is logged and false is returned, which aborts that entry's install.
        /// </summary>
        private bool PreInstallProcessing(string productId)
        {
            bool ret = true;

            if (Pluginmanager == null)
            {
                Pluginmanager = new PluginManager("");
                Pluginmanager.ForceRefreshInventory();
            }

            string msg = string.Empty;

            if (Pluginmanager.PreInstallActions(productId,out msg))
            {
                logger.Error("PreInstallProcessing: {0}", msg);
                ret = false;
            }

            return ret;
        }

        /// <summary>
        /// Same pattern as PreInstallProcessing for post-install actions; InstallUpdates only logs
        /// a false result and carries on with the mail step.
        /// </summary>
        private bool PostInstallProcessing(string productID)
        {
            bool ret = true;

            if (Pluginmanager == null)
            {
                Pluginmanager = new PluginManager("");
                Pluginmanager.ForceRefreshInventory();
            }

            string msg = string.Empty;

            if (Pluginmanager.PostInstallActions(productID,out msg))
            {
                logger.Error("PostInstallProcessing: {0}", msg);                
                ret = false;
            }
        
            return ret;
        }

        /// <summary>
        /// Queries the service for updates together with their feed values, then lets ExtractFeeds
        /// copy those values into productinfo and isMSExpired before the response goes back to the
        /// caller.
        /// </summary>
        private ICheckForUpdateResponse CheckUpdates(ref ManagedProductInfo productinfo, ref bool isMSExpired)
        {
            AppInstall apps = GetAppInstall(productinfo);
            ICheckForUpdateResponse result = ssdpAutoUpdateClient.CheckForUpdatesExWithFeeds(apps, new DateTime(1974, 1, 1));
            ExtractFeeds(result, ref productinfo, ref isMSExpired);
            return result;
        }

        /// <summary>
        /// Copies feed values from the response into the product record and the expiry flag;
        /// unknown keys are ignored. Afterwards the invoice links are kept only when the stored
        /// feature value matches and both links are set. A non-numeric value for status or enable
        /// throws here, and CheckForUpdates then returns null.
        /// </summary>
        private void ExtractFeeds(ICheckForUpdateResponse updateResponse, ref ManagedProductInfo productinfo, ref bool isMSExpired)
        {
            MyOutput.LogBegin(ReflectionUtil.get_current_method_name(), "");
            var cnt = (updateResponse.Feeds.GetUpperBound(0) - updateResponse.Feeds.GetLowerBound(0)) + 1;

            if (productinfo.IsOverride && cnt == 0) //an override was passed but no feeds came back
            {
                // With an override sent but no feeds returned, maintenance is forced to applicable
                // and expired, so CheckForUpdates takes the notify-only path.
                productinfo.IsMnSApplicable = true;
                isMSExpired = true;
                productinfo.IsOverride = false;
            }
            else
            {

                for (int l = 0; l < cnt; l++)
                {
                    // Keys are lower-cased before comparison, so the service may send them in any
                    // case.
                    logger.Trace("\t{0} = {1}", updateResponse.Feeds[l].Key.ToLower(), updateResponse.Feeds[l].Value);
                    if (updateResponse.Feeds[l].Key.ToLower() == "ms.linkone")
                    {
                        productinfo.linkBusCare = updateResponse.Feeds[l].Value;
                    }
                    else if (updateResponse.Feeds[l].Key.ToLower() == "ms.linktwo")
                    {
                        productinfo.linkProdDetail = updateResponse.Feeds[l].Value;
                    }
                    else if (updateResponse.Feeds[l].Key.ToLower() == "ms.linkchat")
                    {
                        productinfo.linkChat = updateResponse.Feeds[l].Value;
                    }
                    else if (updateResponse.Feeds[l].Key.ToLower() == "ms.linkinvoice")
                    {    
                        // The invoice link is the feed value followed by the encoded SID; if
                        // encoding yields nothing, the link is cleared, which also clears the API
                        // link in the check below.
                        productinfo.encodedSID = encrypt.Encode(productinfo.SID);
                        logger.Trace("\tisempty = {0},  encodedSID = {1}",string.IsNullOrEmpty(productinfo.encodedSID), productinfo.encodedSID);
                        if(string.IsNullOrEmpty(productinfo.encodedSID))
                        {                            
                            productinfo.linkInvoice = string.Empty;
                        }
                        else
                        {
                            productinfo.linkInvoice = string.Format("{0}{1}", updateResponse.Feeds[l].Value, productinfo.encodedSID);
                        }
                        logger.Debug("\tproductinfo.linkInvoice = {0}", productinfo.linkInvoice);
                    }
                    else if (updateResponse.Feeds[l].Key.ToLower() == "ms.linkinvapi")
                    {
                        productinfo.linkInvAPI = updateResponse.Feeds[l].Value;
                    }
                    else if (updateResponse.Feeds[l].Key.ToLower() == "ms.status")
                    {
                        // The feed value is an OLE Automation date serial, shifted one day later,
                        // e.g. "100" becomes serial 101. Maintenance counts as expired once that
                        // moment is at or before now, and IsOverride survives only when it is not
                        // expired.
                        productinfo.ExpiryDate = DateTime.FromOADate(1 + Convert.ToDouble(updateResponse.Feeds[l].Value));
                        productinfo.IsMnSApplicable = true;
                        isMSExpired = (productinfo.ExpiryDate - DateTime.Now).TotalDays <= 0;
                        productinfo.IsOverride = (productinfo.IsOverride && !isMSExpired) ? true : false;                        
                    }
                    else if (updateResponse.Feeds[l].Key.ToLower() == "ms.enable")
                    {
                        // A non-zero value replaces the stored feature setting and is persisted at
                        // once; zero leaves the stored value unchanged.
                        int? features = Convert.ToInt32(updateResponse.Feeds[l].Value);
                        if (features != null && features != 0)
                        {
                            sauenvironment.enablefeature = (int)features;
                            sauenvironment.StoreMe();
                        }
                    }
                }  

                // Invoice handling stays enabled only when the stored feature value equals this
                // exact number and both links are present; otherwise both links are cleared, and
                // CheckForUpdates skips the invoice check and mail.
                if( sauenvironment.enablefeature != 4523 || 
                        string.IsNullOrEmpty(productinfo.linkInvAPI) ||
                        string.IsNullOrEmpty(productinfo.linkInvoice) )
                {
                    productinfo.linkInvoice = productinfo.linkInvAPI = string.Empty;
                    logger.Trace("Clearing LinkInvAPI and LinkInvoce, configuration incorrect");
                }
            }
            MyOutput.LogEnd(ReflectionUtil.get_current_method_name(), "");
        }

        /// <summary>
        /// Fetches the invoice status for a SID from the invoice API. It returns null when the API
        /// link is empty or any step throws. If the SID cannot be encoded it returns a status with
        /// nothing pending and nothing paid, so the caller clears the invoice link. Otherwise it
        /// sends a GET request to the API link followed by the encoded SID and parses the JSON
        /// reply.
        /// </summary>
        private InvoiceStatus GetInvoiceStatus(SAUData sid, string encodedSID, string linkinvapi)
        {
            try
            {

                MyOutput.LogBegin(ReflectionUtil.get_current_method_name(), "");
                InvoiceStatus s = null;
                
                if (!string.IsNullOrEmpty(linkinvapi))
                {                    
                    if(string.IsNullOrEmpty(encodedSID))
                    {
                        // An empty encoded SID from the caller is computed again here from the raw
                        // SID.
                        encodedSID = encrypt.Encode(sid);
                    }
                    else
                    {
                        logger.Trace("\tEncodedSID passed to function.");
                    }

                    if (string.IsNullOrEmpty(encodedSID))
                    {
                        logger.Trace("\tEncodedSID IsNullOrEmpty! Bailing out.");
                        s = new InvoiceStatus();
                        s.PendingInvoices = false;
                        s.HasPaid = false;
                    }
                    else
                    {
                        // The request URL is the API link with the encoded SID appended directly,
                        // with no separator or query key added.
                        string requestStr = string.Format("{0}{1}", linkinvapi, encodedSID);
                        HttpWebRequest request = (HttpWebRequest)WebRequest.Create(requestStr);
                        HttpWebResponse response = (HttpWebResponse)request.GetResponse();
                        using (StreamReader reader = new StreamReader(response.GetResponseStream()))
                        {
                            s = JSON.Parse<InvoiceStatus>(reader.ReadToEnd());
                            // Only whether an override key is present is logged, never its value.
                            logger.Trace("\r\nInvoice Status:\r\n\tHasPaid={0}\r\n\tOverrideKey={1}\r\n\tPendingInvoices={2}", s.HasPaid, string.IsNullOrEmpty(s.OverrideKey) ? "<none>" : "<present>", s.PendingInvoices);
                        }                        
                    }
                }
                else
                {
                    logger.Trace("linkinvapi is null or empty unable to process.");
                }
                MyOutput.LogEnd(ReflectionUtil.get_current_method_name(), "");
                return s;
            }
            catch (Exception e)
            {
                MyOutput.LogException(e, ReflectionUtil.get_current_method_name(), "");
                return null;
            }
        }
    }
}
