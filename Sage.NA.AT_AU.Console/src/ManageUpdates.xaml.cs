/*
 * Shows a grid of available product updates, lets the user pick rows, and runs download or
 * download-and-install passes through a PluginManager and the shared auto-update client on
 * ClientManager. The manager is created once, when the grid loads, or on the first refresh.
 * Creating it subscribes the control to inventory events and to the client's progress, log and
 * download-completed callbacks. Those callbacks write into downloadProgress and set the
 * downloadcomplete, unzipcomplete and timedout flags, which the two download methods poll in
 * dispatcher-pumping loops on the UI thread. UpdateGridData rebinds productList to the grid, and
 * every visible effect (messages, cursor, button enablement, refresh times) reaches the host only
 * through the events declared at the top.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Navigation;
using NLog;
using Sage.NA.AT_AU.Util;
using Sage.NA.AT_AU.Util.Resources;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using Sage.Ssdp.Security.Client;
using DispatcherHelper = Sage.NA.AT_AU.Util.DispatcherHelper;


namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for ManageUpdates.xaml
    /// </summary>
    public partial class ManageUpdates : UserControl
    {
        #region Event Declaration
        /// <summary>
        /// Raised when the active business care client button is clicked
        /// </summary>
        public event EventHandler JumpToBusinessCare;

        /// <summary>
        /// Raised when the updating updates message visibility is changed.
        /// </summary>
        public event EventHandler<EventArgs<Visibility>> SetUpdatingUpdatesVisibility;

        /// <summary>
        /// Raises the <seealso cref="E:SetUpdatingUpdatesVisibility"/> event.
        /// </summary>
        public virtual void OnSetUpdatingUpdatesVisibility(Visibility value)
        {
            // Each On... raiser here follows the same pattern: with no subscriber the call does
            // nothing, so the control still runs when a host ignores some of its messages.
            if (this.SetUpdatingUpdatesVisibility != null)
            {
                this.SetUpdatingUpdatesVisibility(this, new EventArgs<Visibility>(value));
            }
        }

        /// <summary>
        /// Raised when the no updates available message visibility is changed.
        /// </summary>
        public event EventHandler<EventArgs<Visibility>> SetNoUpdatesAvailVisibility;

        /// <summary>
        /// Raises the <seealso cref="E:SetNoUpdatesAvailVisibility"/> event.
        /// </summary>
        public virtual void OnSetNoUpdatesAvailVisibility(Visibility value)
        {
            if (this.SetNoUpdatesAvailVisibility != null)
            {
                this.SetNoUpdatesAvailVisibility(this, new EventArgs<Visibility>(value));
            }
        }

        /// <summary>
        /// Raised when the cursor needs to be changed.
        /// </summary>
        public event EventHandler<EventArgs<System.Windows.Input.Cursor>> SetCursor;

        /// <summary>
        /// Raises the <seealso cref="E:SetCursor"/> event.
        /// </summary>
        public virtual void OnSetCursor(System.Windows.Input.Cursor value)
        {
            if (this.SetCursor != null)
            {
                this.SetCursor(this, new EventArgs<Cursor>(value));
            }
        }

        /// <summary>
        /// Raised when the download only button needs to be enabled or disabled
        /// </summary>
        public event EventHandler<EventArgs<System.Boolean>> SetDownloadOnlyEnabled;

        /// <summary>
        /// Raises the <seealso cref="E:SetDownloadOnlyEnabled"/> event.
        /// </summary>
        public virtual void OnSetDownloadOnlyEnabled(bool value)
        {
            if (this.SetDownloadOnlyEnabled != null)
            {
                this.SetDownloadOnlyEnabled(this, new EventArgs<bool>(value));
            }
        }

        /// <summary>
        /// Raised when the download and install button needs to be enabled or disabled
        /// </summary>
        public event EventHandler<EventArgs<System.Boolean>> SetDownLoadnInstallEnabled;

        /// <summary>
        /// Raises the <seealso cref="E:SetDownLoadnInstallEnabled"/> event.
        /// </summary>
        public virtual void OnSetDownLoadnInstallEnabled(bool value)
        {
            if (this.SetDownLoadnInstallEnabled != null)
            {
                this.SetDownLoadnInstallEnabled(this, new EventArgs<bool>(value));
            }
        }

        /// <summary>
        /// Raised when the refresh data values need to be updated
        /// </summary>
        public event EventHandler<EventArgs<int, DateTime>> SetRefreshData;

        /// <summary>
        /// Raises the <seealso cref="E:SetRefreshData"/> event.
        /// </summary>
        public virtual void OnSetRefreshData(int refreshtime, DateTime lastrefresh)
        {
            if (this.SetRefreshData != null)
            {
                // Packs the update duration and last refresh time into one two-value argument;
                // UpdateGridData supplies them from the manager's tsUpdateDuration and
                // dtmLastUpdate.
                this.SetRefreshData(this, new EventArgs<int, DateTime>(refreshtime, lastrefresh));
            }
        }
        #endregion

        /// <summary>
        /// One logger shared by all instances of this control.
        /// </summary>
        private static readonly NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Worked out once from the current Windows identity when the control is built, so it stays
        /// fixed for the control's lifetime; it alone decides whether the Download and Install
        /// button can be enabled.
        /// </summary>
        private readonly bool adminrole = (new System.Security.Principal.WindowsPrincipal(System.Security.Principal.WindowsIdentity.GetCurrent())).IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator);
        /// <summary>
        /// Null until CreatePluginManager runs and set back to null by DisposePluginManager; most
        /// code reaches it through the pluginManager getter.
        /// </summary>
        private PluginManager pluginManagerProperty;
        /// <summary>
        /// Bar passed in by the last download call; the client callbacks read it and skip their bar
        /// updates while it is null.
        /// </summary>
        private ProgressBarEdit progressBarEdit;
        /// <summary>
        /// Set by the download-completed handler once every request id in downloadProgress is in
        /// finishedDownloads; the download loops wait on it and reset it to false at the end of a
        /// run.
        /// </summary>
        private bool downloadcomplete;
        /// <summary>
        /// Written by the log handler and by the wait loop in DownLoadnInstallUpdates; only that
        /// method waits on it.
        /// </summary>
        private bool unzipcomplete;
        /// <summary>
        /// Set when the client logs a message containing "timed out"; it ends both wait loops and
        /// skips installation, and each download method clears it at the start.
        /// </summary>
        private bool timedout;
        /// <summary>
        /// Re-entry guard for UpdateGridData; the checkbox handlers also ignore events while it is
        /// set.
        /// </summary>
        private bool refreshingdata;
        /// <summary>
        /// Keeps the invoice notice to at most one showing per control instance.
        /// </summary>
        private bool InvoiceStatusDisplayed;
        /// <summary>
        /// Stops UpdateGridData from starting CheckForUpdates while a check is already running.
        /// </summary>
        private bool checkingforupdates;
        /// <summary>
        /// Keyed by the request id the client callbacks report. It is created at the start of a
        /// download run and set to null at the end, which is how the callbacks tell whether a run
        /// is in progress.
        /// </summary>
        private Dictionary<int, LogInfo> downloadProgress;
        /// <summary>
        /// Request ids whose completion callback has arrived, whether or not the download
        /// succeeded.
        /// </summary>
        private readonly HashSet<int> finishedDownloads = new HashSet<int>();

        /// <summary>
        /// Grid source filled by ProductInfo by reference; the download methods read
        /// SelectedForProcessing and FileLength from it.
        /// </summary>
        private BindingList<BindingProduct> productList = new BindingList<BindingProduct>();


        public ManageUpdates()
        {
            this.InitializeComponent();
            // The flag is static, so it applies to every DevExpress grid in the process, not only
            // this one.
            DevExpress.Xpf.Grid.DataControlBase.AllowInfiniteGridSize = true;

            // Starting unbound makes the first UpdateGridData call take its first-load branch.
            gridAvailUpdates.DataSource = null;
            // The manager, and with it the subscription to the update client, is only created once
            // the grid has loaded.
            this.gridAvailUpdates.Loaded += new RoutedEventHandler(this.GridAvailUpdates_Loaded);
            // The dependency properties default to null, so the links and the header name start as
            // empty strings instead.
            this.linkBusCare = this.linkProdDetail = this.linkChat = this.linkInvoice = ColumnHeaderName = string.Empty;
        }

        /// <summary>
        /// Finalizer-side cleanup: detaches the handlers from the manager and the shared client and
        /// disposes the manager.
        /// </summary>
        ~ManageUpdates()
        {
            DisposePluginManager();
        }

        /// <summary>
        /// Gets PluginManagerProperty.
        /// </summary>
        public PluginManager pluginManager
        {
            get
            {
                // Returns null until CreatePluginManager has run; CheckForUpdates and
                // UpdateGridData create the manager before they use it.
                return this.pluginManagerProperty;
            }
        }

        #region Dependency Properties

        /// <summary>
        /// These link properties are registered with no metadata, so their default is null. Their
        /// names match the grid fields that Grid_FocusedRowChanged reads them from.
        /// </summary>
        private static readonly DependencyProperty linkBusCareProperty = DependencyProperty.Register("linkBusCare", typeof(string), typeof(ManageUpdates), null);
        public string linkBusCare
        {
            get { return (string)GetValue(linkBusCareProperty); }
            set { SetValue(linkBusCareProperty, value); }
        }

        private static readonly DependencyProperty linkProdDetailProperty = DependencyProperty.Register("linkProdDetail", typeof(string), typeof(ManageUpdates), null);
        public string linkProdDetail
        {
            get { return (string)GetValue(linkProdDetailProperty); }
            set { SetValue(linkProdDetailProperty, value); }
        }

        private static readonly DependencyProperty linkChatProperty = DependencyProperty.Register("linkChat", typeof(string), typeof(ManageUpdates), null);
        public string linkChat
        {
            get { return (string)GetValue(linkChatProperty); }
            set { SetValue(linkChatProperty, value); }
        }
        private static readonly DependencyProperty linkInvoiceProperty = DependencyProperty.Register("linkInvoice", typeof(string), typeof(ManageUpdates), null);
        public string linkInvoice
        {
            get { return (string)GetValue(linkInvoiceProperty); }
            set { SetValue(linkInvoiceProperty, value); }
        }

        /// <summary>
        /// Holds the header text of the grid column last under the mouse pointer;
        /// GridAvailUpdates_MouseMove sets it.
        /// </summary>
        private static readonly DependencyProperty ColumnHeaderProperty = DependencyProperty.Register("ColumnHeaderName", typeof(string), typeof(ManageUpdates), null);
        public string ColumnHeaderName
        {
            get { return (string)GetValue(ColumnHeaderProperty); }
            set { SetValue(ColumnHeaderProperty, value); }
        }

        #endregion Dependency Properties

        /// <summary>
        /// Determines if new updates are available and provides a layer of abstraction between the manageupdates module and the update logic contained in the util plugin
        /// </summary>
        public void CheckForUpdates()
        {
            MyOutput.LogBegin(ReflectionUtil.current_method_name, "");
            // Set for the whole check; UpdateGridData reads it so that a refresh raised during the
            // check does not start a second check.
            checkingforupdates = true;
             // Shows the updating message, hides the no-updates message and sets a wait cursor;
             // UpdateGridData later hides the message and restores the arrow cursor.
             OnSetUpdatingUpdatesVisibility(Visibility.Visible);
             OnSetNoUpdatesAvailVisibility(Visibility.Hidden);
             OnSetCursor(Cursors.Wait);
            // Unbinding the grid makes the next UpdateGridData call treat the list as freshly
            // loaded. Pumping the dispatcher lets the cleared grid and the messages paint before
            // the blocking refresh.
            gridAvailUpdates.DataSource = null;
            gridAvailUpdates.RefreshData();
            DevExpress.Xpf.Core.DispatcherHelper.DoEvents();
            // The first call creates the manager, which also refreshes the inventory; later calls
            // force a refresh and reload productList.
            if (pluginManagerProperty == null)
            {
                CreatePluginManager();
            }
            else
            {
              pluginManagerProperty.ForceRefreshInventory();
              pluginManagerProperty.ProductInfo(ref productList, false);
            }
            //check for invoices


            if (!InvoiceStatusDisplayed)
            {
                // When invoices exist but no updates are available, the host is first asked to
                // jump to the business care view, and then the notice is shown.
                if (this.pluginManager.CountInvoicesAvailable > 0)
                {
                    if (this.pluginManager.availUpdates < 1 && JumpToBusinessCare != null)
                        JumpToBusinessCare(this, EventArgs.Empty);
                    DXMessageBox.Show(Localization.GetString("MsgInvoicesAvailable"), Localization.GetString("SageAdvisorUpdate"),
                        MessageBoxButton.OK, MessageBoxImage.Information);
                    InvoiceStatusDisplayed = true;
                }
            }
            checkingforupdates = false;
			MyOutput.LogEnd(ReflectionUtil.current_method_name, "");
        }

        /// <summary>
        /// Downloads and Updates all selected Sage Advisor products along with specifying a progress bar to send status information to while the download and install takes place
        /// </summary>
        /// <param name="myProgressBar">the progress bar to update with download status</param>
        public void DownLoadnInstallUpdates(ProgressBarEdit myProgressBar)
        {
            MyOutput.LogBegin(ReflectionUtil.current_method_name, "");
            // Kept in a field so the client callbacks can move the same bar while the run is in
            // progress.
            progressBarEdit = myProgressBar;
            // Reuses a dictionary if one is still present; the end of a normal run sets it back to
            // null.
            if (downloadProgress == null)
            {
                downloadProgress = new Dictionary<int, LogInfo>();
            }


            // Maximum becomes the sum of FileLength over the selected products, and the callbacks
            // set Value to the summed bytes received. For example, products of 3,000 and 7,000
            // bytes give a Maximum of 10,000; with the first done and 2,000 bytes of the second
            // received, Value is 5,000, half the bar.
            progressBarEdit.Maximum = 0;
            progressBarEdit.Value = 0;
            bool bupdatesrequired = false;
            timedout = false;
            foreach (BindingProduct p in productList)
            {
                if (p.SelectedForProcessing)
                {
                    bupdatesrequired = true;
                    progressBarEdit.Maximum += p.FileLength;
                }
            }
            // With nothing selected the method returns before showing the bar or changing any run
            // state.
            if (!bupdatesrequired)
            {
                return;
            }
            // Shows the bar and pumps the dispatcher so it paints before downloads begin.
            progressBarEdit.Visibility = Visibility.Visible;
            progressBarEdit.UpdateLayout();
            DispatcherHelper.DoEvents();
            //download all selected files
            //set selected products process download actions to DownloadAndInstall
            foreach (BindingProduct p in productList)
            {
                if (p.SelectedForProcessing)
                {
                    // Only selected products are switched to DownloadAndInstall; unselected ones
                    // keep their current action.
                    p.DownloadAction = SAU_Download.dnActions.DownloadAndInstall;
                    // The dictionary goes in by reference; the callbacks only act on request ids
                    // found in it.
                    this.pluginManager.updateManager.DownloadUpdate(p, ref downloadProgress, false, 1);
                }
            }
            // Spins on the UI thread, pumping the dispatcher, until every tracked request is
            // finished, a timeout is logged, or nothing was queued (an empty dictionary).
            while ((downloadcomplete == false) && timedout == false && downloadProgress.Count > 0)
            {
                DispatcherHelper.DoEvents();
            }
            logger.Debug("Download Complete Status {0}  Time Out Status {1}", downloadcomplete.ToString(), timedout.ToString());
            progressBarEdit.Visibility = Visibility.Hidden;
            progressBarEdit.UpdateLayout();
            DispatcherHelper.DoEvents();
            // Each pass recomputes unzipcomplete as true only when every entry is either unzipped
            // or did not download successfully, so failed downloads do not hold up the loop. For
            // example, A unzipped and B failed gives true, while C downloaded but not unzipped
            // gives false. An empty dictionary passes on the first pass.
            while ((unzipcomplete == false) && timedout == false)
            {
                unzipcomplete = true;
                foreach (int key in downloadProgress.Keys)
                {
                    unzipcomplete = (downloadProgress[key].UnzipComplete || !downloadProgress[key].DownloadComplete) && unzipcomplete;
                }
                DispatcherHelper.DoEvents();
            }
            logger.Debug("Unzip Complete Status {0}  Time Out Status {1}", unzipcomplete.ToString(), timedout.ToString());
            // Installs only when no timeout was logged; the history below is still recorded either
            // way.
            if (!timedout)
            {
                pluginManager.updateManager.InstallUpdates(ref downloadProgress, false, false);
            }
            // Records history, then resets the dictionary, flags and finished set. The null
            // dictionary also tells the callbacks that no run is active.
            if (downloadProgress != null)
            {
                HistoryStorage.RecordHistory(ref downloadProgress);
                downloadProgress.Clear();
                downloadProgress = null;
                unzipcomplete = false;
                downloadcomplete = false;
                finishedDownloads.Clear();
            }
            // Refreshes the grid so installed products drop out or change state.
            UpdateGridData();
            MyOutput.LogEnd(ReflectionUtil.current_method_name, "");
        }

        /// <summary>
        /// Downloads all selected Sage Advisor products along with specifying a progress bar to send status information to while the download takes place
        /// </summary>
        /// <param name="myProgressBar">the progress bar to update with download status</param>
        public void DownLoadUpdates(ProgressBarEdit myProgressBar)
        {
            MyOutput.LogBegin(ReflectionUtil.current_method_name, "");
            // Same setup as DownLoadnInstallUpdates, but this pass only downloads; there is no
            // unzip wait and no install step.
            progressBarEdit = myProgressBar;
            progressBarEdit.Maximum = 0;
            progressBarEdit.Value = 0;
            bool bupdatesrequired = false;
            timedout = false;
            if (downloadProgress == null)
            {
                downloadProgress = new Dictionary<int, LogInfo>();
            }
            foreach (BindingProduct p in productList)
            {
                if (p.SelectedForProcessing)
                {
                    bupdatesrequired = true;
                    progressBarEdit.Maximum += p.FileLength;
                }
                // Runs for every product, selected or not, and before the early return, so all
                // rows are set to DownloadOnly even when nothing is selected.
                p.DownloadAction = SAU_Download.dnActions.DownloadOnly;
            }
            if (!bupdatesrequired)
            {
                return;
            }
            progressBarEdit.Visibility = Visibility.Visible;
            progressBarEdit.UpdateLayout();
            DispatcherHelper.DoEvents();
            //download all selected files
            foreach (BindingProduct p in productList)
            {
                if (p.SelectedForProcessing)
                {
                    pluginManager.updateManager.DownloadUpdate(p, ref downloadProgress, false, 1);
                }
            }
            // Same wait as the install path: it ends on completion of all tracked requests, on a
            // timeout, or when nothing was queued.
            while ((downloadcomplete == false) && timedout == false && downloadProgress.Count > 0)
            {
                DispatcherHelper.DoEvents();
            }
            progressBarEdit.Visibility = Visibility.Hidden;
            progressBarEdit.UpdateLayout();
            // Records history and clears run state so the next run and the callbacks start from an
            // empty state.
            if (downloadProgress != null)
            {
                HistoryStorage.RecordHistory(ref downloadProgress);
                downloadProgress.Clear();
                downloadProgress = null;
                downloadcomplete = false;
                finishedDownloads.Clear();
            }

            UpdateGridData();
            MyOutput.LogEnd(ReflectionUtil.current_method_name, "");
        }

        /// <summary>
        /// Event handler for the grid loading
        /// </summary>
        private void GridAvailUpdates_Loaded(object sender, RoutedEventArgs e)
        {
            // Loaded can fire more than once; CreatePluginManager does nothing when the manager
            // already exists.
            CreatePluginManager();
        }

        /// <summary>
        /// Refreshes the control data
        /// </summary>
        /// <param name="sender">not used</param>
        /// <param name="e">not used</param>
        private void PluginManager_RefreshInventoryComplete(object sender, EventArgs e)
        {
            // Every inventory and product event from the manager funnels into UpdateGridData,
            // whose guard drops calls that arrive during a refresh.
            UpdateGridData();
        }

        /// <summary>
        /// Refreshes the control data
        /// </summary>
        /// <param name="sender">not used</param>
        /// <param name="e">not used</param>
        private void PluginManager_ProductRemoved(object sender, ManagedProductInfoEventArgs e)
        {
            UpdateGridData();
        }

        /// <summary>
        /// Refreshes the control data
        /// </summary>
        /// <param name="sender">not used</param>
        /// <param name="e">not used</param>
        private void PluginManager_ProductUpdated(object sender, ManagedProductInfoEventArgs e)
        {
            UpdateGridData();
        }

        /// <summary>
        /// Updates the refresh data for the grid and other ctronls from business logic stored internall
        /// </summary>
        private void UpdateGridData()
        {
            MyOutput.LogBegin(ReflectionUtil.current_method_name, "");
            // A re-entrant call, for example one raised by a manager event or by dispatcher
            // pumping during a refresh, skips the whole body and only logs.
            if (refreshingdata == false)
            {
                int maxtodownload=0;
                refreshingdata = true;
                if (pluginManager == null)
                {
                    CreatePluginManager();
                }
                // A null DataSource means first load or a grid cleared by CheckForUpdates. Here
                // the stored product count is read, and a full check is started when the last
                // update was not today or there is nothing to download. For example, a last update
                // yesterday with 2 products still triggers a check.
                if (gridAvailUpdates.DataSource == null)
                {
                    // Date drops the time of day, so the comparison with Today is by calendar day
                    // only.
                    DateTime TempLastUpdate = pluginManagerProperty.dtmLastUpdate.Date;
                    maxtodownload = pluginManagerProperty.ProductInfo(ref productList, false);

                    if (((TempLastUpdate.CompareTo(System.DateTime.Today)) != 0) || (maxtodownload==0))
                    {
                        if (!checkingforupdates)
                        {
                            CheckForUpdates();
                            maxtodownload = pluginManagerProperty.availUpdates;
                        }
                    }
                }
                else
                {
                    // Unbinding first, then reloading productList through ProductInfo, makes the
                    // grid pick up the refreshed list when it is rebound below.
                    gridAvailUpdates.DataSource = null;
                    gridAvailUpdates.RefreshData();
                    
                    maxtodownload=pluginManagerProperty.ProductInfo(ref productList, false);
                }

                logger.Info("UpdateGridData: {0} update(s) available.", maxtodownload);

                // With zero updates the grid stays unbound and the no-updates message is shown
                // instead.
                if (maxtodownload > 0)
                {
                    gridAvailUpdates.DataSource = productList;
                    gridAvailUpdates.RefreshData();
                }

                // Pumps the dispatcher so the rebound grid paints before the host events below.
                DevExpress.Xpf.Core.DispatcherHelper.DoEvents();


                OnSetRefreshData(pluginManager.tsUpdateDuration, pluginManager.dtmLastUpdate);

                OnSetUpdatingUpdatesVisibility(Visibility.Hidden);

                if (maxtodownload > 0)
                {
                    OnSetNoUpdatesAvailVisibility(Visibility.Hidden);
                }
                else
                {
                    OnSetNoUpdatesAvailVisibility(Visibility.Visible);
                }

                // Restores the normal cursor, undoing the wait cursor set by CheckForUpdates.
                OnSetCursor(Cursors.Arrow);

                // Cleared only after every step; an exception above would leave the guard set.
                refreshingdata = false;
            }
            MyOutput.LogEnd(ReflectionUtil.current_method_name, "");
        }

        //event to set hyperlink to active when selecting a new row and to set all others to Default
        private void Grid_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            // An empty grid has no focused row to read. Otherwise the four link properties follow
            // the focused row, and null or empty cells become empty strings.
            if (gridAvailUpdates.VisibleRowCount == 0)
            {
                return;
            }
            //resolve the focused row
            int currenthandle = gridAvailUpdates.View.FocusedRowHandle;
            //refreshing new hyperlink
            linkProdDetail = ResolveGridValue(gridAvailUpdates.GetCellValue(currenthandle, "linkProdDetail"));
            linkBusCare = ResolveGridValue(gridAvailUpdates.GetCellValue(currenthandle, "linkBusCare"));
            linkChat = ResolveGridValue(gridAvailUpdates.GetCellValue(currenthandle, "linkChat"));
            linkInvoice = ResolveGridValue(gridAvailUpdates.GetCellValue(currenthandle, "linkInvoice"));
        }

        /// <summary>
        /// Resolves the grid string value that could cause an exception on a null value
        /// </summary>
        /// <param name="objtemp">string encoded as an object</param>
        /// <returns>string answer</returns>
        private string ResolveGridValue(object objtemp)
        {
            // Never returns null: a null object, or one whose text is null or empty, gives an
            // empty string.
            string retvalue = string.Empty;
            if (objtemp != null)
            {
                string tempstring = objtemp.ToString();
                if (string.IsNullOrEmpty(tempstring) == false)
                {
                    retvalue = tempstring;
                }

            }
            return retvalue;
        }

        /// <summary>
        /// Event handler that checks some grid items before allowing the user to process it
		/// in this case cancel editing the cell if that item is for notification only
        /// </summary>
        private void Grid_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            //cancel edits to critical line items
            int currenthandle = gridAvailUpdates.View.FocusedRowHandle;

            // Rows whose NotifyOnly value is anything other than None cannot be edited at all; in
            // the other rows only the SelectedForProcessing checkbox column is editable.
            if (((NotificationOnly_enum)gridAvailUpdates.GetCellValue(currenthandle, "NotifyOnly")) != NotificationOnly_enum.None)
            {
                e.Cancel = true;
            }
            else if (e.Column != this.gridAvailUpdates.Columns["SelectedForProcessing"])
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Event handler the verifies the user is able to apply the change and then notifies
        /// the user if a change is allowed or not
        /// </summary>
        private void Check_Checked(object sender, RoutedEventArgs e)
        {
            // Checkbox events that arrive while UpdateGridData is rebinding are ignored.
            if (refreshingdata == true)
            {
                return;
            }
            // Checking any row always enables Download Only.
            OnSetDownloadOnlyEnabled(true);

            // Non-administrators never get Download and Install.
            if (this.adminrole == true)
            {
                int currenthandle = gridAvailUpdates.View.FocusedRowHandle;
                // Starts from the focused row's override action and then looks at the other
                // checked rows; any one with a DownloadOnly override makes the result
                // DownloadOnly. The focused row is skipped in the loop because it already seeded
                // the value. For example, focused row DownloadAndInstall plus another checked row
                // DownloadOnly disables the button.
                SAU_Download.dnActions defaultdownloadaction = (SAU_Download.dnActions)gridAvailUpdates.GetCellValue(currenthandle, "DownloadAction_Override");
                //looop through all rows
                for (int r = 0; r < gridAvailUpdates.VisibleRowCount; r++)
                {
                    bool isChecked = false;
                    int countedhandle = this.gridAvailUpdates.GetRowHandleByVisibleIndex(r);
                    if ((countedhandle != currenthandle))
                    {
                        isChecked = (bool)gridAvailUpdates.GetCellValue(countedhandle, "SelectedForProcessing");
                    }
                    if (isChecked)
                    {
                        SAU_Download.dnActions rowdownloadaction = (SAU_Download.dnActions)gridAvailUpdates.GetCellValue(countedhandle, "DownloadAction_Override");
                        defaultdownloadaction = ((rowdownloadaction == SAU_Download.dnActions.DownloadOnly) ? rowdownloadaction : defaultdownloadaction);
                    }
                }
                if (defaultdownloadaction == SAU_Download.dnActions.DownloadOnly)
                {//cannot process until administrator updates the process 
                    OnSetDownLoadnInstallEnabled(false);
                }
                else
                {//can process until install, set itno stone
                    OnSetDownLoadnInstallEnabled(true);
                }

            }
            else //not admin
            {
                OnSetDownLoadnInstallEnabled(false);

            }
        }

        /// <summary>
        /// Event handler that verifies if the Process Button can be enabled when a grid item is unchecked because 
        /// another item may that require the item be kept as download and process only
        /// </summary>
        private void Check_Unchecked(object sender, RoutedEventArgs e)
        {
            if(refreshingdata==true)
            {
                return;
            }
            // The row being unchecked is excluded, so the action is seeded with InstallOnly and
            // only the other checked rows can turn it into DownloadOnly.
            bool IsAvailChecked = false;
            int currenthandle = gridAvailUpdates.View.FocusedRowHandle;
            SAU_Download.dnActions defaultdownloadaction = SAU_Download.dnActions.InstallOnly;
            for (int r = 0; r < gridAvailUpdates.VisibleRowCount; r++)
            {
                int countedhandle = gridAvailUpdates.GetRowHandleByVisibleIndex(r);
                if ((countedhandle != currenthandle))
                {
                    bool isChecked = (bool)gridAvailUpdates.GetCellValue(countedhandle, "SelectedForProcessing");
                    IsAvailChecked = (isChecked == true) ? true : IsAvailChecked;
                    if (isChecked)
                    {
                        SAU_Download.dnActions rowdownloadaction = (SAU_Download.dnActions)gridAvailUpdates.GetCellValue(countedhandle, "DownloadAction_Override");
                        defaultdownloadaction = ((rowdownloadaction == SAU_Download.dnActions.DownloadOnly) ? rowdownloadaction : defaultdownloadaction);
                    }
                }
            }
            // If another row is still checked, Download Only stays on and Download and Install
            // follows the same admin and DownloadOnly rule as Check_Checked. For example, a
            // remaining checked row whose override is DownloadOnly keeps Download and Install off
            // even for an administrator. With no rows left checked, both buttons are disabled.
            if (IsAvailChecked)
            {
                OnSetDownloadOnlyEnabled(true);
                if (this.adminrole == true)
                {
                    if (defaultdownloadaction != SAU_Download.dnActions.DownloadOnly)
                    {
                        OnSetDownLoadnInstallEnabled(true);

                    }
                    else
                    {
                        OnSetDownLoadnInstallEnabled(false);
                    }
                }
                else
                {
                    OnSetDownLoadnInstallEnabled(false);
                }
            }
            else //disable the download and install button
            {
                OnSetDownLoadnInstallEnabled(false);
                OnSetDownloadOnlyEnabled(false);
                //check other entries for integrity, only set download to false if no other items are checked
            }
        }

        private void Hyperlink_RequestNavigate(object sender, RequestNavigateEventArgs e)
        {
            // Opens the link through Process.Start and ignores an empty URI.
            if (string.IsNullOrEmpty(e.Uri.ToString()) == false)
            {
                System.Diagnostics.Process.Start(e.Uri.ToString());
            }
        }
        /// <summary>
        /// Unlike the general link handler, an empty URI here falls back to the localized default
        /// business care link.
        /// </summary>
        private void Hyperlink_BusinessCare(object sender, RequestNavigateEventArgs e)
        {
            if (string.IsNullOrEmpty(e.Uri.ToString()) == false)
            {
                System.Diagnostics.Process.Start(e.Uri.ToString());
            }
            else
            {
                System.Diagnostics.Process.Start(Sage.NA.AT_AU.Util.Resources.Localization.GetString("SageBusinessCare_LinkDefault"));

            }
        }

        /// <summary>
        /// Event handler for the progress updated event
        /// it uses the download progress list to track data        
        /// </summary>
        void SSDP_AutoUpdateClient_ProgressUpdated(int requestId, ISoftwareUpdate update, int progress, int bytesReceived, ref bool cancel)
        {
            // Counts only while a run is active and a bar is set. It stores this request's byte
            // count and shows the sum over all tracked requests; for example, entries at 1,500 and
            // 2,000 bytes set the bar to 3,500. Unknown request ids are ignored.
            if (this.downloadProgress != null && progressBarEdit != null)
            {
                if (this.downloadProgress.ContainsKey(requestId))
                {
                    this.downloadProgress[requestId].BytesRecieved = bytesReceived;

                    logger.Trace("{0} bytes recieved {1}", downloadProgress[requestId].DisplayName, bytesReceived);

                    long totalbytes = 0;
                    foreach (Int32 key in this.downloadProgress.Keys)
                    {
                        totalbytes += this.downloadProgress[key].BytesRecieved;
                    }
                    //set progress box to visible
                    progressBarEdit.Visibility = Visibility.Visible;
                    progressBarEdit.Value = totalbytes;
                    progressBarEdit.UpdateLayout();
                    DispatcherHelper.DoEvents();
                }
            }
            else if (progressBarEdit != null)
            {
                // With no run active, the bar takes the client's raw progress value directly.
                progressBarEdit.Value = progress;
                progressBarEdit.UpdateLayout();
            }
        }

        /// <summary>
        /// event handler when the download is completed it is verified against the list of target downloads that this instance contains
        /// </summary>
        void SSDP_AutoUpdateClient_DownloadCompleted(int requestId, ISoftwareUpdate update, bool success, string message)
        {
            // Every completion message is logged at warning level, successful or not.
            logger.Warn(message);
            if (this.downloadProgress != null && progressBarEdit != null)
            {
                if (this.downloadProgress.ContainsKey(requestId))
                {
                    // Sets the entry to its full FileLength even when the download failed, so its
                    // share of the bar is always filled.
                    this.downloadProgress[requestId].BytesRecieved = update.FileLength;
                    this.downloadProgress[requestId].DownloadComplete = success;
                    // Marked as finished whatever the outcome; success is kept separately in
                    // DownloadComplete for the unzip check.
                    finishedDownloads.Add(requestId);
                    long totalbytes = 0;
                    foreach (Int32 key in downloadProgress.Keys)
                    {
                        totalbytes += this.downloadProgress[key].BytesRecieved;
                    }

                    progressBarEdit.Value = totalbytes;
                    progressBarEdit.UpdateLayout();
                    DispatcherHelper.DoEvents();
                }

                // Recomputed even for unknown request ids: true only when every key in the
                // dictionary is in finishedDownloads. For example, with keys 4 and 7 and only 4
                // finished the result is false, and it becomes true once 7 arrives.
                this.downloadcomplete = true;
                foreach (Int32 key in this.downloadProgress.Keys)
                {
                    downloadcomplete = finishedDownloads.Contains(key) && downloadcomplete;
                }
            }
       }

        /// <summary>
        /// messages from the ssdp client service indication errors or logged activity
        /// </summary>
        private void SSDP_AutoUpdateClient_LogMessage(string logMessage)
        {

            // A message containing "written successfully" marks the entry whose DownloadFile name
            // appears in it as unzipped. unzipcomplete is then true only if every entry is
            // unzipped, a stricter test than the wait loop in DownLoadnInstallUpdates, which
            // overwrites it.
            if ((!string.IsNullOrEmpty(logMessage)) && (logMessage.Contains("written successfully") == true))
            {
                if (this.downloadProgress != null )
                {
                    unzipcomplete = true;
                    foreach (Int32 key in this.downloadProgress.Keys)
                    {
                        //match up the right download via the filename
                        if (logMessage.Contains(this.downloadProgress[key].DownloadFile) == true)
                        {
                            this.downloadProgress[key].UnzipComplete = true;
                        }
                        unzipcomplete = downloadProgress[key].UnzipComplete && unzipcomplete;
                    }
                    logger.Warn(logMessage);
                }
            }
            else if ((string.IsNullOrEmpty(logMessage) == false) && (logMessage.Contains("timed out") == true))
            {
                // A timeout is shown to the user and sets timedout, which ends both wait loops and
                // skips installation.
                DXMessageBox.Show(logMessage, Localization.GetString("SageAdvisorUpdate"), MessageBoxButton.OK, MessageBoxImage.Information);
                logger.Warn(logMessage);
                timedout = true;
            }
            else
            {
                // All other messages are traced only.
                logger.Trace(logMessage);
            }
        }

        private void GridAvailUpdates_MouseMove(object sender, MouseEventArgs e)
        {
            // Outside any column the previous header name is kept.
            GridColumn column = gridAvailUpdates.View.GetColumnByMouseEventArgs(e);
            if (column != null)
            {
                this.ColumnHeaderName = column.Header.ToString();
            }
        }

        //override filter popup item to exclude column name filter
        private void gridAvailUpdatesView_ShowFilterPopup(object sender, FilterPopupEventArgs e)
        {
            // Drops the "(Blanks)" and "(Non blanks)" entries from the filter list by their
            // display text and keeps every other item.
            List<object> visibleItems = new List<object>();
            foreach (object item in e.ComboBoxEdit.ItemsSource)
            {
                CustomComboBoxItem customComboBoxItem = item as CustomComboBoxItem;
                if (customComboBoxItem == null)
                    visibleItems.Add(item);
                else
                    if (customComboBoxItem.DisplayValue.ToString() != "(Blanks)" && customComboBoxItem.DisplayValue.ToString() != "(Non blanks)")
                        visibleItems.Add(customComboBoxItem);
            }
            e.ComboBoxEdit.ItemsSource = visibleItems;
        }

        /// <summary>
        /// Creates the plugin manager object for the data for the control if it does not already exist
        /// </summary>
        private bool CreatePluginManager()
        {
            // Builds the manager only once. It subscribes to its three product events and to the
            // three callbacks of the shared client, then returns the result of the inventory
            // refresh. When the manager already exists it returns true without doing anything.
            if (pluginManagerProperty == null)
            {
                pluginManagerProperty = new PluginManager("");
                pluginManagerProperty.ProductRemoved += new EventHandler<ManagedProductInfoEventArgs>(this.PluginManager_ProductRemoved);
                pluginManagerProperty.ProductUpdated += new EventHandler<ManagedProductInfoEventArgs>(this.PluginManager_ProductUpdated);
                pluginManagerProperty.RefreshInventoryComplete += new EventHandler(this.PluginManager_RefreshInventoryComplete);

                // These subscriptions are on the shared client, so the handlers stay attached
                // until DisposePluginManager removes them.
                ClientManager.SSDPAutoUpdateClient.ProgressUpdated += this.SSDP_AutoUpdateClient_ProgressUpdated;
                ClientManager.SSDPAutoUpdateClient.LogMessage += this.SSDP_AutoUpdateClient_LogMessage;
                ClientManager.SSDPAutoUpdateClient.DownloadCompleted += this.SSDP_AutoUpdateClient_DownloadCompleted;

                return pluginManagerProperty.RefreshInventory();
            }
            return true;
        }

        /// <summary>
        /// Disposes of the object
        /// </summary>
        private void DisposePluginManager()
        {
            if (pluginManagerProperty == null)
            {
                return;
            }    
            
            // Removing a new delegate with the same target and method detaches the one added in
            // CreatePluginManager.
            pluginManagerProperty.ProductRemoved -= new EventHandler<ManagedProductInfoEventArgs>(this.PluginManager_ProductRemoved);
            pluginManagerProperty.ProductUpdated -= new EventHandler<ManagedProductInfoEventArgs>(this.PluginManager_ProductUpdated);
            pluginManagerProperty.RefreshInventoryComplete -= new EventHandler(this.PluginManager_RefreshInventoryComplete);

            ClientManager.SSDPAutoUpdateClient.ProgressUpdated -= this.SSDP_AutoUpdateClient_ProgressUpdated;
            ClientManager.SSDPAutoUpdateClient.LogMessage -= this.SSDP_AutoUpdateClient_LogMessage;
            ClientManager.SSDPAutoUpdateClient.DownloadCompleted -= this.SSDP_AutoUpdateClient_DownloadCompleted;

            pluginManagerProperty.Dispose();
            // Clearing the field lets a later CreatePluginManager call build and subscribe a fresh
            // manager.
            pluginManagerProperty = null;
        }
    }
}
