/*
 * Records one card movement with Amount, Balance, CurrentBalance and a TransactionType, linked by
 * id to its card, sales order and charge, each with an AutoLoad FKProperty object kept out of
 * JSON. OrderId and ChargeId are plain ints, so an unset link reads 0. The three money values are
 * stored, not derived from each other.
 */
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;

namespace ERP.Model.Sales.Card
{
    public class SalesCardTransaction
    {
        [PKProperty]
        public int Id { get; set; }
        public DateTime TransactionDate { get; set; }
        public decimal Amount { get; set; }
        public decimal Balance { get; set; }
        public decimal CurrentBalance { get; set; }
        public int CardId { get; set; }
        [FKProperty(PropertyName = "CardId", AutoLoad = true), JsonIgnore]
        public SalesCard Card { get; set; }
        public int OrderId { get; set; }
        [FKProperty(PropertyName = "OrderId", AutoLoad = true), JsonIgnore]
        public SalesOrder Order { get; set; }
        public int ChargeId { get; set; }
        [FKProperty(PropertyName = "ChargeId", AutoLoad = true), JsonIgnore]
        public SalesCardCharge Charge { get; set; }
        public TransactionType Type { get; set; }
    }
}
