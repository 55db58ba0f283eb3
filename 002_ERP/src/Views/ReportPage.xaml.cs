using System;
using System.Threading.Tasks;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    /// <summary>
    /// This class is used to display the reports
    /// </summary>
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class ReportPage : ContentPage
    {
        //Constructor
        public ReportPage()
        {
            InitializeComponent();
        }
        //This method is used to insert animation to the page
        protected override async void OnAppearing()
        {
            await OutlookStack.RotateTo(360, 200, Easing.SinInOut);
            await StockStack.RotateTo(360, 200, Easing.SinInOut);
        }
        //This method is used to navigate to other page
        async void TapGestureRecognizer_Tapped(object sender, EventArgs e)
        {
            StackLayout sl = sender as StackLayout;
            if (OutlookStack == sl) await Navigation.PushAsync(new OutlookPage());
            else if (StockStack == sl) await Navigation.PushAsync(new StockPage());
        }
    }
}
