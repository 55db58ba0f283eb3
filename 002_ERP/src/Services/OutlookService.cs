/*
 * Passes a prn and trigger to an OutlookAPI instance and returns its Outlook report as is.
 */
using ERP.API;
using Newtonsoft.Json;
using System;
using System.Threading.Tasks;

namespace ERP.Services
{
    public class OutlookService
    {
        OutlookAPI outlookAPI = new OutlookAPI();
        internal async Task<Models.Outlook> GetOutlookReport(string prn, string trigger)
        {
            return await outlookAPI.GetOutlookReport(prn, trigger);
        }
    }
}
