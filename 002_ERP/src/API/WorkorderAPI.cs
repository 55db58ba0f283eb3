/*
 * Fetches one page of work orders. The CRN, company name and page index are form-encoded through
 * the base class's FormContent and posted to getWorkOrders under BaseAddress. The JSON reply is
 * read into a list of Workorder. Any exception, a failed request included, yields null instead of
 * a list.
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
    public class WorkorderAPI : BaseAPI
    {
        /// <summary>
        /// Posts the CRN, company name and page number (0-based, ten a page) with the session
        /// fields and returns that page of work orders, or null on any failure.
        /// </summary>
        public async Task<List<Workorder>> GetWorkOrder(string crn, string cname, int page)
        {
            try
            {
                using (var client = Client)
                {
                    Dictionary<string, string> contentparams = new Dictionary<string, string>();
                    // Null strings are sent empty, so the form always carries all three keys; page
                    // goes as its plain integer text, e.g. 2 becomes "2".
                    contentparams.Add("crn", crn ?? "");
                    contentparams.Add("cname", cname ?? "");
                    contentparams.Add("page", page.ToString());
                    FormUrlEncodedContent content = this.FormContent(contentparams);
                    HttpResponseMessage response = await client.PostAsync(this.BaseAddress + "getWorkOrders", content);
                    if (response.StatusCode == System.Net.HttpStatusCode.Unauthorized)
                    {
                        throw new TokenExpiredException("Authentication Failed");
                    }
                    var stringContent = await response.Content.ReadAsStringAsync();
                    return JsonConvert.DeserializeObject<List<Workorder>>(stringContent, JSONSettings);
                }
            }
            catch (Exception ex)
            {
                return null;
            }
        }
    }
}
