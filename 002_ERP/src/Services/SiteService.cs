using ERP.API;
using ERP.Models;
using ERP.ViewModels;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace ERP.Services
{
    /// <summary>
    /// Company list and user registration calls against the site API.
    /// </summary>
    public class SiteService
    {

        SiteAPI sapi = new SiteAPI();

        public async Task<List<string>> GetCompanyNames()
        {
            List<string> sites = await sapi.GetSiteNames();


            return sites;
        }

        /// <summary>
        /// True only when the API reports the registration succeeded.
        /// </summary>
        internal async  Task<bool> Register(RegistrationViewModel rvm)
        {
          bool isRegistered = await sapi.Register(rvm);

            return isRegistered;
            
        }
    }
}
