/*
 * Models a delivery note with optional plan and delivery dates, a Delivered flag and a list of
 * DeliveryItem entries. Each entry refers to a purchasing order item by OrderItemId and records an
 * Amount against it.
 */
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace ERP.Model.Purchasing
{
    public class DeliveryItem
    {
        public int OrderItemId { get; set; }
        /// <summary>
        /// Newtonsoft skips this property, so after deserialization it stays null and only
        /// OrderItemId remains.
        /// </summary>
        [JsonIgnore]
        public PurchasingOrderItem OrderItem { get; set; }
        public decimal Amount { get; set; }
    }

    [EntityModel]
    public class DeliveryNote
    {
        [SequentialProperty]
        public int Id { get; set; }
        public DateTime? PlanDate { get; set; }
        public DateTime? DeliveryDate { get; set; }
        public bool Delivered { get; set; }
        public List<DeliveryItem> Items { get; set; }
    }
}
