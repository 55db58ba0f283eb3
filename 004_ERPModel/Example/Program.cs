/*
 * Builds a few model objects and prints what their own properties and methods answer: account
 * descriptions for a table and a customer, account equality, a weekly time window at three
 * moments, an order line's remaining amount and JSON form, stock after an export and an import,
 * and a shelf cell code. Nothing is stored; all output goes to the console.
 */
using System;
using System.Collections.Generic;
using ERP.Model.Catalog;
using ERP.Model.Framework;
using ERP.Model.Sales;
using ERP.Model.Sales.Campaign;
using ERP.Model.Stock;
using Newtonsoft.Json;

namespace ERP.Model.Example
{
    // A short run through the models' own logic: a table account, a customer account, a campaign's
    // weekday/time window, an order line with a return, a stock export and a shelf cell code.
    public static class Program
    {
        public static void Main()
        {
            var garden = new DomainSection { Id = 1, Name = "Garden" };
            var table = new Account { DomainSectionId = 1, Section = garden, TableNo = 4 };
            var customer = new Customer { Id = 7, Name = "Ayse", Surname = "Demir" };
            var takeAway = new Account { CustomerId = 7, Customer = customer };
            Console.WriteLine($"Table account:    {table.Description}");
            Console.WriteLine($"Customer account: {takeAway.Description}");
            // The second account has the same section id and table number but no Section object,
            // so the printout shows whether Account equality rests on those two values.
            Console.WriteLine($"Same table again: {table.Equals(new Account { DomainSectionId = 1, TableNo = 4 })}");

            var happyHour = new DateTimeCondition
            {
                DatePeriod = DatePeriod.Weekly,
                Days = new List<DayOfWeek> { DayOfWeek.Friday },
                StartTime = new TimeSpan(17, 0, 0),
                EndTime = new TimeSpan(19, 0, 0)
            };
            // The first moment is a Friday at 18:00, inside 17:00 to 19:00, the second the same
            // Friday at 21:00, the third the Thursday before at 18:00; each line prints the AND of
            // the weekday and time checks.
            foreach (var at in new[] { new DateTime(2026, 12, 18, 18, 0, 0), new DateTime(2026, 12, 18, 21, 0, 0), new DateTime(2026, 12, 17, 18, 0, 0) })
                Console.WriteLine($"Happy hour on {at:ddd HH:mm}: {happyHour.DatePeriodAvailable(at) && happyHour.TimeAvailable(at)}");

            var product = new Product { Id = 3, Name = "Lemonade", Price = new ProductPrice { ListPrice = 4.5m } };
            var line = new SalesOrderItem { ProductId = 3, Product = product, Amount = 5, ReturnAmount = 2 };
            Console.WriteLine($"Order line {product.Name}: amount {line.Amount}, returned {line.ReturnAmount}, remaining {line.RemainingAmount}");
            Console.WriteLine($"Order line as stored: {JsonConvert.SerializeObject(line)}");

            var export = new StockTransaction { StockAmount = 10, Amount = 3, Type = TransactionType.Export };
            var import = new StockTransaction { StockAmount = 10, Amount = 3, Type = TransactionType.Import };
            Console.WriteLine($"Stock 10, export 3 -> {export.CurrentStockAmount}; import 3 -> {import.CurrentStockAmount}");

            var cell = new ShelfCell { StockScheme = new StockScheme { Code = "A" }, Row = 2, Column = 3 };
            Console.WriteLine($"Shelf cell: {cell.Code}");
        }
    }
}
