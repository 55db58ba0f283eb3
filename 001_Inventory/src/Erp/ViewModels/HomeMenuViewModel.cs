/*
 * Supplies the home menu's title, date, signed-in user details and company logo, and runs logout
 * by clearing the local tables and then signaling the app to show the login page.
 */
using Erp.Models;
using System;
using System.IO;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;

namespace Erp.ViewModels
{
    public class HomeMenuViewModel : BaseViewModel
    {
        ImageSource logoPhotoSource;
        public LoggedUser UserData { get; set; }
        public string UserName { get; set; }
        public int UserID { get; set; }
        public DateTime Today { get; set; }

        public ICommand LogoutCommand { get; }
        public HomeMenuViewModel()
        {
            Title = "Menu";
            // Today, UserName and UserID are copied once at construction and raise no change
            // notifications.
            Today = DateTime.Today;
            LogoutCommand = new Command(async () => await LogoutAsync());
            UserName = app.UserName;
            UserID = app.UserID;
            try
            {
                Company company = DbConnection.Table<Company>().FirstOrDefaultAsync().Result;
                // Only the database read sits inside the try; Base64 decoding runs later, each
                // time the stream factory is invoked, so a malformed logo fails outside this
                // catch.
                if (company?.Logo != null)
                    LogoPhotoSource = ImageSource.FromStream(() => { return new MemoryStream(Convert.FromBase64String(company.Logo)); });
            }
            catch(Exception)
            {
            }            

        }

        public ImageSource LogoPhotoSource
        {
            get => logoPhotoSource;
            set
            {
                if (logoPhotoSource == value)
                    return;
                logoPhotoSource = value;
                OnPropertyChanged(nameof(LogoPhotoSource));
            }
        }

        async Task LogoutAsync()
        {
            // The IsBusy guard drops repeated logout taps while one is running, and finally clears
            // it even after a failure.
            if (IsBusy)
                return;
            try
            {
                IsBusy = true;
                await DataService.CreateAllTables();
                await DataService.DeleteAllTables();
                // Sent only after both table calls succeed; otherwise the exception text is shown
                // in an alert.
                MessagingCenter.Send<object>(this, App.EVENT_LAUNCH_LOGIN_PAGE);
            }
            catch (Exception ex)
            {
                await Xamarin.Forms.Application.Current.MainPage.DisplayAlert("Error", ex.Message, "Ok");
            }
            finally
            {
                IsBusy = false;
            }
        }
    }
}
