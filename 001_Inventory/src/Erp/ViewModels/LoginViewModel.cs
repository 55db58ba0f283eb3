/*
 * Backs the login screen: it holds the typed credentials, an error message and a logo, and exposes
 * commands to log in or leave. LoginAsync sends the credentials through DataService and shows an
 * error text when no user comes back. Otherwise it copies the user's name, token and id into the
 * app object, saves them and sends the message that opens the loading page. Exit instead sends the
 * message for the welcome page. Both paths check IsBusy first, so a press while a login is running
 * returns at once.
 */
using Erp.Models;
using System;
using System.IO;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    public class LoginViewModel : BaseViewModel
    {
        #region attributes
        string userName = "";
        string password = "";
        string errorText = "";
        bool showErrorText;
        ImageSource logoPhotoSource;
        #endregion attributes

        #region properties
        public string UserName
        {
            get { return userName; }
            set
            {
                if (userName == value)
                {
                    return;
                }

                userName = value;
                OnPropertyChanged(nameof(UserName));
            }
        }
        public string Password
        {
            get { return password; }
            set
            {
                if (password == value)
                {
                    return;
                }

                password = value;
                OnPropertyChanged(nameof(Password));
            }
        }
        public string ErrorText
        {
            get { return errorText; }
            set
            {
                if (errorText == value)
                {
                    return;
                }

                errorText = value;
                OnPropertyChanged(nameof(ErrorText));
            }
        }
        public bool ShowErrorText
        {
            get => showErrorText;
            set
            {
                if (showErrorText == value)
                {
                    return;
                }

                showErrorText = value;
                OnPropertyChanged(nameof(ShowErrorText));
            }
        }
        public ImageSource LogoPhotoSource
        {
            get => logoPhotoSource;
            set
            {
                if (logoPhotoSource == value)
                {
                    return;
                }

                logoPhotoSource = value;
                OnPropertyChanged(nameof(LogoPhotoSource));
            }
        }

        #endregion properties

        #region commands
        public ICommand LoginCommand { get; }
        public ICommand ExitCommand { get; }
        #endregion commands

        #region constructor
        public LoginViewModel()
        {
            Title = "Login";

            // The async lambda lets the command await LoginAsync; the IsBusy guard inside keeps a
            // repeated tap from starting a second request.
            LoginCommand = new Command(async () => await LoginAsync());
            ExitCommand = new Command(Exit);

            //Set login logo
            try
            {
                // Result blocks the constructor until the first Company row is read. The logo is
                // decoded from base64 only when the image source opens its stream, and any query
                // exception leaves LogoPhotoSource null.
                Company c = DbConnection.Table<Company>().FirstOrDefaultAsync().Result;
                if (c?.Logo != null)
                    LogoPhotoSource = ImageSource.FromStream(() =>
                    {
                        return new MemoryStream(Convert.FromBase64String(c.Logo));
                    });
            }
            catch (Exception ex)
            {
                //welcome page doesn't appear if there's no company saved (first login) so it's impossible to get to this error
            }
        }
        #endregion constructor

        public void Exit()
        {
            if (IsBusy) return; //don't try to launch another login if it's already loading

            try
            {
                // MessagingCenter.Send calls its subscribers synchronously, so IsBusy is set only
                // for the duration of that call.
                IsBusy = true;
                MessagingCenter.Send<object>(this, App.EVENT_LAUNCH_WELCOME_PAGE);
            }
            catch (Exception ex)
            {
                //don't show error if they press exit befor the process ends
            }
            finally
            {
                IsBusy = false;
            }
        }
        private async Task LoginAsync()
        {
            if (IsBusy) return; //don't try to launch another login if it's already loading

            try
            {
                IsBusy = true;
                ShowErrorText = false; //remove the error text every time the user tries to login

                LoggedUser loggedUser = await DataService.LoginAsync(UserName, Password); //we try to login with the credentials

                if (loggedUser == null) //null: invalid credentials
                {
                    ShowErrorText = true;
                    ErrorText = $"El nombre de usuario y/o la contraseña son incorrectos";
                    return;
                }

                //valid credentials
                app.IsLoggedIn = true;
                // All four values are assigned before SavePropertiesAsync, so the saved properties
                // include this login's name, token and id.
                app.UserName = loggedUser.NombreCompleto;
                app.Token = loggedUser.Token;
                app.UserID = loggedUser.Id;
                await app.SavePropertiesAsync();

                MessagingCenter.Send<object>(this, App.EVENT_LAUNCH_LOADING_PAGE); //launch loading page
            }
            catch (Exception ex)
            {
                // Any exception from the login call or from saving properties is shown as an alert
                // with its message, and the loading page is not launched.
                await Application.Current.MainPage.DisplayAlert("Atención!", ex.Message, "Ok");
            }
            finally //to prevent hang
            {
                IsBusy = false;
            }
        }
    }
}
