/*
 * A discount rule with optional ProductId and CategoryId and a MinAmount. Its rate, amount and
 * discount values are virtual, so subclasses may override them.
 */
using ERP.Model.Catalog;

namespace ERP.Model.Sales.Campaign
{
    public class DiscountCondition
    {
        public int? ProductId { get; set; }
        public int? CategoryId { get; set; }
        public decimal MinAmount { get; set; }
        public virtual decimal DiscountRate { get; set; }
        public virtual decimal DiscountAmount { get; set; }
        public virtual decimal Discount { get; set; }
    }
}
