/*
 * Holds the Outlook report that a page binds to, starting with an empty one. Send fetches a report
 * for a prn and trigger and replaces the whole object, which raises one change event. Whatever the
 * service returns, including null, becomes the new value.
 */
using ERP.Models;
using ERP.Services;
using Newtonsoft.Json;
using System;
using System.Threading.Tasks;
using Xamarin.Forms;

namespace ERP.ViewModels
{
    public class OutlookViewModel : BaseViewModel
    {
        
        private Outlook outlookreport;
        OutlookService outlookService = new OutlookService();


        public OutlookViewModel()
        {
            OutlookReport = new Outlook();

        }

        public Outlook OutlookReport
        {
            get { return outlookreport; }

            set { SetProperty(ref outlookreport, value); }
        }


        public async Task Send(string _prn, string _trigger)
        {
           
            OutlookReport = await outlookService.GetOutlookReport(_prn, _trigger);
        }
    }
}
