/*
 * An IOrder of CheckOrderItem tied to an Account, with StartDate, Date, an optional CancelDate,
 * totals, status and payment type. Payments is typed as SalesPaymentBase, so SalesPayment objects
 * can sit in it alongside plain base ones. Id is the primary key, and OrderNo carries
 * SequentialProperty.
 */
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using System;
using System.Collections.Generic;

namespace ERP.Model.Sales
{
    [EntityModel]
    public class CheckOrder : IOrder<CheckOrderItem>
    {
        [PKProperty]
        public int Id { get; set; }
        [SequentialProperty]
        public int OrderNo { get; set; }
        public Account Account { get; set; }
        public DateTime StartDate { get; set; }
        public DateTime Date { get; set; }
        public DateTime? CancelDate { get; set; }
        public List<CheckOrderItem> OrderItems { get; set; }
        public List<SalesPaymentBase> Payments { get; set; }
        public decimal Price { get; set; }
        public decimal TotalPrice { get; set; }
        public decimal TotalTaxAmount { get; set; }
        public decimal TotalDiscount { get; set; }
        public OrderStatus Status { get; set; }
        public PaymentType PaymentType { get; set; }
    }
}
