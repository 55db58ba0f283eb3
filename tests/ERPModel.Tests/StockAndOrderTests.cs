/*
 * Checks computed members of order lines, stock transactions and shelf cells, each built in memory
 * without a database.
 */
using ERP.Model.Framework;
using ERP.Model.Purchasing;
using ERP.Model.Sales;
using ERP.Model.Stock;
using Xunit;

namespace ERPModel.Tests
{
    public class StockAndOrderTests
    {
        [Fact]
        public void RemainingAmount_IsAmountLessReturned_OnSalesAndPurchasingLines()
        {
            Assert.Equal(3m, new SalesOrderItem { Amount = 5, ReturnAmount = 2 }.RemainingAmount);
            Assert.Equal(1.5m, new PurchasingOrderItem { Amount = 4, ReturnAmount = 2.5m }.RemainingAmount);
        }

        [Theory]
        [InlineData(TransactionType.Export, 7)]
        [InlineData(TransactionType.Import, 13)]
        public void CurrentStockAmount_ExportTakesOut_OtherPutsIn(TransactionType type, decimal expected)
        {
            // With StockAmount 10 and Amount 3, Export gives 10 - 3 = 7 and Import gives 10 + 3 =
            // 13.
            Assert.Equal(expected, new StockTransaction { StockAmount = 10, Amount = 3, Type = type }.CurrentStockAmount);
        }

        [Fact]
        public void ShelfCellCode_JoinsSchemeCodeRowAndColumn()
        {
            // Scheme code A, row 2 and column 3 are expected to form A-K2/S3.
            Assert.Equal("A-K2/S3", new ShelfCell { StockScheme = new StockScheme { Code = "A" }, Row = 2, Column = 3 }.Code);
        }
    }
}
