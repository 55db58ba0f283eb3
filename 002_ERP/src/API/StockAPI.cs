/*
 * Fetches the stock report for one CRN. The value is form-encoded through the base class's
 * FormContent and posted to getStockReport under BaseAddress. The JSON reply is read into a
 * StockReport with the shared JSONSettings.
 */
using ERP.Models;
using ERP.Services;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;

namespace ERP.API
{
    public class StockAPI : BaseAPI
    {
        /// <summary>
        /// Posts the CRN with the session fields and returns the stock rows and their totals, or
        /// null on any failure.
        /// </summary>
        public async Task<StockReport> GetStockReport(string CRN)
        {
            try
            {
                using (var client = Client)
                {
                    Dictionary<string, string> contentparams = new Dictionary<string, string>();
                    // A null CRN is sent as an empty string, so the form always carries a crn key.
                    contentparams.Add("crn", CRN ?? "");
                    FormUrlEncodedContent content = this.FormContent(contentparams);
                    HttpResponseMessage response = await client.PostAsync(this.BaseAddress + "getStockReport", content);
                    if (response.StatusCode == System.Net.HttpStatusCode.Unauthorized)
                    {
                        throw new TokenExpiredException("Authentication Failed");
                    }
                    var stringContent = await response.Content.ReadAsStringAsync();
                    // An empty body deserializes to null, while malformed JSON throws and ends in
                    // the catch below.
                    return JsonConvert.DeserializeObject<StockReport>(stringContent, JSONSettings);
                }
            }
            catch (Exception ex)
            {
                return null;
            }
        }
    }
}
