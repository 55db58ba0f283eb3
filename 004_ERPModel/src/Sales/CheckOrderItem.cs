/*
 * One line of a CheckOrder, implementing IOrderItem. It holds a product referenced by MenuItemId,
 * an OptionInstance list, quantity, price, tax and discount figures, a per-line status, a return
 * amount, and Description and CancelDescription texts. Unlike SalesOrderItem it has no
 * RemainingAmount, so callers must work out Amount minus ReturnAmount themselves.
 */
using ERP.Model.Catalog;
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System.Collections.Generic;

namespace ERP.Model.Sales
{
    [EntityModel]
    public class CheckOrderItem : IOrderItem
    {
        [SequentialProperty]
        public int Id { get; set; }
        public int MenuItemId { get; set; }
        [FKProperty(PropertyName = "MenuItemId", AutoLoad = true), JsonIgnore]
        public Product MenuItem { get; set; }
        public List<OptionInstance> Options { get; set; }

        public decimal Amount { get; set; }
        public decimal DiscountAmount { get; set; }
        public decimal Price { get; set; }
        public decimal TaxAmount { get; set; }
        public decimal NetPrice { get; set; }
        public decimal TotalPrice { get; set; }
        public decimal TotalDiscount { get; set; }
        public OrderStatus Status { get; set; }
        public decimal ReturnAmount { get; set; }
        public string Description { get; set; }
        public string CancelDescription { get; set; }
    }
}
