/*
 * Searches sales orders by customer name and PO number and shows them in a list bound to one
 * observable collection. An overlay holds the inputs and starts visible. The search button,
 * pull-to-refresh and reaching the last list item all call GetSOAsync, which checks both fields,
 * fetches from the service and refills the collection while a spinner runs.
 */
using ERP.Models;
using ERP.Services;
using System;
using System.Collections.ObjectModel;
using System.Linq;
using System.Threading.Tasks;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class SalesOrderPage : ContentPage
    {
        public SalesorderService sos = new SalesorderService();
        public ObservableCollection<Salesorder> salesorders = new ObservableCollection<Salesorder>();
        public SalesOrderPage()
        {
            InitializeComponent();
            // The source is bound once, so later Clear and Add calls update the list directly.
            SalesorderView.ItemsSource = salesorders;
            Overlay.IsVisible = true;
        }
        void Filter_Clicked(object sender, System.EventArgs e) =>
            Overlay.IsVisible = !Overlay.IsVisible;

        void SalesorderView_ItemSelected(object sender, SelectedItemChangedEventArgs e)
        {
        }
        private async Task GetSOAsync(string cname,string po_num)
        {
            Overlay.IsVisible = false;
            SalesorderActivityStack.IsVisible = true;
            SalesorderActivity.IsRunning = true;
            // Both fields are required. If one is missing, the overlay stays hidden after the
            // alert.
            if (string.IsNullOrWhiteSpace(cname) || string.IsNullOrWhiteSpace(po_num))
            {
                await DisplayAlert("Error", "Please Enter company name and PO#", "OK");
                SalesorderActivityStack.IsVisible = false;
                SalesorderActivity.IsRunning = false;
                return;
            }
            
                var result = (await sos.GetSalesOrders(cname, po_num));
                // Clearing first means each fetch replaces the list rather than appending to it.
                salesorders.Clear();
                foreach (var so in result)
                { salesorders.Add(so); }
            
            SalesorderActivityStack.IsVisible = false;
            SalesorderActivity.IsRunning = false;
        }

        private async void Button_Clicked(object sender, System.EventArgs e)
        {
            salesorders.Clear();
            await GetSOAsync(cname.Text, po_num.Text);
        }
       
        private async void SalesorderView_ItemAppearing(object sender, ItemVisibilityEventArgs e)
        {
            var item = e.Item as Salesorder;
            int ItemIndex = salesorders.IndexOf(item);
            // Fetches only when the last item appears and at least 10 are loaded. With 10 items,
            // index 9 gives 10 < 10 false, so it fetches, while index 5 gives 6 < 10 and returns.
            if (ItemIndex + 1 < salesorders.Count || salesorders.Count < 10)
            {
                //less that 10 items means there is no more to fetch
                //or there is more items on the queue we can skip it           
                return;
            }
            await GetSOAsync(cname.Text, po_num.Text);
            SalesorderView.ScrollTo(salesorders[ItemIndex], ScrollToPosition.End, true);
        }

        private void SalesorderView_Refreshing(object sender, EventArgs e)
        {
            // Ends the pull indicator right away, and the activity spinner shows the reload
            // instead.
            SalesorderView.EndRefresh();
            Button_Clicked(null, null);
        }

    }
}
