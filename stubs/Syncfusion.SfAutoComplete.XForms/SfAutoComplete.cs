// Stand-in for the Syncfusion.SfAutoComplete.XForms assembly: an Entry whose text filters
// DataSource (by the DisplayMemberPath property, "contains", ignoring case) into a list of
// suggestions drawn with ItemTemplate. Typing raises ValueChanged; tapping a suggestion (or
// setting SelectedItem) fills the text and raises SelectionChanged with the item in AddedItems.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Xamarin.Forms;

namespace Syncfusion.SfAutoComplete.XForms
{
    public enum OccurrenceMode { None, FirstOccurrence, MultipleOccurrence }
    public enum SuggestionMode { StartsWith, Contains }
    public enum SuggestionBoxPlacement { Top, Bottom }

    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs(object addedItems, object removedItems, object value)
        {
            AddedItems = addedItems;
            RemovedItems = removedItems;
            Value = value;
        }
        /// <summary>The newly selected item (single selection), or null when the selection was cleared.</summary>
        public object AddedItems { get; }
        public object RemovedItems { get; }
        public object Value { get; }
    }

    public class ValueChangedEventArgs : EventArgs
    {
        public ValueChangedEventArgs(string value) { Value = value; }
        public string Value { get; }
    }

    public class SfAutoComplete : ContentView
    {
        public static readonly BindableProperty DataSourceProperty = BindableProperty.Create(nameof(DataSource), typeof(IEnumerable), typeof(SfAutoComplete), null,
            propertyChanged: (b, o, n) => ((SfAutoComplete)b).ShowSuggestions());
        public static readonly BindableProperty DisplayMemberPathProperty = BindableProperty.Create(nameof(DisplayMemberPath), typeof(string), typeof(SfAutoComplete), null);
        public static readonly BindableProperty SelectedItemProperty = BindableProperty.Create(nameof(SelectedItem), typeof(object), typeof(SfAutoComplete), null, BindingMode.TwoWay,
            propertyChanged: (b, o, n) => ((SfAutoComplete)b).OnSelectedItemChanged(o, n));
        public static readonly BindableProperty TextProperty = BindableProperty.Create(nameof(Text), typeof(string), typeof(SfAutoComplete), "", BindingMode.TwoWay,
            propertyChanged: (b, o, n) => ((SfAutoComplete)b).OnTextChanged((string)n));
        public static readonly BindableProperty ItemTemplateProperty = BindableProperty.Create(nameof(ItemTemplate), typeof(DataTemplate), typeof(SfAutoComplete), null);

        readonly Entry entry = new Entry();
        /// <summary>
        /// Suggestions are stacked in the page layout under the entry, unlike Syncfusion, which
        /// shows them in a drop-down box over the other content.
        /// </summary>
        readonly StackLayout suggestions = new StackLayout { Spacing = 0 };

        public SfAutoComplete()
        {
            entry.SetBinding(Entry.TextProperty, new Binding(nameof(Text), BindingMode.TwoWay, source: this));
            Content = new StackLayout { Spacing = 0, Children = { entry, suggestions } };
        }

        public IEnumerable DataSource { get => (IEnumerable)GetValue(DataSourceProperty); set => SetValue(DataSourceProperty, value); }
        public string DisplayMemberPath { get => (string)GetValue(DisplayMemberPathProperty); set => SetValue(DisplayMemberPathProperty, value); }
        public object SelectedItem { get => GetValue(SelectedItemProperty); set => SetValue(SelectedItemProperty, value); }
        public string Text { get => (string)GetValue(TextProperty); set => SetValue(TextProperty, value); }
        public DataTemplate ItemTemplate { get => (DataTemplate)GetValue(ItemTemplateProperty); set => SetValue(ItemTemplateProperty, value); }

        public string Watermark { get => entry.Placeholder; set => entry.Placeholder = value; }
        /// <summary>
        /// These three are stored, but nothing reads them, so matches are not highlighted and the
        /// list always stays below the box. Syncfusion marks the matched text and can open the
        /// suggestions above the box.
        /// </summary>
        public OccurrenceMode TextHighlightMode { get; set; }
        public FontAttributes HighlightedTextFontAttributes { get; set; }
        public SuggestionMode SuggestionMode { get; set; } = SuggestionMode.StartsWith;
        public SuggestionBoxPlacement SuggestionBoxPlacement { get; set; }

        public event EventHandler<SelectionChangedEventArgs> SelectionChanged;
        public event EventHandler<ValueChangedEventArgs> ValueChanged;

        /// <summary>The items of DataSource that the current text matches.</summary>
        public IList<object> FilteredItems { get; private set; } = new List<object>();

        string Display(object item)
        {
            if (item == null) return "";
            var path = DisplayMemberPath;
            var value = string.IsNullOrEmpty(path) ? item : item.GetType().GetProperty(path)?.GetValue(item);
            return Convert.ToString(value) ?? "";
        }

        void OnTextChanged(string text)
        {
            ValueChanged?.Invoke(this, new ValueChangedEventArgs(text ?? ""));
            ShowSuggestions();
        }

        void OnSelectedItemChanged(object oldItem, object newItem)
        {
            if (newItem != null && Display(newItem) != Text)
            {
                Text = Display(newItem);
            }
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(newItem, oldItem, newItem));
            ShowSuggestions();
        }

        void ShowSuggestions()
        {
            var text = Text ?? "";
            var all = DataSource?.Cast<object>() ?? Enumerable.Empty<object>();
            FilteredItems = text.Length == 0 || (SelectedItem != null && Display(SelectedItem) == text)
                ? new List<object>()
                : all.Where(i => SuggestionMode == SuggestionMode.Contains
                        ? Display(i).IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0
                        : Display(i).StartsWith(text, StringComparison.OrdinalIgnoreCase)).ToList();
            suggestions.Children.Clear();
            foreach (var item in FilteredItems)
            {
                var content = ItemTemplate?.CreateContent();
                var row = content as View ?? (content as ViewCell)?.View ?? new Label { Text = Display(item) };
                row.BindingContext = item;
                var picked = item;
                row.GestureRecognizers.Add(new TapGestureRecognizer { Command = new Command(() =>
                {
                    // The user's finger is in the box, as a renderer would report it.
                    ((IVisualElementController)this).SetValueFromRenderer(IsFocusedPropertyKey, true);
                    SelectedItem = picked;
                }) });
                suggestions.Children.Add(row);
            }
        }
    }
}
