/*
 * Sends form posts to the ERP REST server and turns the JSON replies into models. A caller's form
 * fields pass through FormContent, which adds the session values stored in the application
 * properties. The form is then posted to the server address plus an endpoint name, and the reply
 * is deserialized with the shared JSONSettings. CheckInAPI follows this path for the check-in
 * endpoints; any exception inside its methods ends in a null result.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;
using Xamarin.Forms;

namespace ERP.API
{
    public abstract class BaseAPI
    {
        /// <summary>
        /// The REST server's address: the ERP_API_URL environment variable, else the server on this machine.
        /// </summary>
        public static string ServerAddress = Environment.GetEnvironmentVariable("ERP_API_URL") ?? "http://127.0.0.1:5080/Restapi/";
        /// <summary>
        /// Endpoint names are appended directly to this address, e.g. the default plus
        /// "CheckInOut", so a configured address must end with a slash.
        /// </summary>
        public string BaseAddress { get { return ServerAddress; } }
        /// <summary>
        /// Every call shares these settings: null values are skipped, JSON fields with no matching
        /// member are ignored instead of failing, and dates use the given fixed format.
        /// </summary>
        public static JsonSerializerSettings JSONSettings = new JsonSerializerSettings()
        {
            NullValueHandling = NullValueHandling.Ignore,
            MissingMemberHandling = MissingMemberHandling.Ignore,
            DateFormatString = "yyyy-MM-dd HH:mm:ss"
        };

        /// <summary>
        /// These getters read session values from Application.Current.Properties on each access. A
        /// key that was never stored makes the indexer throw, and a stored value that is not a
        /// string reads as null.
        /// </summary>
        public string UserName { get { return Application.Current.Properties["UserName"] as string; } }
        public string UserType { get { return Application.Current.Properties["UserType"] as string; } }
        public string SiteId { get { return Application.Current.Properties["SiteId"] as string; } }

        public string RecNum { get { return Application.Current.Properties["RecNum"] as string; } }
        public string UserRole { get { return Application.Current.Properties["UserRole"] as string; } }
        public string Token { get { return Application.Current.Properties["Token"] as string; } }
        public string Department { get { return Application.Current.Properties["Department"] as string; } }

        public string EmployeeId { get { return Application.Current.Properties["EmployeeId"] as string; } }

        /// <summary>
        /// The dictionary is built anew on each read. The userid key repeats the user name, and
        /// these nine keys are the ones FormContent adds to every post.
        /// </summary>
        public Dictionary<string, string> UserDictionary
        {
            get
            {
                Dictionary<string, string> dictionary = new Dictionary<string, string>();

                dictionary.Add("username", UserName);
                dictionary.Add("userid", UserName);
                dictionary.Add("recnum", RecNum);
                dictionary.Add("siteid", SiteId);
                dictionary.Add("usertype", UserType);
                dictionary.Add("userrole", UserRole);
                dictionary.Add("token", Token);
                dictionary.Add("department",Department);
                dictionary.Add("employeeid", EmployeeId);

                return dictionary;
            }
        }
        /// <summary>
        /// Each read creates a new client, which the API methods dispose with a using block.
        /// </summary>
        public HttpClient Client
        {
            get
            {
                return new HttpClient();
            }
        }

        /// <summary>
        /// Adds the session fields into the caller's own dictionary, so that dictionary is changed.
        /// Dictionary.Add throws if the caller already used one of those keys, such as token.
        /// </summary>
        public FormUrlEncodedContent FormContent(Dictionary<string, string> formdictionary)
        {
            foreach (var item in UserDictionary)
            {
                formdictionary.Add(item.Key, item.Value);
            }
            return new FormUrlEncodedContent(formdictionary);
        }
    }


    public class CheckInAPI : BaseAPI
    {
        /// <summary>
        /// Posts the requested status (0 out, 1 in, 2 break, as CheckInOut reads it) with the
        /// session fields to the CheckInOut endpoint. It returns the state the server replies with,
        /// or null if anything fails.
        /// </summary>
        public async Task<Models.CheckInOut> CheckInCheckOut(int Status)
        {
            try
            {
                using (HttpClient client = Client)
                {

                    Dictionary<string, string> formdict = new Dictionary<string, string>();

                    formdict.Add("status", Status.ToString());

                    FormUrlEncodedContent formcontent = FormContent(formdict);

                    HttpResponseMessage response = await client.PostAsync(BaseAddress + "CheckInOut", formcontent);

                    // Only 401 is singled out; any other status code goes on to have its body
                    // deserialized.
                    if (response.StatusCode == System.Net.HttpStatusCode.Unauthorized)
                        throw new Services.TokenExpiredException("Authentication Failed");

                    string myResponse = await response.Content.ReadAsStringAsync();


                    return JsonConvert.DeserializeObject<Models.CheckInOut>(myResponse, JSONSettings);
                }
            }
            catch (Exception ex)
            {
                // Network errors, parse errors and the exception thrown above all end here, so
                // callers must treat null as failure.
                return null;
            }
        }

        /// <summary>
        /// Follows the same flow as CheckInCheckOut but sends only the session fields, to
        /// GetCheckInStatus, to read the current state.
        /// </summary>
        internal async Task<Models.CheckInOut> CheckStatusAsync()
        {
            try
            {
                using (HttpClient client = Client)
                {

                    Dictionary<string, string> formdict = new Dictionary<string, string>();

                    FormUrlEncodedContent formcontent = FormContent(formdict);

                    HttpResponseMessage response = await client.PostAsync(BaseAddress + "GetCheckInStatus", formcontent);

                    if (response.StatusCode == System.Net.HttpStatusCode.Unauthorized)
                        throw new Services.TokenExpiredException("Authentication Failed");

                    string myResponse = await response.Content.ReadAsStringAsync();


                    return JsonConvert.DeserializeObject<Models.CheckInOut>(myResponse, JSONSettings);
                }
            }
            catch (Exception ex)
            {
                return null;
            }
        }
    }    
}
