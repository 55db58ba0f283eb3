/*
 * A customer record keyed by Id, with name, phone, address and a Deactive flag.
 */
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;

namespace ERP.Model.Sales
{
    [EntityModel(LoadAllItems = true)]
    public class Customer
    {
        [PKProperty]
        public int Id { get; set; }
        public string Name { get; set; }
        public string Surname { get; set; }
        public string Phone { get; set; }
        public bool Deactive { get; set; }
        public string Address { get; set; }
        /// <summary>
        /// Name and Surname joined by one space, so "A" and "B" give "A B". Not serialized.
        /// </summary>
        [JsonIgnore]
        public string FullName
        {
            get { return $"{Name} {Surname}"; }
        }
    }
}
