/*
 * Contract for an order whose items are of a type T bound to IOrderItem, holding those items with
 * an order date, decimal totals and an OrderStatus.
 */
using System;
using System.Collections.Generic;

namespace ERP.Model.Framework
{
    public interface IOrder<T> where T : IOrderItem
    {
        int Id { get; set; }
        List<T> OrderItems { get; set; }
        DateTime Date { get; set; }
        decimal Price { get; set; }
        decimal TotalPrice { get; set; }
        decimal TotalTaxAmount { get; set; }
        decimal TotalDiscount { get; set; }
        OrderStatus Status { get; set; }
    }
}
