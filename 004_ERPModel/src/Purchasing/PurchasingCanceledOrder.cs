/*
 * Holds a canceled purchasing order as an IOrder of PurchasingOrderItem, with bill number, date,
 * line items, totals and status. The firm is stored as FirmId, and the FKProperty attribute with
 * AutoLoad ties the Firm object to it.
 */
using ERP.Model.Framework;
using LBDB.Client.Framework.Attributes;
using System;
using System.Collections.Generic;

namespace ERP.Model.Purchasing
{
    [EntityModel]
    public class PurchasingCanceledOrder : IOrder<PurchasingOrderItem>
    {
        [PKProperty]
        public int Id { get; set; }
        public string BillNo { get; set; }
        public int FirmId { get; set; }
        /// <summary>
        /// Left out of JSON, so a serialized order carries only FirmId and Firm is null after
        /// deserialization.
        /// </summary>
        [FKProperty(PropertyName = "FirmId", AutoLoad = true), Newtonsoft.Json.JsonIgnore]
        public Firm Firm { get; set; }
        public List<PurchasingOrderItem> OrderItems { get; set; }
        public DateTime Date { get; set; }
        public decimal Price { get; set; }
        public decimal TotalPrice { get; set; }
        public decimal TotalTaxAmount { get; set; }
        public decimal TotalDiscount { get; set; }
        public OrderStatus Status { get; set; }
    }
}
