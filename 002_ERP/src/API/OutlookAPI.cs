/*
 * Fetches an outlook report by posting crn and ftrigger as form fields, built by the base class's
 * FormContent, to getOutlookReport and deserializing the JSON reply into an Outlook using the
 * shared JSONSettings.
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
    public class OutlookAPI : BaseAPI
    {

        public async Task<Outlook> GetOutlookReport(string CRN, string ftrigger)
        {
            try
            {
                using (var client = Client)
                {
                    FormUrlEncodedContent content = null;
                    // A null or empty CRN is sent as an empty string, so the crn field is always
                    // in the form.
                    if (string.IsNullOrEmpty(CRN))
                    {
                        CRN = "";
                    }
                    Dictionary<string, string> contentparams = new Dictionary<string, string>();
                    contentparams.Add("crn", CRN);
                    contentparams.Add("ftrigger", ftrigger);
                    content = this.FormContent(contentparams);
                    HttpResponseMessage response = await client.PostAsync(this.BaseAddress + "getOutlookReport", content);
                    if (response.StatusCode == System.Net.HttpStatusCode.Unauthorized) {
                        throw new TokenExpiredException("Authentication Failed");
                    }
                    var stringContent = await response.Content.ReadAsStringAsync();
                    return JsonConvert.DeserializeObject<Outlook>(stringContent, JSONSettings);
                }
            }
            catch (Exception ex)
            {
                // Every exception ends here, including the TokenExpiredException raised for a 401
                // reply, so callers get null instead of an exception.
                return null;
            }
        }
    }
}
