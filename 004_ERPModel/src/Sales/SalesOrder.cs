/*
 * A sales order implementing IOrder of SalesOrderItem and IDiscountedItem, with line items,
 * totals, status, payment type and a virtual DiscountItem. Id is the primary key and OrderNo
 * carries SequentialProperty. The customer is linked by CustomerId, and the Customer object is
 * kept out of JSON.
 */
using ERP.Model.Framework;
using ERP.Model.Sales.Campaign;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace ERP.Model.Sales
{
    [EntityModel]
    public class SalesOrder : IOrder<SalesOrderItem>, IDiscountedItem
    {
        [PKProperty]
        public int Id { get; set; }
        [SequentialProperty]
        public int OrderNo { get; set; }
        public int CustomerId { get; set; }
        [FKProperty(PropertyName = "CustomerId", AutoLoad = true), JsonIgnore]
        public Customer Customer { get; set; }
        public DateTime Date { get; set; }
        public DateTime? CancelDate { get; set; }
        public List<SalesOrderItem> OrderItems { get; set; }
        public decimal Price { get; set; }
        public decimal TotalPrice { get; set; }
        public decimal TotalTaxAmount { get; set; }
        public decimal TotalDiscount { get; set; }
        public virtual DiscountItem DiscountItem { get; set; }
        public OrderStatus Status { get; set; }
        public PaymentType PaymentType { get; set; }
    }
}
