/*
 * A DiscountCondition that also carries a CampaignId and a TotalDiscount value.
 */
using ERP.Model.Catalog;

namespace ERP.Model.Sales.Campaign
{
    public class DiscountItem : DiscountCondition
    {
        public int CampaignId { get; set; }
        public decimal TotalDiscount { get; set; }
    }
}
