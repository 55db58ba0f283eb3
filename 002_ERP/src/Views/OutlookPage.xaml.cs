/*
 * Xamarin.Forms page that takes a CRN and trigger, requests an outlook report through its view
 * model and shows the summary area only when a report is returned. A filter overlay starts open,
 * the filter button toggles it, and a completed request shows a spinner while it runs and then
 * closes both.
 */
using ERP.ViewModels;
using ERP.Views;
using System;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class OutlookPage : ContentPage
    {

        /// <summary>
        /// The same instance is the binding context and the one Send fills, so bound views see its
        /// report.
        /// </summary>
        OutlookViewModel ovm = new OutlookViewModel();

       

        public OutlookPage()
        {
            
            InitializeComponent();

            Overlay.IsVisible = true;

            BindingContext = ovm;

        }


        async System.Threading.Tasks.Task GetOutlookReport(string CRN, string Trigger)

        {

            // Blank input stops here, before the spinner or overlay change.
            if (string.IsNullOrWhiteSpace(CRN) || string.IsNullOrWhiteSpace(Trigger))
            {
                await DisplayAlert("Error", "Please enter  CRN# and Trigger", "OK");
                return;
            }


            // -1 restores automatic height, and 0 later collapses the stack.
            OutlookActivityStack.HeightRequest = -1;

            OutlookActivityStack.IsVisible = true;

            OutlookActivity.IsRunning = true;
            OutlookActivityStack.IsVisible = true;

            await ovm.Send(CRN, Trigger);
            // Shown only if Send left OutlookReport non-null.
            SummaryAreaOutLine.IsVisible = ovm.OutlookReport == null ? false : true;
            OutlookActivityStack.IsVisible = false;
            OutlookActivity.IsRunning = false;
            OutlookActivityStack.HeightRequest = 0;
            Overlay.IsVisible = false;
            Overlay.HeightRequest = 0;


        }


        void Filter_Clicked(object sender, EventArgs e)
        {
            // Flips visibility, and the height then follows: hidden means height 0.
            Overlay.IsVisible = Overlay.IsVisible == true ? false : true;

            if (Overlay.IsVisible == true)
            {
                Overlay.HeightRequest = -1;
            }
            else
            {
                Overlay.HeightRequest = 0;
            }

        }

        async void Button_Clicked(object sender, EventArgs e)
        {

            await GetOutlookReport(CRNNumber.Text, FTrigger.Text);


        }

    }
}
