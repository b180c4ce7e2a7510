// Stand-in for the DevExpress WPF grid (DevExpress.Xpf.Grid): GridControl, TableView, GridColumn and the event
// arguments that the update console uses, built on the plain WPF DataGrid. A row handle is the row's index in the
// data source. A cell template gets a GridCellData (Value = the row's field) as its data context; a click on an
// editor named PART_Editor first asks ShowingEditor; a right click on a column header opens its filter list.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Media;
using DevExpress.Data;
using DevExpress.Xpf.Editors;

namespace DevExpress.Xpf.Grid
{
    public abstract class DataControlBase : ContentControl
    {
        /// <summary>Lets a grid sit in a container of unbounded size (the plain DataGrid always may).</summary>
        public static bool AllowInfiniteGridSize { get; set; }
    }

    public class GridControl : DataControlBase
    {
        private readonly DataGrid grid = new DataGrid
        {
            AutoGenerateColumns = false,
            IsReadOnly = true,
            CanUserAddRows = false,
            CanUserDeleteRows = false,
            SelectionMode = DataGridSelectionMode.Single,
            HeadersVisibility = DataGridHeadersVisibility.Column
        };
        private readonly GridColumnCollection columns = new GridColumnCollection();
        private readonly Dictionary<GridColumn, Predicate<object>> filters = new Dictionary<GridColumn, Predicate<object>>();
        private object dataSource;
        private IList rows = new List<object>();
        private TableView view;

        public GridControl()
        {
            columns.CollectionChanged += Columns_CollectionChanged;
            grid.SelectionChanged += (s, e) => { if (view != null) view.RaiseFocusedRowChanged(); };
            grid.PreviewMouseLeftButtonDown += Grid_PreviewMouseLeftButtonDown;
            grid.PreviewMouseRightButtonUp += Grid_PreviewMouseRightButtonUp;
            Content = grid;
        }

        /// <summary>Columns come from <see cref="Columns"/> only.</summary>
        public bool AutoPopulateColumns { get; set; }

        public GridColumnCollection Columns
        {
            get { return columns; }
        }

        public TableView View
        {
            get { return view; }
            set
            {
                view = value;
                if (view != null)
                {
                    view.Grid = this;
                }
            }
        }

        public object DataSource
        {
            get { return dataSource; }
            set
            {
                IBindingList oldList = dataSource as IBindingList;
                if (oldList != null)
                {
                    oldList.ListChanged -= DataSource_ListChanged;
                }
                dataSource = value;
                IBindingList newList = value as IBindingList;
                if (newList != null)
                {
                    newList.ListChanged += DataSource_ListChanged;
                }
                rows = value as IList ?? (value is IEnumerable ? ((IEnumerable)value).Cast<object>().ToList() : new List<object>());
                filters.Clear();
                grid.ItemsSource = value == null ? null : new ListCollectionView(rows);
                RefreshData();
            }
        }

        public int VisibleRowCount
        {
            get { return grid.Items.Count; }
        }

        internal int FocusedRowHandle
        {
            // No focused row gives -1 here. DevExpress marks that case with its invalid row handle
            // (int.MinValue + 1) and uses -1 for the first group row.
            get { return grid.SelectedItem == null ? -1 : rows.IndexOf(grid.SelectedItem); }
        }

        internal DataGrid DataGrid
        {
            get { return grid; }
        }

        public void RefreshData()
        {
            ICollectionView items = grid.ItemsSource as ICollectionView;
            if (items != null)
            {
                items.Refresh();
            }
            if (grid.SelectedItem == null && grid.Items.Count > 0)
            {
                grid.SelectedIndex = 0;
            }
        }

        public int GetRowHandleByVisibleIndex(int visibleIndex)
        {
            // An index out of range also gives -1 here, not DevExpress's invalid row handle.
            return visibleIndex >= 0 && visibleIndex < grid.Items.Count ? rows.IndexOf(grid.Items[visibleIndex]) : -1;
        }

        public object GetCellValue(int rowHandle, string fieldName)
        {
            return rowHandle >= 0 && rowHandle < rows.Count ? RowData.GetValue(rows[rowHandle], fieldName) : null;
        }

        internal GridColumn ColumnAt(object source)
        {
            DataGridCell cell = FindAncestor<DataGridCell>(source);
            if (cell != null)
            {
                return cell.Column as GridColumn;
            }
            DataGridColumnHeader header = FindAncestor<DataGridColumnHeader>(source);
            return header != null ? header.Column as GridColumn : null;
        }

        private static T FindAncestor<T>(object source) where T : DependencyObject
        {
            DependencyObject d = source as DependencyObject;
            while (d != null && !(d is T))
            {
                d = d is Visual ? VisualTreeHelper.GetParent(d) : LogicalTreeHelper.GetParent(d);
            }
            return d as T;
        }

        private static bool InCellEditor(object source)
        {
            for (DependencyObject d = source as DependencyObject; d != null && !(d is DataGridCell);
                 d = d is Visual ? VisualTreeHelper.GetParent(d) : LogicalTreeHelper.GetParent(d))
            {
                FrameworkElement element = d as FrameworkElement;
                if (element != null && element.Name == "PART_Editor")
                {
                    return true;
                }
            }
            return false;
        }

        private static bool IsBlank(object value)
        {
            return value == null || value.ToString().Trim().Length == 0;
        }

        // A list that tells of its changes (BindingList) is shown as it changes.
        private void DataSource_ListChanged(object sender, ListChangedEventArgs e)
        {
            RefreshData();
        }

        private void Columns_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            grid.Columns.Clear();
            foreach (GridColumn column in Columns)
            {
                grid.Columns.Add(column);
            }
        }

        // The clicked row becomes the focused row; an editor in a cell opens only if ShowingEditor lets it.
        private void Grid_PreviewMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            DataGridRow row = FindAncestor<DataGridRow>(e.OriginalSource);
            if (row == null)
            {
                return;
            }
            grid.SelectedItem = row.Item;
            GridColumn column = ColumnAt(e.OriginalSource);
            if (column != null && view != null && InCellEditor(e.OriginalSource) && !view.RaiseShowingEditor(column))
            {
                e.Handled = true;
            }
        }

        // The filter list of a column: (All), (Blanks), (Non blanks) and each value, trimmed by ShowFilterPopup.
        private void Grid_PreviewMouseRightButtonUp(object sender, MouseButtonEventArgs e)
        {
            DataGridColumnHeader header = FindAncestor<DataGridColumnHeader>(e.OriginalSource);
            GridColumn column = header != null ? header.Column as GridColumn : null;
            if (column == null || view == null)
            {
                return;
            }
            e.Handled = true;
            CustomComboBoxItem all = new CustomComboBoxItem { DisplayValue = "(All)", EditValue = "(All)" };
            CustomComboBoxItem blanks = new CustomComboBoxItem { DisplayValue = "(Blanks)", EditValue = "(Blanks)" };
            CustomComboBoxItem nonBlanks = new CustomComboBoxItem { DisplayValue = "(Non blanks)", EditValue = "(Non blanks)" };
            List<object> items = new List<object> { all, blanks, nonBlanks };
            foreach (object value in rows.Cast<object>().Select(r => RowData.GetValue(r, column.FieldName)).Where(v => !IsBlank(v)).Distinct())
            {
                items.Add(new CustomComboBoxItem { DisplayValue = value.ToString(), EditValue = value });
            }
            ComboBoxEdit combo = new ComboBoxEdit { ItemsSource = items, MinWidth = 120 };
            view.RaiseShowFilterPopup(new FilterPopupEventArgs(column, combo));

            Popup popup = new Popup { PlacementTarget = header, Placement = PlacementMode.Bottom, StaysOpen = false, Child = combo };
            combo.SelectionChanged += (s, a) =>
            {
                CustomComboBoxItem chosen = combo.SelectedItem as CustomComboBoxItem;
                if (chosen == null || chosen == all)
                {
                    filters.Remove(column);
                }
                else if (chosen == blanks)
                {
                    filters[column] = r => IsBlank(RowData.GetValue(r, column.FieldName));
                }
                else if (chosen == nonBlanks)
                {
                    filters[column] = r => !IsBlank(RowData.GetValue(r, column.FieldName));
                }
                else
                {
                    object wanted = chosen.EditValue;
                    filters[column] = r => Equals(RowData.GetValue(r, column.FieldName), wanted);
                }
                ICollectionView shown = grid.ItemsSource as ICollectionView;
                if (shown != null)
                {
                    shown.Filter = filters.Count == 0 ? null : new Predicate<object>(r => filters.Values.All(f => f(r)));
                }
                popup.IsOpen = false;
            };
            popup.IsOpen = true;
            combo.IsDropDownOpen = true;
        }
    }

    public class GridColumnCollection : ObservableCollection<GridColumn>
    {
        public GridColumn this[string fieldName]
        {
            get { return this.FirstOrDefault(c => c.FieldName == fieldName); }
        }
    }

    public class GridColumn : DataGridTemplateColumn
    {
        public string FieldName { get; set; }

        public bool Visible
        {
            get { return Visibility == Visibility.Visible; }
            set { Visibility = value ? Visibility.Visible : Visibility.Collapsed; }
        }

        protected override FrameworkElement GenerateElement(DataGridCell cell, object dataItem)
        {
            GridCellData data = new GridCellData(dataItem, FieldName);
            if (CellTemplate == null)
            {
                TextBlock text = new TextBlock();
                text.SetBinding(TextBlock.TextProperty, new Binding("Value") { Source = data, Mode = BindingMode.OneWay });
                return text;
            }
            return new ContentPresenter { Content = data, ContentTemplate = CellTemplate };
        }
    }

    /// <summary>The data context of a cell: its row and the row's value under the column's field name.</summary>
    public class GridCellData
    {
        private readonly string fieldName;

        public GridCellData(object row, string fieldName)
        {
            Row = row;
            this.fieldName = fieldName;
        }

        public object Row { get; private set; }

        public object Value
        {
            get { return RowData.GetValue(Row, fieldName); }
            set { RowData.SetValue(Row, fieldName, value); }
        }
    }

    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public delegate void ShowingEditorEventHandler(object sender, ShowingEditorEventArgs e);

    public delegate void FilterPopupEventHandler(object sender, FilterPopupEventArgs e);

    public class TableView : DependencyObject
    {
        private GridControl owner;
        private bool autoWidth;

        public event FocusedRowChangedEventHandler FocusedRowChanged;

        public event ShowingEditorEventHandler ShowingEditor;

        public event FilterPopupEventHandler ShowFilterPopup;

        /// <summary>Columns share the grid's width.</summary>
        public bool AutoWidth
        {
            get { return autoWidth; }
            set
            {
                autoWidth = value;
                ApplyWidth();
            }
        }

        public int FocusedRowHandle
        {
            get { return owner == null ? -1 : owner.FocusedRowHandle; }
        }

        internal GridControl Grid
        {
            set
            {
                owner = value;
                ApplyWidth();
            }
        }

        public GridColumn GetColumnByMouseEventArgs(MouseEventArgs e)
        {
            return owner == null ? null : owner.ColumnAt(e.OriginalSource);
        }

        internal void RaiseFocusedRowChanged()
        {
            if (FocusedRowChanged != null)
            {
                FocusedRowChanged(this, new FocusedRowChangedEventArgs());
            }
        }

        internal bool RaiseShowingEditor(GridColumn column)
        {
            ShowingEditorEventArgs args = new ShowingEditorEventArgs(column);
            if (ShowingEditor != null)
            {
                ShowingEditor(this, args);
            }
            return !args.Cancel;
        }

        internal void RaiseShowFilterPopup(FilterPopupEventArgs args)
        {
            if (ShowFilterPopup != null)
            {
                ShowFilterPopup(this, args);
            }
        }

        private void ApplyWidth()
        {
            if (owner != null)
            {
                owner.DataGrid.ColumnWidth = autoWidth ? new DataGridLength(1, DataGridLengthUnitType.Star) : DataGridLength.Auto;
            }
        }
    }

    /// <summary>
    /// Empty here, and raised on every selection change; DevExpress's arguments carry the old and
    /// new focused rows.
    /// </summary>
    public class FocusedRowChangedEventArgs : EventArgs
    {
    }

    /// <summary>
    /// Carries only the column here; DevExpress's arguments also give the row handle and the cell's
    /// value.
    /// </summary>
    public class ShowingEditorEventArgs : CancelEventArgs
    {
        public ShowingEditorEventArgs(GridColumn column)
        {
            Column = column;
        }

        public GridColumn Column { get; private set; }
    }

    public class FilterPopupEventArgs : EventArgs
    {
        public FilterPopupEventArgs(GridColumn column, ComboBoxEdit comboBoxEdit)
        {
            Column = column;
            ComboBoxEdit = comboBoxEdit;
        }

        public GridColumn Column { get; private set; }

        public ComboBoxEdit ComboBoxEdit { get; private set; }
    }

    public class CustomComboBoxItem
    {
        public object DisplayValue { get; set; }

        public object EditValue { get; set; }

        public override string ToString()
        {
            return DisplayValue == null ? string.Empty : DisplayValue.ToString();
        }
    }
}
