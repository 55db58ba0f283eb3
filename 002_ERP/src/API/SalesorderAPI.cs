/*
 * Fetches sales order lines from the REST server and deserializes the JSON body with the shared
 * JSONSettings.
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
    public class SalesorderAPI : BaseAPI
    {
        /// <summary>
        /// Posts the company name and PO number with the session fields and returns the matching
        /// sales order lines, or null on any failure.
        /// </summary>
        public async Task<List<Salesorder>> GetSalesOrders(string cname, string po_num)
        {
            try
            {
                using (var client = Client)
                {
                    Dictionary<string, string> contentparams = new Dictionary<string, string>();
                    // A null argument is sent as an empty string, so the form always carries both
                    // keys.
                    contentparams.Add("cname", cname ?? "");
                    contentparams.Add("po_num", po_num ?? "");
                    FormUrlEncodedContent content = this.FormContent(contentparams);
                    // The endpoint is appended directly, so BaseAddress must end with a slash.
                    HttpResponseMessage response = await client.PostAsync(this.BaseAddress + "getSalesOrders", content);
                    if (response.StatusCode == System.Net.HttpStatusCode.Unauthorized)
                    {
                        throw new TokenExpiredException("Authentication Failed");
                    }
                    // Statuses other than 401 are still read and parsed; a body that is not a JSON
                    // list makes the deserializer throw, and the catch then returns null.
                    var stringContent = await response.Content.ReadAsStringAsync();
                    return JsonConvert.DeserializeObject<List<Salesorder>>(stringContent, JSONSettings);
                }
            }
            catch (Exception ex)
            {
                return null;
            }
        }
    }
}
