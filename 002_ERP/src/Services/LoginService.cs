/*
 * Defines the exception that CheckInAPI throws when a request gets HTTP 401. Also defines a login
 * service that passes a username and password to a LoginAPI instance and returns its credential
 * result unchanged.
 */
using ERP.API;
using ERP.Models;
using Newtonsoft.Json;
using System;
using System.Threading.Tasks;
using Xamarin.Forms;
using Xamarin.Forms.Internals;

namespace ERP.Services
{
    [Serializable]
    public class TokenExpiredException : Exception
    {

        public TokenExpiredException()
        {
        }
        public TokenExpiredException(string message) : base(message)
        {
            
        }
    }

    public class LoginService
    {
        private LoginAPI lapi = new LoginAPI();

        public async Task<LoginCredential> LoginAsync(string username, string password)
        {
            return await lapi.Login(username,password);
        }
    }
}
