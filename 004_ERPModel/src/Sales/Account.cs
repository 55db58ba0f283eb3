using ERP.Model.Catalog;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;

namespace ERP.Model.Sales
{
    [EntityModel(LoadAllItems = true, LoadAllRelations = true)]
    public class Account
    {
        public int DomainSectionId { get; set; }
        [FKProperty(PropertyName = "DomainSectionId", AutoLoad = true), JsonIgnore]
        public DomainSection Section { get; set; }
        public int TableNo { get; set; }
        [JsonIgnore]
        public string Description
        {
            get
            {
                if (Section != null)
                    return $"{Section.Name} - Masa : {TableNo}";
                if (Customer != null)
                    return $"Müşteri: {Customer.FullName}";
                return null;
            }
        }
        public int CustomerId { get; set; }
        [FKProperty(PropertyName = "CustomerId", AutoLoad = true), JsonIgnore]
        public Customer Customer { get; set; }

        public override bool Equals(object obj)
        {
            if(obj is Account)
            {
                if (Section != null)
                    return Section.Id == ((Account)obj).DomainSectionId && TableNo == ((Account)obj).TableNo;
                else if (Customer != null)
                    return Customer.Id == ((Account)obj).CustomerId;
            }
            return base.Equals(obj);
        }
        public override int GetHashCode()
        {
            // Equals matches by section and table or by customer, whichever this side has loaded,
            // so no key is shared by all equal accounts and only a constant hash agrees with it.
            return 0;
        }
    }
}
