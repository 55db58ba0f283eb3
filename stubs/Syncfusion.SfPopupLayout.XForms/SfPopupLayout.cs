// Stand-in for the Syncfusion.SfPopupLayout.XForms assembly: shows Content, and while IsOpen
// also the PopupView (its header title and ContentTemplate) below it.
using Xamarin.Forms;

namespace Syncfusion.XForms.PopupLayout
{
    public class PopupStyle
    {
        public Color AcceptButtonTextColor { get; set; }
        public Color DeclineButtonTextColor { get; set; }
    }

    public class PopupView : BindableObject
    {
        public static readonly BindableProperty HeaderTitleProperty = BindableProperty.Create(nameof(HeaderTitle), typeof(string), typeof(PopupView), null);
        public static readonly BindableProperty ShowFooterProperty = BindableProperty.Create(nameof(ShowFooter), typeof(bool), typeof(PopupView), true);
        public static readonly BindableProperty ShowCloseButtonProperty = BindableProperty.Create(nameof(ShowCloseButton), typeof(bool), typeof(PopupView), true);
        public static readonly BindableProperty PopupStyleProperty = BindableProperty.Create(nameof(PopupStyle), typeof(PopupStyle), typeof(PopupView), null);
        public static readonly BindableProperty ContentTemplateProperty = BindableProperty.Create(nameof(ContentTemplate), typeof(DataTemplate), typeof(PopupView), null);

        public string HeaderTitle { get => (string)GetValue(HeaderTitleProperty); set => SetValue(HeaderTitleProperty, value); }
        public bool ShowFooter { get => (bool)GetValue(ShowFooterProperty); set => SetValue(ShowFooterProperty, value); }
        public bool ShowCloseButton { get => (bool)GetValue(ShowCloseButtonProperty); set => SetValue(ShowCloseButtonProperty, value); }
        public PopupStyle PopupStyle { get => (PopupStyle)GetValue(PopupStyleProperty); set => SetValue(PopupStyleProperty, value); }
        public DataTemplate ContentTemplate { get => (DataTemplate)GetValue(ContentTemplateProperty); set => SetValue(ContentTemplateProperty, value); }
    }

    public class SfPopupLayout : ContentView
    {
        public static readonly BindableProperty PopupViewProperty = BindableProperty.Create(nameof(PopupView), typeof(PopupView), typeof(SfPopupLayout), null);
        /// <summary>
        /// StaysOpen is never read, so a tap outside the popup does not close it, whereas
        /// SfPopupLayout closes on an outside tap unless StaysOpen is true.
        /// </summary>
        public static readonly BindableProperty StaysOpenProperty = BindableProperty.Create(nameof(StaysOpen), typeof(bool), typeof(SfPopupLayout), false);
        public static readonly BindableProperty IsOpenProperty = BindableProperty.Create(nameof(IsOpen), typeof(bool), typeof(SfPopupLayout), false, BindingMode.TwoWay,
            propertyChanged: (b, o, n) => ((SfPopupLayout)b).ShowPopup((bool)n));

        StackLayout popup;

        public PopupView PopupView { get => (PopupView)GetValue(PopupViewProperty); set => SetValue(PopupViewProperty, value); }
        public bool StaysOpen { get => (bool)GetValue(StaysOpenProperty); set => SetValue(StaysOpenProperty, value); }
        public bool IsOpen { get => (bool)GetValue(IsOpenProperty); set => SetValue(IsOpenProperty, value); }

        /// <summary>The popup's content, built from ContentTemplate when it first opens.</summary>
        public View PopupContent { get; private set; }

        protected override void OnPropertyChanged(string propertyName = null)
        {
            base.OnPropertyChanged(propertyName);
            if (propertyName == ContentProperty.PropertyName && IsOpen)
                ShowPopup(true);
        }

        // The popup is built once and stays in the tree, hidden while closed, so its bindings keep
        // their context.
        void ShowPopup(bool open)
        {
            if (popup == null && open && PopupView != null)
            {
                PopupContent = PopupView.ContentTemplate?.CreateContent() as View;
                // Only the header title and the content are built here, so ShowFooter,
                // ShowCloseButton and PopupStyle have no effect, whereas SfPopupLayout draws a
                // footer with accept and decline buttons and a close button.
                popup = new StackLayout { BackgroundColor = Color.White, Children = { new Label { Text = PopupView.HeaderTitle, FontAttributes = FontAttributes.Bold } } };
                if (PopupContent != null) popup.Children.Add(PopupContent);
            }
            if (popup == null) return;
            // The popup appears only when Content is a Layout<View>, and it is added as that
            // layout's last child rather than drawn over the page.
            if (popup.Parent == null && Content is Layout<View> layout) layout.Children.Add(popup);
            popup.IsVisible = open;
        }
    }
}
