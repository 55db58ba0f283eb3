/*
 * Holds the login form fields as plain auto-properties, so edits raise no change events. UserName
 * and Password start as empty strings, and Token starts as null.
 */
using System.Runtime.CompilerServices;

namespace ERP.ViewModels
{
    public class LoginViewModel : BaseViewModel
    {
        public string UserName { get; set; }
        public string Password { get; set; }
        public string Token { get; set; }

        public LoginViewModel()
        {
            Title = "Login";
            UserName = "";
            Password = "";
        }
    }
}
