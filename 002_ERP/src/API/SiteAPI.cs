using ERP.ViewModels;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;

namespace ERP.API
{
    /// <summary>
    /// Company names and registration; both are called before login, so no session fields are sent.
    /// </summary>
    public class SiteAPI : BaseAPI
    {
        /// <summary>
        /// Returns the company names a user can register with, or null on any failure.
        /// </summary>
        public async Task<List<string>> GetSiteNames()
        {
            try
            {
                using (var client = Client)
                {
                    var content = new FormUrlEncodedContent(new Dictionary<string, string>());
                    HttpResponseMessage response = await client.PostAsync(this.BaseAddress + "getSiteNames", content);
                    var stringContent = await response.Content.ReadAsStringAsync();
                    return JsonConvert.DeserializeObject<List<string>>(stringContent, JSONSettings);
                }
            }
            catch (Exception ex)
            {
                return null;
            }
        }

        /// <summary>
        /// Posts the registration form; true only when the server answers true.
        /// </summary>
        public async Task<bool> Register(RegistrationViewModel rvm)
        {
            try
            {
                using (var client = Client)
                {
                    var content = new FormUrlEncodedContent(new Dictionary<string, string>
                    {
                        { "username", rvm.UserName ?? "" },
                        { "password", rvm.Password ?? "" },
                        { "name", rvm.Name ?? "" },
                        { "mailid", rvm.MailId ?? "" },
                        { "phonenumber", rvm.PhoneNumber ?? "" },
                        { "company", rvm.SelectedCompany ?? "" }
                    });
                    HttpResponseMessage response = await client.PostAsync(this.BaseAddress + "register", content);
                    var stringContent = await response.Content.ReadAsStringAsync();
                    return JsonConvert.DeserializeObject<bool>(stringContent, JSONSettings);
                }
            }
            catch (Exception ex)
            {
                return false;
            }
        }
    }
}
