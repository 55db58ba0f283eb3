using Xamarin.Forms;

namespace Erp.MarkupExtensions
{
    /// <summary>
    /// A toolbar item that leaves its page's toolbar while IsVisible is false. The toolbar changes
    /// on the next turn of the main loop, as IsVisible may change while the page walks its items.
    /// </summary>
    public class BindableToolbarItem : ToolbarItem
    {
        public static readonly BindableProperty IsVisibleProperty = BindableProperty.Create(nameof(IsVisible), typeof(bool), typeof(BindableToolbarItem), true,
            propertyChanged: (b, o, n) => Device.BeginInvokeOnMainThread(((BindableToolbarItem)b).ShowOrHide));

        Page page;

        public bool IsVisible
        {
            get => (bool)GetValue(IsVisibleProperty);
            set => SetValue(IsVisibleProperty, value);
        }

        protected override void OnParentSet()
        {
            base.OnParentSet();
            if (Parent is Page p)
                page = p;
            ShowOrHide();
        }

        void ShowOrHide()
        {
            if (page == null)
                return;
            var items = page.ToolbarItems;
            if (IsVisible && !items.Contains(this))
                items.Add(this);
            else if (!IsVisible && items.Contains(this))
                items.Remove(this);
        }
    }
}
