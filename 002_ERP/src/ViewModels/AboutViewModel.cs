/*
 * Sets the About title and a command that opens a fixed web page on the device when it is invoked.
 */
using System;
using System.Windows.Input;
using Xamarin.Forms;

namespace ERP.ViewModels
{
    public class AboutViewModel : BaseViewModel
    {
        public AboutViewModel()
        {
            Title = "About";
            OpenWebCommand = new Command(() => Device.OpenUri(new Uri("https://talmedex.example")));
        }

        public ICommand OpenWebCommand { get; }
    }
}
