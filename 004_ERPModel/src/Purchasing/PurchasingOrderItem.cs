/*
 * One line of a purchasing order, implementing IOrderItem. It holds the product by ProductId,
 * quantity, discount, price, tax and totals, an optional expiry date and shelf cell, and a
 * ReturnAmount. OrderItemId is nullable and may be left empty.
 */
using ERP.Model.Catalog;
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;

namespace ERP.Model.Purchasing
{
    [EntityModel]
    public class PurchasingOrderItem : IOrderItem
    {
        [SequentialProperty]
        public int Id { get; set; }
        public int ProductId { get; set; }
        [FKProperty(PropertyName = "ProductId", AutoLoad = true), JsonIgnore]
        public Product Product { get; set; }
        public decimal Amount { get; set; }
        public decimal DiscountAmount { get; set; }
        public decimal Price { get; set; }
        public decimal TaxAmount { get; set; }
        public decimal TotalPrice { get; set; }
        public decimal TotalDiscount { get; set; }
        public DateTime? ExpirationDate { get; set; }
        public virtual string ShelfCell { get; set; }
        public decimal NetPrice { get; set; }
        /// <summary>
        /// Amount minus ReturnAmount, e.g. 10 - 3 = 7. It is computed on each read and is not
        /// serialized.
        /// </summary>
        [JsonIgnore]
        public decimal RemainingAmount
        {
            get { return Amount - ReturnAmount; }
        }
        public decimal ReturnAmount { get; set; }
        public int? OrderItemId { get; set; }
    }
}
