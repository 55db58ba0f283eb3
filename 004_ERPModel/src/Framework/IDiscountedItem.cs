/*
 * Contract for an item that carries total price, total discount and a DiscountItem.
 */
using ERP.Model.Sales.Campaign;

namespace ERP.Model.Framework
{
    public interface IDiscountedItem
    {
        decimal TotalPrice { get; set; }
        decimal TotalDiscount { get; set; }
        DiscountItem DiscountItem { get; set; }
    }
}
