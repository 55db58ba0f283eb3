/*
 * Holds the registration form fields and the company list for a picker. The constructor shows a
 * single placeholder entry. Init replaces it with the server's names in sorted order, and Register
 * sends this whole view model to SiteService.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Runtime.CompilerServices;

namespace ERP.ViewModels
{
    public class RegistrationViewModel : BaseViewModel
    {
        public string UserName { get; set; }
        public string Password { get; set; }
        public string Name { get; set; }
        public string MailId { get; set; }
        public string PhoneNumber { get; set; }
        public string SelectedCompany { get; set; }
       
        Services.SiteService ss = new Services.SiteService();
        private List<string> company;
        public RegistrationViewModel()
        {
            Title = "Login";
           
            List<string> companylist = new List<string>();
            companylist.Add("Choose Company");
            Company = companylist;

        }
        internal async Task Init()
        {
            var companylist = await ss.GetCompanyNames();
           // OrderBy uses the default string comparer, which follows the current culture. A null
           // list from the service would make this call throw.
           List<string> sortedcompanylist = companylist.OrderBy(p=>p).ToList();
            Company = sortedcompanylist;


        }
        /// <summary>
        /// Only assigning a new list raises the change event, which is why Init builds and assigns
        /// a fresh list instead of editing this one.
        /// </summary>
        public List<string> Company
        {
            get { return company; }
            set { SetProperty(ref company, value); }
        }

        internal async Task <bool> Register()
        {
            return await ss.Register(this);

        }
    }
}
