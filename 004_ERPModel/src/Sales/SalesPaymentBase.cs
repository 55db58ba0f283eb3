/*
 * Amount, date and payment type, shared by SalesPayment and the CheckOrder.Payments list.
 */
using ERP.Model.Framework;
using System;

namespace ERP.Model.Sales
{
    public class SalesPaymentBase
    {
        public decimal Amount { get; set; }
        public DateTime Date { get; set; }
        public PaymentType PaymentType { get; set; }
    }
}
