/*
 * Forwards check-in calls to one CheckInAPI instance. Results pass through unchanged, so a failed
 * request reaches the caller as null.
 */
using ERP.API;
using ERP.Models;
using Newtonsoft.Json;
using System;
using System.Threading.Tasks;
using Xamarin.Forms;

namespace ERP.Services
{
    public class CheckInOutService

    {
        public CheckInAPI checkinapi = new CheckInAPI();
        public async Task<CheckInOut> CheckInOut(int Status)
        {

            return await checkinapi.CheckInCheckOut(Status);
        }


        internal async Task<CheckInOut> CheckStatusAsync()
        {
            return await checkinapi.CheckStatusAsync();
        }
    }
}
