/*
 * An entry of CheckOrderItem.Options: an OptionTitle, a single Item, an Items list and an
 * OptionPrice.
 */
using ERP.Model.Catalog;
using LBDB.Client.Framework.Attributes;
using System.Collections.Generic;

namespace ERP.Model.Sales
{
    [EntityModel]
    public class OptionInstance
    {
        public OptionTitle Title { get; set; }
        public OptionItem Item { get; set; }
        public List<OptionItem> Items { get; set; }
        public decimal OptionPrice { get; set; }
    }
}
