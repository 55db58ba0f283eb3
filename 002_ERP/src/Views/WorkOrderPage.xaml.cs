/*
 * Runs a work-order search screen whose list is bound to a single WorkOrdersViewModel. The search
 * button clears the list and calls GetWOAsync. That method checks both text fields, shows a
 * spinner while the view model's Send runs, shows the heading only when orders came back, and
 * collapses the overlay. Scrolling to the last row of a list of ten or more orders fetches again
 * without clearing the list, and pull-to-refresh reruns the button handler.
 */
using System;
using System.Threading.Tasks;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
using ERP.ViewModels;
using ERP.Models;

namespace ERP.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class WorkOrderPage : ContentPage
    {
        WorkOrdersViewModel wovm = new WorkOrdersViewModel();
        /// <summary>
        /// This is static, so every instance of this page shares the stripe toggle, and a new
        /// search never resets it.
        /// </summary>
        static Boolean IsRowEven = false;
        public WorkOrderPage()
        {
            InitializeComponent();
            this.BindingContext = wovm;
            Overlay.IsVisible = true;
        }

        async Task GetWOAsync(string crn_num, string CName)
        {
            if (string.IsNullOrWhiteSpace(crn_num) || string.IsNullOrWhiteSpace(CName))
            {
                await DisplayAlert("Error", "Please enter Company name and CRN#", "OK");
                return;
            }

            // A HeightRequest of -1 sizes the stack to its content, and the 0 set afterwards
            // collapses it again.
            WorkorderActivityStack.HeightRequest = -1;
            WorkorderActivityStack.IsVisible = true;
            WorkorderActivity.IsRunning = true;

            await wovm.Send(crn_num, CName);

            Heading.IsVisible = wovm.WorkOrders.Count > 0 ? true : false;
            WorkorderActivityStack.IsVisible = false;
            WorkorderActivity.IsRunning = false;
            WorkorderActivityStack.HeightRequest = 0;
            // The overlay is hidden after every finished search, even one that returned no orders.
            Overlay.IsVisible = false;
            Overlay.HeightRequest = 0;
        }

        async void Button_Clicked(Object sender, EventArgs e)
        {
            wovm.WorkOrders.Clear();
            await GetWOAsync(CRNNumber.Text, CName.Text);
        }

        void filter_Clicked(Object sender, EventArgs e)
        {
            Overlay.IsVisible = !Overlay.IsVisible;
            if (Overlay.IsVisible)
            {
                Overlay.HeightRequest = -1;
            }
            else
            {
                Overlay.HeightRequest = 0;
            }
        }

        async void WorkorderView_ItemSelected(object sender, SelectedItemChangedEventArgs e)
        {
            var woNumber = e.SelectedItem as Workorder;

            await Navigation.PushAsync(new WorkorderDetail
            {
                SelectedWorkOrder = woNumber,
                BindingContext = woNumber 
            });
        }

        async void WorkorderView_ItemAppearing(object sender, ItemVisibilityEventArgs e)
        {
            var item = e.Item as Workorder;
            // A list with fewer than ten orders never triggers a further fetch.
            if(wovm.WorkOrders.Count < 10)
            {
                return;
            }
            //Check if last element of list is appearing.
            var ItemIndex = wovm.WorkOrders.IndexOf(item);
            if(ItemIndex + 1 < wovm.WorkOrders.Count)
            {
                return;
            }

            await GetWOAsync(CRNNumber.Text, CName.Text);
            // ItemIndex was read before the fetch, so the list scrolls to the row that was last at
            // that time.
            WorkorderView.ScrollTo(wovm.WorkOrders[ItemIndex], ScrollToPosition.Start, true);

        }

        void WorkorderView_Refreshing(Object sender, EventArgs e )
        {
            WorkorderView.EndRefresh();
            // The pull-to-refresh indicator stops at once, and GetWOAsync's own spinner shows
            // progress instead.
            Button_Clicked(null, null); 
        }
        void ViewCell_Appearing(Object sender, EventArgs e)
        {
            if (IsRowEven == true)
            {
                ViewCell row = (ViewCell)sender;
                if (row.View != null)
                {
                    row.View.BackgroundColor = Color.LightGray;
                }
            }

            // The toggle flips on each cell appearance, so every second cell to appear is shaded
            // light gray.
            IsRowEven = !IsRowEven;
        }
    }
}
