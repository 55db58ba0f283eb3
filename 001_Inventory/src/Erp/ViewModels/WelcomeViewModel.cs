/*
 * Activates the app from a company code typed on the welcome screen. GetCompanyAsync asks the
 * server for the company; on success it stores the API base URL and the activated flag in the app,
 * saves the properties, creates the local tables and only then sends the message that opens the
 * login page. A reply with Id 0 counts as a wrong code.
 */
using System;
using System.Threading.Tasks;
using System.Windows.Input;
using Erp.Models;
using Erp.Services;
using Xamarin.Forms;


namespace Erp.ViewModels
{
    public class WelcomeViewModel : BaseViewModel
    {
        #region Properties

        private string code;
        private string errorText;
        private bool showErrorText;

        #endregion

        #region Commands

        public ICommand GetCompanyCommand { get; }

        #endregion

        #region Constructors

        public WelcomeViewModel()
        {
            GetCompanyCommand = new Command(async () => await GetCompanyAsync());
        }

        #endregion

        #region Getters and setters

        public string Code
        {
            get => code;
            set
            {
                if (code == value) return;
                code = value;
                OnPropertyChanged();
            }
        }

        public string ErrorText
        {
            get => errorText;
            set
            {
                if (errorText == value) return;
                errorText = value;
                OnPropertyChanged();
            }
        }

        public bool ShowErrorText
        {
            get => showErrorText;
            set
            {
                if (showErrorText == value) return;
                showErrorText = value;
                OnPropertyChanged();
            }
        }
        #endregion

        #region Methods

        private async Task GetCompanyAsync()
        {
            if (IsBusy) return;

            try
            {
                IsBusy = true;

                // Hides the error from any previous attempt before a new one starts.
                this.ShowErrorText = false;

                Company company = await DataService.GetCompanyAsync(Code);

                // Id 0 is the not-found reply; the error text is shown and nothing is saved.
                if (company.Id == 0)
                {
                    this.ShowErrorText = true;
                    this.ErrorText = "Código incorrecto";
                    IsBusy = false;
                    return;
                }

                var appProperties = (App)Application.Current;
                appProperties.ServerUrl = "http://api" + company.Url + "/api/";
                appProperties.IsActivated = true;
                // Properties are saved before the tables are created, so if CreateAllTables
                // throws, the saved values stay but the login message is not sent.
                await appProperties.SavePropertiesAsync();
                await DataService.CreateAllTables();
                                
                MessagingCenter.Send<object>(this, Erp.App.EVENT_LAUNCH_LOGIN_PAGE);

            }
            catch (Exception ex)
            {
                // Exceptions show their own message in an alert while ShowErrorText stays false.
                await Application.Current.MainPage.DisplayAlert("Atención!", ex.Message, "Ok");
            }
            finally
            {
                IsBusy = false;
            }
        }

        #endregion

    }
}
