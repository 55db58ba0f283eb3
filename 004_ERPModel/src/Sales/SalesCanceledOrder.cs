/*
 * A canceled sales order as an IOrder of SalesOrderItem, holding bill number, items, date, totals
 * and status. Unlike SalesOrder, it has no customer link, order number or cancel date.
 */
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using System;
using System.Collections.Generic;

namespace ERP.Model.Sales
{
    [EntityModel]
    public class SalesCanceledOrder : IOrder<SalesOrderItem>
    {
        [PKProperty]
        public int Id { get; set; }
        public string BillNo { get; set; }
        public List<SalesOrderItem> OrderItems { get; set; }
        public DateTime Date { get; set; }
        public decimal Price { get; set; }
        public decimal TotalPrice { get; set; }
        public decimal TotalTaxAmount { get; set; }
        public decimal TotalDiscount { get; set; }
        public OrderStatus Status { get; set; }
    }
}
