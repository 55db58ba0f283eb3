/*
 * Wraps a SiteAPI instance. GetCompanyNames returns its list of site names, and Register passes
 * the whole RegistrationViewModel through and returns the API's result.
 */
using ERP.API;
using ERP.Models;
using ERP.ViewModels;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace ERP.Services
{
    public class SiteService
    {

        SiteAPI sapi = new SiteAPI();

        public async Task<List<string>> GetCompanyNames()
        {
            return await sapi.GetSiteNames();
        }

        internal async  Task<bool> Register(RegistrationViewModel rvm)
        {
            return await sapi.Register(rvm);
            
        }
    }
}
