/*
 * A charge of Amount onto a card linked by CardId, with an optional date and a Charged flag. The
 * Card object is left out of JSON.
 */
using LBDB.Client.Framework.Attributes;
using System;

namespace ERP.Model.Sales.Card
{
    public class SalesCardCharge
    {
        [PKProperty]
        public int Id { get; set; }
        public DateTime? Date { get; set; }
        public decimal Amount { get; set; }
        public int CardId { get; set; }
        [FKProperty(PropertyName = "CardId", AutoLoad = true), Newtonsoft.Json.JsonIgnore]
        public SalesCard Card { get; set; }
        public bool Charged { get; set; }
    }
}
