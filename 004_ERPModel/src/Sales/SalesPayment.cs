/*
 * Extends SalesPaymentBase with a key, a customer link, a stored RemainingAmount, Paid and Return
 * flags, and SalesPaymentDetail lines. Each detail line puts an Amount against one sales order by
 * SalesOrderId. Nothing here checks the detail amounts against the payment Amount.
 */
using LBDB.Client.Framework.Attributes;
using System.Collections.Generic;

namespace ERP.Model.Sales
{
    [EntityModel]
    public class SalesPayment : SalesPaymentBase
    {
        [PKProperty]
        public int Id { get; set; }
        public int CustomerId { get; set; }
        [FKProperty(PropertyName = "CustomerId", AutoLoad = true), Newtonsoft.Json.JsonIgnore]
        public Customer Customer { get; set; }
        public decimal RemainingAmount { get; set; }
        public bool Paid { get; set; }
        public bool Return { get; set; }
        public List<SalesPaymentDetail> PaymentDetails { get; set; }
    }

    [EntityModel]
    public class SalesPaymentDetail
    {
        [SequentialProperty]
        public int Id { get; set; }
        public int SalesOrderId { get; set; }
        public decimal Amount { get; set; }
    }
}
