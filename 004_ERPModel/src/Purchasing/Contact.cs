/*
 * Holds one contact's name, e-mail and phone and is the element type of Firm.Contacts. IsDefault
 * is a plain flag, and nothing here limits how many contacts set it.
 */
using LBDB.Client.Framework.Attributes;

namespace ERP.Model.Purchasing
{
    [EntityModel]
    public class Contact
    {
        [SequentialProperty]
        public int Id { get; set; }
        public string Name { get; set; }
        public string EMail { get; set; }
        public string Phone { get; set; }
        public bool IsDefault { get; set; }
    }
}
