/*
 * Contract for an order line with decimal amounts, prices, tax, discounts, totals and returned
 * amount, identified by an int Id.
 */
namespace ERP.Model.Framework
{
    public interface IOrderItem
    {
        int Id { get; set; }
        decimal Amount { get; set; }
        decimal DiscountAmount { get; set; }
        decimal Price { get; set; }
        decimal TaxAmount { get; set; }
        decimal NetPrice { get; set; }
        decimal TotalPrice { get; set; }
        decimal TotalDiscount { get; set; }
        decimal ReturnAmount { get; set; }
    }
}
