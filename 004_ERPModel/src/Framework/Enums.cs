/*
 * Framework enums; only TransactionType has members, Import (0) and Export (1), the others are
 * empty.
 */
namespace ERP.Model.Framework
{
    public enum OrderStatus
    {
    }

    public enum PaymentType
    {
    }

    public enum TransactionType
    {
        Import,
        Export
    }

    public enum InventoryCheckStatus
    {
    }

    public enum InventoryCheckType
    {
    }

    public enum StockTransferStatus
    {
    }
}
