/*
 * Looks up a stock report for a CRN# typed by the user and lets the user show or hide a filter
 * overlay. The overlay starts visible, and a finished lookup hides both it and the busy indicator.
 * The report itself is fetched and held by the shared view model.
 */
using System;
using System.Threading.Tasks;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
using ERP.ViewModels;

namespace ERP.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class StockPage : ContentPage
    {
        /// <summary>
        /// The same instance serves as the binding context and receives the Send call, so fetched
        /// data reaches the bound controls.
        /// </summary>
        private StocksViewModel svm = new StocksViewModel();
        public StockPage()
        {
            InitializeComponent();
            Overlay.IsVisible = true;
            BindingContext = svm;
        }

        private async Task GetStockReport(string CRN)
        {
            if (string.IsNullOrWhiteSpace(CRN))
            {
                await DisplayAlert("Error", "Please enter  CRN#", "OK");
                return;
            }
            // A height request of -1 restores automatic sizing; the stack is set back to 0
            // afterwards to collapse it.
            StockActivityStack.HeightRequest = -1;
            StockActivityStack.IsVisible = true;
            StockActivity.IsRunning = true;

            StockActivityStack.IsVisible = true;

            // Once this completes, the summary outline shows only if StockReport is non-null.
            await svm.Send(CRN);

            // Make changes to UI
            SummaryAreaOutLine.IsVisible = svm.StockReport == null ? false : true;
            StockActivityStack.IsVisible = false;
            StockActivity.IsRunning = false;
            StockActivityStack.HeightRequest = 0;
            Overlay.IsVisible = false;
            Overlay.HeightRequest = 0;
        }
        private async void Button_Clicked(object sender, EventArgs e)
        {
            await GetStockReport(CRNNumber.Text);
        }
        void StockView_Refreshing(object sender, EventArgs e)
        {

        }

        void StockView_ItemAppearing(object sender, ItemVisibilityEventArgs e)
        {

        }

        void StockView_ItemSelected(object sender, SelectedItemChangedEventArgs e)
        {
        }

        void Filter_Clicked(object sender, EventArgs e)
        {
            Overlay.IsVisible = !Overlay.IsVisible;
            if (Overlay.IsVisible)
            {
                // The overlay sizes to its content when shown and collapses to zero height when
                // hidden.
                Overlay.HeightRequest = -1;
            }
            else
            {
                Overlay.HeightRequest = 0;
            }
        }
    }
}
