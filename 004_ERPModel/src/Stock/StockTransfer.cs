/*
 * A stock transfer with plan, start, end and completion dates, a status, links to a sales return
 * order and a purchasing order, and a list of entries. Each entry moves Amount of one StockItem,
 * with a NewProductId, package count and new shelf cell, and has its own Completed flag. The order
 * ids are plain ints, so an unset link reads 0.
 */
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace ERP.Model.Stock
{
    [EntityModel]
    public class StockTransfer
    {
        [PKProperty]
        public int Id { get; set; }
        public virtual string Name { get; set; }
        public virtual int SalesReturnOrderId { get; set; }
        public virtual int PurchasingOrderId { get; set; }
        public virtual DateTime? PlanDate { get; set; }
        public virtual DateTime? StartDate { get; set; }
        public virtual DateTime? EndDate { get; set; }
        public virtual DateTime? CompletedDate { get; set; }
        public virtual StockTransferStatus Status { get; set; }
        public virtual List<StockTransferEntry> Entries { get; set; }
    }

    [EntityModel]
    public class StockTransferEntry
    {
        [SequentialProperty]
        public int Id { get; set; }
        public virtual int StockItemId { get; set; }
        [FKProperty(PropertyName = "StockItemId", AutoLoad = true), JsonIgnore]
        public virtual StockItem StockItem { get; set; }
        public virtual decimal Amount { get; set; }
        public virtual int NewProductId { get; set; }
        public virtual int PackageCount { get; set; }
        public virtual string NewShelfCell { get; set; }
        public virtual bool Completed { get; set; }
    }
}
