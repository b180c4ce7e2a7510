// Stand-in for the DevExpress WPF nav bar (DevExpress.Xpf.NavBar) that the update console's main window uses:
// a column of groups, each a header button over a list of items; the active group shows its items.
// A header click makes its group active (ActiveGroupChanged); a click on an item raises ItemSelected.
using System;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;

namespace DevExpress.Xpf.NavBar
{
    public delegate void NavBarActiveGroupChangedEventHandler(object sender, NavBarActiveGroupChangedEventArgs e);

    public delegate void NavBarItemSelectedEventHandler(object sender, NavBarItemSelectedEventArgs e);

    [ContentProperty("Groups")]
    public class NavBarControl : ContentControl
    {
        private readonly StackPanel panel = new StackPanel();
        private readonly ObservableCollection<NavBarGroup> groups = new ObservableCollection<NavBarGroup>();
        private NavBarGroup activeGroup;

        public NavBarControl()
        {
            groups.CollectionChanged += Groups_CollectionChanged;
            Content = panel;
        }

        public event NavBarActiveGroupChangedEventHandler ActiveGroupChanged;

        public event NavBarItemSelectedEventHandler ItemSelected;

        public ObservableCollection<NavBarGroup> Groups
        {
            get { return groups; }
        }

        public NavBarGroup ActiveGroup
        {
            get { return activeGroup; }
            set
            {
                if (value == activeGroup)
                {
                    return;
                }
                Activate(value);
                if (ActiveGroupChanged != null && value != null)
                {
                    ActiveGroupChanged(this, new NavBarActiveGroupChangedEventArgs(value));
                }
            }
        }

        internal void RaiseItemSelected(NavBarItem item)
        {
            if (ItemSelected != null)
            {
                ItemSelected(this, new NavBarItemSelectedEventArgs(item));
            }
        }

        private void Activate(NavBarGroup group)
        {
            activeGroup = group;
            foreach (NavBarGroup g in Groups)
            {
                g.Expanded = g == group;
            }
        }

        // The first group starts active, without an event (the window is still loading).
        private void Groups_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            panel.Children.Clear();
            foreach (NavBarGroup group in Groups)
            {
                group.NavBar = this;
                panel.Children.Add(group);
            }
            Activate(Groups.Contains(activeGroup) ? activeGroup : (Groups.Count > 0 ? Groups[0] : null));
        }
    }

    [ContentProperty("Items")]
    public class NavBarGroup : StackPanel
    {
        private readonly Button header = new Button { HorizontalContentAlignment = HorizontalAlignment.Left, Padding = new Thickness(6, 4, 6, 4) };
        private readonly ListBox list = new ListBox { BorderThickness = new Thickness(0) };

        public NavBarGroup()
        {
            Children.Add(header);
            Children.Add(list);
            header.Click += (s, e) => { if (NavBar != null) NavBar.ActiveGroup = this; };
            list.SelectionChanged += (s, e) =>
            {
                NavBarItem item = list.SelectedItem as NavBarItem;
                if (item != null && NavBar != null)
                {
                    NavBar.RaiseItemSelected(item);
                }
            };
        }

        public object Header
        {
            get { return header.Content; }
            set { header.Content = value; }
        }

        public ItemCollection Items
        {
            get { return list.Items; }
        }

        public int SelectedItemIndex
        {
            get { return list.SelectedIndex; }
            set { list.SelectedIndex = value; }
        }

        internal NavBarControl NavBar { get; set; }

        internal bool Expanded
        {
            set { list.Visibility = value && list.Items.Count > 0 ? Visibility.Visible : Visibility.Collapsed; }
        }
    }

    public class NavBarItem : ListBoxItem
    {
    }

    public class NavBarActiveGroupChangedEventArgs : EventArgs
    {
        public NavBarActiveGroupChangedEventArgs(NavBarGroup group)
        {
            Group = group;
        }

        public NavBarGroup Group { get; private set; }
    }

    public class NavBarItemSelectedEventArgs : EventArgs
    {
        public NavBarItemSelectedEventArgs(NavBarItem item)
        {
            Item = item;
        }

        public NavBarItem Item { get; private set; }
    }
}
