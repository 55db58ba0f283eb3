// Stand-in for the Syncfusion.SfListView.XForms assembly: a plain Xamarin.Forms list that shows
// ItemsSource through its templates, groups and sorts it by its DataSource's descriptors, and
// raises ItemTapped when a row is tapped (each row carries a TapGestureRecognizer).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using Syncfusion.DataSource;
using Xamarin.Forms;

namespace Syncfusion.ListView.XForms
{
    public enum SelectionMode { None, Single, Multiple }

    public class ItemTappedEventArgs : EventArgs
    {
        public ItemTappedEventArgs(object itemData) { ItemData = itemData; }
        public object ItemData { get; }
    }

    /// <summary>One group as the group header template sees it.</summary>
    public class GroupResult : INotifyPropertyChanged
    {
        bool isExpand = true;
        public object Key { get; internal set; }
        public int Count => Items.Count;
        public IList<object> Items { get; } = new List<object>();
        public bool IsExpand
        {
            get => isExpand;
            set { isExpand = value; PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(nameof(IsExpand))); }
        }
        public event PropertyChangedEventHandler PropertyChanged;
    }

    public class SfListView : ContentView
    {
        /// <summary>
        /// ItemsSource, DataSource, the templates and SelectedItem rebuild every row when they
        /// change, but ItemSize is never applied to the rows, whereas SfListView uses ItemSize as
        /// the height of each item.
        /// </summary>
        public static readonly BindableProperty ItemsSourceProperty = BindableProperty.Create(nameof(ItemsSource), typeof(IEnumerable), typeof(SfListView), null, propertyChanged: OnSourceChanged);
        public static readonly BindableProperty DataSourceProperty = BindableProperty.Create(nameof(DataSource), typeof(Syncfusion.DataSource.DataSource), typeof(SfListView), null, propertyChanged: Refresh);
        public static readonly BindableProperty ItemTemplateProperty = BindableProperty.Create(nameof(ItemTemplate), typeof(DataTemplate), typeof(SfListView), null, propertyChanged: Refresh);
        public static readonly BindableProperty SelectedItemTemplateProperty = BindableProperty.Create(nameof(SelectedItemTemplate), typeof(DataTemplate), typeof(SfListView), null, propertyChanged: Refresh);
        public static readonly BindableProperty HeaderTemplateProperty = BindableProperty.Create(nameof(HeaderTemplate), typeof(DataTemplate), typeof(SfListView), null, propertyChanged: Refresh);
        public static readonly BindableProperty GroupHeaderTemplateProperty = BindableProperty.Create(nameof(GroupHeaderTemplate), typeof(DataTemplate), typeof(SfListView), null, propertyChanged: Refresh);
        public static readonly BindableProperty SelectedItemProperty = BindableProperty.Create(nameof(SelectedItem), typeof(object), typeof(SfListView), null, BindingMode.TwoWay, propertyChanged: Refresh);

        readonly StackLayout rows = new StackLayout { Spacing = 0 };
        readonly Dictionary<object, bool> collapsed = new Dictionary<object, bool>();

        public SfListView()
        {
            Content = new ScrollView { Content = rows };
        }

        public IEnumerable ItemsSource { get => (IEnumerable)GetValue(ItemsSourceProperty); set => SetValue(ItemsSourceProperty, value); }
        public Syncfusion.DataSource.DataSource DataSource { get => (Syncfusion.DataSource.DataSource)GetValue(DataSourceProperty); set => SetValue(DataSourceProperty, value); }
        public DataTemplate ItemTemplate { get => (DataTemplate)GetValue(ItemTemplateProperty); set => SetValue(ItemTemplateProperty, value); }
        public DataTemplate SelectedItemTemplate { get => (DataTemplate)GetValue(SelectedItemTemplateProperty); set => SetValue(SelectedItemTemplateProperty, value); }
        public DataTemplate HeaderTemplate { get => (DataTemplate)GetValue(HeaderTemplateProperty); set => SetValue(HeaderTemplateProperty, value); }
        public DataTemplate GroupHeaderTemplate { get => (DataTemplate)GetValue(GroupHeaderTemplateProperty); set => SetValue(GroupHeaderTemplateProperty, value); }
        public object SelectedItem { get => GetValue(SelectedItemProperty); set => SetValue(SelectedItemProperty, value); }

        public double ItemSize { get; set; }
        public SelectionMode SelectionMode { get; set; } = SelectionMode.Single;
        public bool IsScrollBarVisible { get; set; } = true;
        public double ScrollBarThickness { get; set; }
        public bool IsStickyHeader { get; set; }
        public bool IsStickyGroupHeader { get; set; }
        /// <summary>
        /// IsScrollBarVisible, IsStickyHeader and IsStickyGroupHeader are stored but never read, so
        /// the scroll bar always shows and no header sticks, whereas SfListView acts on these
        /// settings.
        /// </summary>
        public bool AllowGroupExpandCollapse { get; set; }

        public event EventHandler<ItemTappedEventArgs> ItemTapped;

        /// <summary>
        /// Empty here; SfListView uses ResetSwipeOffset to close an item that has been swiped open.
        /// </summary>
        public void ResetSwipeOffset()
        {
        }

        /// <summary>The groups last shown (one group with a null key when there are no group descriptors).</summary>
        public IList<GroupResult> Groups { get; private set; } = new List<GroupResult>();

        static void OnSourceChanged(BindableObject b, object oldValue, object newValue)
        {
            var list = (SfListView)b;
            if (oldValue is INotifyCollectionChanged o) o.CollectionChanged -= list.SourceCollectionChanged;
            if (newValue is INotifyCollectionChanged n) n.CollectionChanged += list.SourceCollectionChanged;
            list.Rebuild();
        }

        void SourceCollectionChanged(object sender, NotifyCollectionChangedEventArgs e) => Device.BeginInvokeOnMainThread(Rebuild);

        static void Refresh(BindableObject b, object oldValue, object newValue) => ((SfListView)b).Rebuild();

        protected override void OnBindingContextChanged()
        {
            base.OnBindingContextChanged();
            Rebuild();
        }

        static object Read(object item, string path)
        {
            if (item == null || string.IsNullOrEmpty(path)) return null;
            return item.GetType().GetProperty(path)?.GetValue(item);
        }

        void Rebuild()
        {
            rows.Children.Clear();
            if (HeaderTemplate != null)
                rows.Children.Add(Create(HeaderTemplate, BindingContext, inherit: true));

            IEnumerable<object> items = ItemsSource?.Cast<object>().ToList() ?? new List<object>();
            var ds = DataSource;
            if (ds != null)
            {
                IOrderedEnumerable<object> sorted = null;
                foreach (var s in ds.SortDescriptors)
                {
                    Func<object, object> key = i => Read(i, s.PropertyName);
                    sorted = sorted == null
                        ? (s.Direction == Syncfusion.DataSource.ListSortDirection.Ascending ? items.OrderBy(key, Comparer<object>.Default) : items.OrderByDescending(key, Comparer<object>.Default))
                        : (s.Direction == Syncfusion.DataSource.ListSortDirection.Ascending ? sorted.ThenBy(key, Comparer<object>.Default) : sorted.ThenByDescending(key, Comparer<object>.Default));
                }
                if (sorted != null) items = sorted.ToList();
            }

            var groups = new List<GroupResult>();
            var groupBy = ds?.GroupDescriptors.FirstOrDefault()?.PropertyName;
            if (groupBy == null)
            {
                var all = new GroupResult();
                foreach (var i in items) all.Items.Add(i);
                groups.Add(all);
            }
            else
            {
                foreach (var g in items.GroupBy(i => Read(i, groupBy)))
                {
                    var group = new GroupResult { Key = g.Key };
                    foreach (var i in g) group.Items.Add(i);
                    group.IsExpand = !(g.Key != null && collapsed.TryGetValue(g.Key, out var c) && c);
                    groups.Add(group);
                }
            }
            Groups = groups;

            foreach (var group in groups)
            {
                if (groupBy != null && GroupHeaderTemplate != null)
                {
                    var header = Create(GroupHeaderTemplate, group, inherit: false);
                    var g = group;
                    header.GestureRecognizers.Add(new TapGestureRecognizer
                    {
                        Command = new Command(() =>
                        {
                            if (!AllowGroupExpandCollapse || g.Key == null) return;
                            collapsed[g.Key] = g.IsExpand;
                            Rebuild();
                        })
                    });
                    rows.Children.Add(header);
                }
                if (!group.IsExpand) continue;
                foreach (var item in group.Items)
                {
                    var template = item == SelectedItem && SelectedItemTemplate != null ? SelectedItemTemplate : ItemTemplate;
                    View row = template != null ? Create(template, item, inherit: false) : new Label { Text = item?.ToString() };
                    var tapped = item;
                    row.GestureRecognizers.Add(new TapGestureRecognizer
                    {
                        Command = new Command(() =>
                        {
                            // Multiple acts like Single here: each tap replaces SelectedItem,
                            // whereas SfListView keeps every selected item in SelectedItems.
                            if (SelectionMode != SelectionMode.None) SelectedItem = tapped;
                            ItemTapped?.Invoke(this, new ItemTappedEventArgs(tapped));
                        })
                    });
                    rows.Children.Add(row);
                }
            }
        }

        View Create(DataTemplate template, object context, bool inherit)
        {
            if (template is DataTemplateSelector selector)
                template = selector.SelectTemplate(context, this);
            var content = template.CreateContent();
            var view = content as View ?? (content as ViewCell)?.View ?? new Label();
            if (!inherit) view.BindingContext = context;
            return view;
        }
    }
}
