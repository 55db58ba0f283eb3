/*
 * A firm with a name and a Contact list. Purchasing canceled orders link to it through FirmId.
 */
using LBDB.Client.Framework.Attributes;
using System.Collections.Generic;

namespace ERP.Model.Purchasing
{
    [EntityModel(LoadAllItems = true)]
    public class Firm
    {
        [PKProperty]
        public int Id { get; set; }
        public string Name { get; set; }
        public List<Contact> Contacts { get; set; }
    }
}
