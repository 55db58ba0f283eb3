/*
 * A customer's sales card with card and identity numbers, a credit amount, an Active flag and a
 * list of change logs. The customer is linked by CustomerId, and the Customer object is left out
 * of JSON, so only the id is serialized.
 */
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System.Collections.Generic;

namespace ERP.Model.Sales.Card
{
    [EntityModel(LoadAllItems = true, LoadAllRelations = true)]
    public class SalesCard
    {
        [PKProperty]
        public int Id { get; set; }
        public string CardNo { get; set; }
        public string IdentityNo { get; set; }
        public int CustomerId { get; set; }
        public decimal CreditAmount { get; set; }
        [FKProperty(PropertyName = "CustomerId", AutoLoad = true), JsonIgnore]
        public Customer Customer { get; set; }
        public List<CardChangeLog> ChangeLogs { get; set; }
        public bool Active { get; set; }
    }
}
