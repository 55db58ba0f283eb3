/*
 * Code-behind for a registration form. The constructor creates a view model and binds the page to
 * it, appearing awaits its Init, and the company picker copies its selected string into it. The
 * button shows a spinner while awaiting Register, then either alerts failure or, on success, makes
 * a login page inside a navigation page the app's main page.
 */
using ERP.ViewModels;
using System;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class RegistrationPage : ContentPage
    {
        public RegistrationViewModel rvm { get; set; }
        public RegistrationPage()
        {
            InitializeComponent();
            // The view model must exist before OnAppearing, which awaits Init on it.
            rvm = new RegistrationViewModel();
            this.BindingContext = rvm;
        }

        protected async override void OnAppearing()
        {
            await rvm.Init();
        }
        async void Button_Clicked(object sender, EventArgs e)
        {
            RegActivityStack.IsVisible = true;
            RegActivity.IsRunning = true;
            bool result= await rvm.Register();
            if(result==false)
            {
                await DisplayAlert("Eror", "Registration Failed", "Cancel");
            }
            else
            {
                await DisplayAlert("Success", "Registration Success. Please login", "OK");
                // Replacing MainPage, rather than pushing a page, leaves no back navigation to
                // this form.
                Application.Current.MainPage = new NavigationPage(new LoginPage() { Title = "Login"});
            }    
            // Runs after either outcome, so the spinner also hides after a failure alert.
            RegActivityStack.IsVisible = false;
            RegActivity.IsRunning = false;
        }

        void Company_SelectedIndexChanged(object sender, EventArgs e)
        {
            var selector = sender as Picker;
            // With no selection or a non-string item, SelectedCompany becomes null.
            rvm.SelectedCompany = selector.SelectedItem as string;
        }
    }
}
