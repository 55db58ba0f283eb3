namespace ERP.Views
{
    /// <summary>
    /// The search by PO number that PickerPage opens: the sales order search.
    /// </summary>
    public class PONumberPage : SalesOrderPage
    {
    }
}
