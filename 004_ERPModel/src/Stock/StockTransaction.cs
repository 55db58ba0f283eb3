/*
 * A stock movement on one StockItem. It stores StockAmount as the base that CurrentStockAmount
 * adjusts, the moved Amount, prices, a type, and ids of the sales item, transfer entry, purchasing
 * item or inventory check item it belongs to.
 */
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;

namespace ERP.Model.Stock
{
    [EntityModel]
    public class StockTransaction
    {
        [PKProperty]
        public int Id { get; set; }
        public DateTime TransactionDate { get; set; }
        public int StockItemId { get; set; }
        [FKProperty(PropertyName = "StockItemId", AutoLoad = true), JsonIgnore]
        public StockItem StockItem { get; set; }
        [JsonIgnore]
        public InventoryCheckItem CheckItem { get; set; }
        public decimal Amount { get; set; }
        public decimal StockAmount { get; set; }
        /// <summary>
        /// StockAmount minus Amount for an Export and plus Amount for any other type, so 50 and 5
        /// give 45 on Export and 55 otherwise.
        /// </summary>
        [JsonIgnore]
        public decimal CurrentStockAmount
        {
            get { return StockAmount + Amount * ((Type == TransactionType.Export) ? -1 : 1); }
        }
        public decimal TransactionPrice { get; set; }
        public decimal TotalPrice { get; set; }
        public int SalesOrderItemId { get; set; }
        public int StockTransferEntryId { get; set; }
        public int PurchasingOrderItemId { get; set; }
        public int InventoryCheckItemId { get; set; }
        public TransactionType Type { get; set; }
    }
}
