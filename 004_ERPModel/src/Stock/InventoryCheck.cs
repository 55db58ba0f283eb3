/*
 * An inventory check with plan, start, end and approve dates, a status, a check type and its
 * items. Each item holds a product, an expiry date, a shelf cell string, an Amount and a
 * Difference. ShelfCell builds a text code from a StockScheme, a row and a column, while items
 * store their shelf cell only as a plain string.
 */
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace ERP.Model.Stock
{
    [EntityModel]
    public class InventoryCheck
    {
        [PKProperty]
        public int Id { get; set; }
        public string Name { get; set; }
        public DateTime? PlanDate { get; set; }
        public DateTime? StartDate { get; set; }
        public DateTime? EndDate { get; set; }
        public DateTime? ApproveDate { get; set; }
        public InventoryCheckStatus Status { get; set; }
        public InventoryCheckType CheckType { get; set; }

        public List<InventoryCheckItem> Items { get; set; }
    }

    [EntityModel]
    public class InventoryCheckItem
    {
        [SequentialProperty]
        public int Id { get; set; }
        public int ProductId { get; set; }
        [FKProperty(PropertyName = "ProductId", AutoLoad = true), JsonIgnore]
        public Catalog.Product Product { get; set; }
        public DateTime? ExpirationDate { get; set; }
        public virtual string ShelfCell { get; set; }
        public decimal Amount { get; set; }
        public decimal Difference { get; set; }
    }

    public class ShelfCell
    {
        public string Code
        {
            // StockScheme must be set, because it is read without a null check. Code A, Row 2 and
            // Column 3 give A-K2/S3.
            get
            {
                return $"{StockScheme.Code}-K{Row}/S{Column}";
            }
        }
        public StockScheme StockScheme { get; set; }
        public int Row { get; set; }
        public int Column { get; set; }
    }
}
