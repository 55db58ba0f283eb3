/*
 * Signs a user in by posting a form with the username, password and a fixed site id to the login
 * endpoint, then turns the JSON reply into a LoginCredential.
 */
using ERP.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;

namespace ERP.API
{
    public class LoginAPI : BaseAPI
    {
        public async Task<LoginCredential> Login(string uname, string pwd)
        {
            try
            {
                using (var client = Client)
                {
                    var content = new FormUrlEncodedContent(new[] {
                    new KeyValuePair<string, string>("username", uname),
                    new KeyValuePair<string, string>("password", pwd),
                    new KeyValuePair<string, string>("siteid", "FSI")
                });
                    HttpResponseMessage response = await client.PostAsync(this.BaseAddress + "login", content);
                    var stringContent = await response.Content.ReadAsStringAsync();
                    // The body is deserialized whatever the status code, so an error reply that is
                    // not LoginCredential JSON can throw here.
                    return JsonConvert.DeserializeObject<LoginCredential>(stringContent);
                }
            }
            catch (Exception ex)
            {
                // Any failure in sending, reading or parsing returns null, so callers must check
                // for it.
                return null;
            }
        }
    }
}
