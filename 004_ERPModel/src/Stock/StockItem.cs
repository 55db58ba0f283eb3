/*
 * A quantity of one product held at a price, with an optional expiry date and a shelf cell string.
 * Every member is virtual, and the Product object is kept out of JSON.
 */
using ERP.Model.Catalog;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;

namespace ERP.Model.Stock
{
    [EntityModel(LoadAllItems = true)]
    public class StockItem
    {
        [PKProperty]
        public virtual int Id { get; set; }
        public virtual int ProductId { get; set; }
        [FKProperty(PropertyName = "ProductId", AutoLoad = true), JsonIgnore]
        public virtual Product Product { get; set; }
        public virtual decimal Price { get; set; }
        public virtual DateTime? ExpirationDate { get; set; }
        public virtual decimal Amount { get; set; }
        public virtual string ShelfCell { get; set; }
    }
}
