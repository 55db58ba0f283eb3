/*
 * Shows a check-in status and a live clock, both held in a view model bound as the page's
 * BindingContext. Each appearance shows a busy indicator while the status is fetched, then starts
 * a one-second clock timer unless one is already running. Each of the three buttons sends its own
 * code to CheckInOut and stores the returned object in the same property.
 */
using ERP.Models;
using ERP.Services;
using ERP.ViewModels;
using System;

using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class CheckinPage : ContentPage
    {
        public CheckInOutService checkinout = new CheckInOutService();
        public CheckInOutViewModel checkinoutmodel = new CheckInOutViewModel();
        private bool isPageVisible;
        /// <summary>
        /// Keeps a second timer from starting when the page reappears before the running one has
        /// stopped.
        /// </summary>
        private bool isTimerRunning;
        public CheckinPage()
        {
            InitializeComponent();
            BindingContext = checkinoutmodel;
        }

        protected override async void OnAppearing()
        {
            isPageVisible = true;
            CheckInActivityStack.IsVisible = true;
            CheckinActivity.IsRunning = true;
            checkinoutmodel.CheckInObject = await checkinout.CheckStatusAsync();
            CheckinActivity.IsRunning = false;
            CheckInActivityStack.IsVisible = false;
            
            // If the page returns within a second of hiding, the old timer sees isPageVisible true
            // again and keeps running, so no new timer is needed.
            if (isTimerRunning)
                return;
            isTimerRunning = true;
            Device.StartTimer(TimeSpan.FromSeconds(1), () =>
            {
                if (!isPageVisible)
                {
                    isTimerRunning = false;
                    return false;
                }
                checkinoutmodel.CurrentTime = DateTime.Now;
                return true; // True = Repeat again, False = Stop the timer
            });
        }

        protected override void OnDisappearing()
        {
            // The timer reads this flag on its next tick, so it stops up to one second after the
            // page hides.
            isPageVisible = false;
            base.OnDisappearing();
        }

        private async void CheckIn_Clicked(object sender, EventArgs e)
        {
            CheckInActivityStack.IsVisible = true;
            CheckinActivity.IsRunning = true;
            // The result replaces CheckInObject, the same property OnAppearing fills.
            checkinoutmodel.CheckInObject = await checkinout.CheckInOut(1);
            CheckinActivity.IsRunning = false;
            CheckInActivityStack.IsVisible = false;
        }

        private async void Break_Clicked(object sender, EventArgs e)
        {
            CheckInActivityStack.IsVisible = true;
            CheckinActivity.IsRunning = true;
            checkinoutmodel.CheckInObject = await checkinout.CheckInOut(2);
            CheckinActivity.IsRunning = false;
            CheckInActivityStack.IsVisible = false;
        }

        private async void CheckOut_Clicked(object sender, EventArgs e)
        {
            CheckInActivityStack.IsVisible = true;
            CheckinActivity.IsRunning = true;
            checkinoutmodel.CheckInObject = await checkinout.CheckInOut(0);
            CheckinActivity.IsRunning = false;
            CheckInActivityStack.IsVisible = false;
        }
    }
}
