/*
 * Implements the login screen, with a LoginViewModel as its binding context. Building the page
 * resets the stored login flag to false. A click sends the view model's user name and password to
 * LoginService, saves the returned credential fields in Application.Current.Properties and then
 * opens MainPage or shows the error label.
 */
using ERP.Models;
using ERP.Services;
using ERP.ViewModels;
using Newtonsoft.Json;
using System;
using System.Threading.Tasks;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class LoginPage : ContentPage
    {
        /// <summary>
        /// LoginButton_Clicked reads UserName and Password from this view model when the user logs
        /// in.
        /// </summary>
        public LoginViewModel lvm { get; set; }

        public LoginPage()
        {
            InitializeComponent();
            lvm = new LoginViewModel();
            BindingContext = lvm;
            // Passing null credentials sets IsLoggedIn to false and clears UserName each time the
            // page is built.
            SetLoginProperties(false,null);
        }

        /// <summary>
        /// Returns the IsLoggedIn value held in memory, which is true only when credentials carry a
        /// non-empty Token.
        /// </summary>
        private bool SetLoginProperties(bool IsFromLogin,LoginCredential credentials)
        {
            if (!IsFromLogin)
            {

                if (!Application.Current.Properties.ContainsKey("IsLoggedIn"))
                {
                    Application.Current.Properties.Add("IsLoggedIn", false);
                }
                else
                {
                    Application.Current.Properties["IsLoggedIn"] = false;
                }
            }
          
            

            // A null result or an empty Token counts as a failed login.
            if (credentials != null && !string.IsNullOrEmpty(credentials.Token))
            {
                Application.Current.Properties["IsLoggedIn"] = true;
                Application.Current.Properties["UserName"] = credentials.UserName;
                Application.Current.Properties["UserType"] = credentials.UserType;
                Application.Current.Properties["SiteId"] = credentials.SiteId;
                Application.Current.Properties["RecNum"] = credentials.RecNum;
                Application.Current.Properties["UserRole"] = credentials.UserRole;
                Application.Current.Properties["Token"] = credentials.Token;
                Application.Current.Properties["Department"] = credentials.Department;
                Application.Current.Properties["EmployeeId"] = credentials.Employee;
            }
            else
            {
                Application.Current.Properties["IsLoggedIn"] = false;
                Application.Current.Properties["UserName"] = "";
            }
            // The save is not awaited, so the return value comes from the in-memory dictionary.
            Application.Current.SavePropertiesAsync();
            // The cast holds because every branch above stores a bool under IsLoggedIn.
            return (bool)Application.Current.Properties["IsLoggedIn"];
        }

        /// <summary>
        /// Clicked invokes it without awaiting, so an exception from LoginAsync is not caught here.
        /// </summary>
        private async void LoginButton_Clicked(object sender, EventArgs e)
        {
            messageLabel.IsVisible = false;
            LoginActivityStack.IsVisible = true;
            LoginActivity.IsRunning = true;
            // -1 lets the indicator size itself; after the login, 0 collapses it again.
            LoginActivity.HeightRequest = -1;

            LoginService loginService = new LoginService();
            var credentials = await loginService.LoginAsync(lvm.UserName, lvm.Password);

            // Passing true skips the reset step, so only the credential check sets the flag.
            var  isLogged = SetLoginProperties(true,credentials);

            // The indicator is hidden for both success and failure before the branch below.
            LoginActivityStack.IsVisible = false;
            LoginActivity.IsRunning = false;
            LoginActivity.HeightRequest = 0;

            if (isLogged)
            {
                App.SetMainPage(new MainPage());
            }
            else
            {
                messageLabel.IsVisible = true;
            }
        }

        private void TapGestureRecognizer_Tapped_Registration(object sender, EventArgs e)
        {
            // The push is not awaited, and it adds RegistrationPage to this page's navigation
            // stack.
            Navigation.PushAsync(new RegistrationPage());
        }
    }
}
