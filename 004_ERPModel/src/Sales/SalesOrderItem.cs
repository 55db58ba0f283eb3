/*
 * One sales order line, implementing IOrderItem and IDiscountedItem, with product, quantity,
 * price, tax, totals, shelf cell, a per-line DiscountItem and the returned amount. NetPrice,
 * TotalPrice, TotalDiscount, ShelfCell and DiscountItem are virtual, so a subclass may override
 * them.
 */
using ERP.Model.Catalog;
using ERP.Model.Framework;
using ERP.Model.Sales.Campaign;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;

namespace ERP.Model.Sales
{
    [EntityModel]
    public class SalesOrderItem : IOrderItem, IDiscountedItem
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
        public virtual decimal NetPrice { get; set; }
        public virtual decimal TotalPrice { get; set; }
        public virtual decimal TotalDiscount { get; set; }
        public virtual string ShelfCell { get; set; }
        public virtual DiscountItem DiscountItem { get; set; }
        /// <summary>
        /// Amount minus ReturnAmount, e.g. 5 - 2 = 3. It is computed on each read and is not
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
