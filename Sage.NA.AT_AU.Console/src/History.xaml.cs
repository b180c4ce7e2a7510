/*
 * Displays the update history in a grid and reshapes its column filter lists. On each Loaded event
 * the grid is bound to a HistoryStorage list, which is created on the first load and reread with
 * ReadMe on later loads. Moving the mouse over the grid stores the header text of the column under
 * the pointer in ColumnHeaderName. The filter popup handler rewrites the popup's entries, using
 * DisplayDownloadComplete for the download-result column.
 */
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using NLog;
using Sage.NA.AT_AU.Util;
using Sage.NA.AT_AU.Util.Resources;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for History.xaml
    /// </summary>
    public partial class History : UserControl
    {
        private HistoryStorage historystorage = null;
        private static Logger logger = LogManager.GetCurrentClassLogger();

        public History()
        {
            InitializeComponent();
            gridHistory.Loaded += new RoutedEventHandler(GridHistory_Loaded);
            ColumnHeaderName = string.Empty;
        }

        /// <summary>
        /// Registered without metadata, so its default is null until the constructor sets it to an
        /// empty string; afterwards it holds the last column header the mouse passed over.
        /// </summary>
        public string ColumnHeaderName
        {
            get { return (string)GetValue(columnHeaderProperty); }
            set { SetValue(columnHeaderProperty, value); }
        }

        private static readonly DependencyProperty columnHeaderProperty = DependencyProperty.Register("ColumnHeaderName",
            typeof(string), typeof(History), null);

        private void GridHistory_Loaded(object sender, RoutedEventArgs e)
        {
            // lets reload the history in memory with the history memory object
            if (historystorage == null)
            {
                historystorage = new HistoryStorage();
            }
            else
            {
                // The grid is detached and refreshed before ReadMe rereads the stored history, and
                // it is rebound below.
                this.gridHistory.DataSource = null;
                this.gridHistory.RefreshData();
                historystorage.ReadMe();
            }
            this.gridHistory.DataSource = historystorage.HistoryList;
            this.gridHistory.RefreshData();
        }

        private void GridHistory_MouseMove(object sender, MouseEventArgs e)
        {
            GridColumn col = gridHistory.View.GetColumnByMouseEventArgs(e);
            if (col != null)
            {
                ColumnHeaderName = col.Header.ToString();
            }
        }

        /// <summary>
        /// Builds a new item list for the filter popup. The '(Blanks)' and '(Non blanks)' entries
        /// are dropped and '(All)' is kept. TimeStamp entries are shown in the short date pattern,
        /// DownloadComplete entries get a localized status text, and other entries pass through
        /// unchanged. The checks compare the exact display text.
        /// </summary>
        private void tableView1_ShowFilterPopup(object sender, FilterPopupEventArgs e)
        {
            List<Object> o = new List<Object>();
            foreach (var u in ((System.Collections.IList)e.ComboBoxEdit.ItemsSource))
            {
                var v = u as CustomComboBoxItem;
                if (v != null)
                {
                    logger.Trace("History Filter Popup Loader : DisplayValue={0}, EditValue={1}", v.DisplayValue.ToString(), v.EditValue.ToString());

                    if (v.DisplayValue.ToString() == "(Blanks)" || v.DisplayValue.ToString() == "(Non blanks)")
                    {
                        continue;
                    }
                    else if (v.DisplayValue.ToString() == "(All)")
                    {
                        o.Add(v);
                        continue;
                    }
                    // Each continue here moves on to the next popup entry of the foreach loop;
                    // only columns not named in the switch reach the plain Add below.
                    switch (e.Column.FieldName)
                    {
                        case "TimeStamp":
                            {
                                DateTime DisplayDate;
                                bool success = DateTime.TryParse(v.DisplayValue.ToString(), out DisplayDate);
                                // Entries whose text does not parse as a date are left out of the
                                // popup.
                                if (success == false)
                                    continue;
                                o.Add(new CustomComboBoxItem { DisplayValue = DisplayDate.ToString("d"), EditValue = v.EditValue });
                            }
                            continue;

                        case "DownloadComplete":
                            {
                                string tempString = DisplayDownloadComplete(v.EditValue);
                                o.Add(new CustomComboBoxItem { DisplayValue = tempString, EditValue = v.EditValue });
                            }
                            continue;
                    }
                    o.Add(v);
                }
                else
                {
                    o.Add(u);
                }
            }
            e.ComboBoxEdit.ItemsSource = o;
        }

        /// <summary>
        /// A null value gives the not-applicable text and a boxed true gives success. False, or any
        /// value that is not a bool, gives failure, because the failed cast is caught and
        /// returnvalue stays false.
        /// </summary>
        private string DisplayDownloadComplete(Object value)
        {
            bool returnvalue = false;

            if (value == null)
            {
                return Localization.GetString("rowStatusNotApplicable");
            }

            try
            {
                returnvalue = (bool)value;
            }
            catch { }

            if (returnvalue == true)
            {
                return Localization.GetString("rowStatusSuccess");
            }
            else
            {
                return Localization.GetString("rowStatusFailure");
            }
        }
    }
}
