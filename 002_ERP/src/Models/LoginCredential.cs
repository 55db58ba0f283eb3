/*
 * Holds the fields of a login result. Employee stores the raw value and puts "E" in front on every
 * read, so a stored "42" reads back as "E42" and a null reads back as "E".
 */
using System;

namespace ERP.Models
{
   public class LoginCredential
    {



        public string UserName { get; set; }
        public string Password { get; set; }
        public string Token { get; set; }
        public DateTime Expiry { get; set; }

        public string UserType { get; set; }
        public string SiteId { get; set; }
        public string  Company { get; set; }


        string employee;

        public string Employee
        {
            get { return String.Concat("E",employee); }
            set {
                employee = value;
              }
        }

        public string RecNum { get; set; }
        public string UserRole { get; set; }
        public string Department { get; set; }

        
    }
}
