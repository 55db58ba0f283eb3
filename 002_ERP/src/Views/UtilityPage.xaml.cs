/*
 * Xamarin.Forms page whose event handler pushes a new CheckinPage onto the navigation stack each
 * time it fires.
 */
using System;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UtilityPage : ContentPage
    {
        public UtilityPage()
        {
            InitializeComponent();
        }
        async void TapGestureRecognizer_Tapped(object sender, EventArgs e)
        {
            // Each call creates a fresh CheckinPage, so repeated events stack separate instances.
            await Navigation.PushAsync(new CheckinPage());
        }
    }
}
