/*
 * Checks derived members of the sales model: Customer.FullName, Account.Description, Account
 * equality and hashing, and two SalesProduct conveniences. The equality cases expect an Account to
 * match another by section id and table number when its Section is loaded, and by customer id when
 * its Customer is loaded. Otherwise it matches only itself. The hash test checks that HashSet
 * lookups agree with that equality.
 */
using ERP.Model.Catalog;
using ERP.Model.Sales;
using System.Collections.Generic;
using Xunit;

namespace ERPModel.Tests
{
    public class SalesTests
    {
        [Fact]
        public void AccountDescription_NamesTableOrCustomer()
        {
            var customer = new Customer { Id = 7, Name = "Ayse", Surname = "Demir" };
            Assert.Equal("Ayse Demir", customer.FullName);
            Assert.Equal("Garden - Masa : 4",
                new Account { Section = new DomainSection { Id = 1, Name = "Garden" }, TableNo = 4, Customer = customer }.Description);
            // Without a section, the description falls back to the customer's full name after a
            // prefix. With neither Section nor Customer loaded, it is null even though the ids are
            // set.
            Assert.Equal("Müşteri: Ayse Demir", new Account { CustomerId = 7, Customer = customer }.Description);
            Assert.Null(new Account { DomainSectionId = 1, TableNo = 4 }.Description);
        }

        [Fact]
        public void AccountEquals_BySectionAndTable_ThenByCustomer_ElseByReference()
        {
            var table = new Account { DomainSectionId = 1, Section = new DomainSection { Id = 1 }, TableNo = 4 };
            Assert.True(table.Equals(new Account { DomainSectionId = 1, TableNo = 4 }));
            Assert.False(table.Equals(new Account { DomainSectionId = 1, TableNo = 5 }));
            Assert.False(table.Equals(new Account { DomainSectionId = 2, TableNo = 4 }));

            var takeAway = new Account { CustomerId = 7, Customer = new Customer { Id = 7 } };
            Assert.True(takeAway.Equals(new Account { CustomerId = 7 }));
            Assert.False(takeAway.Equals(new Account { CustomerId = 8 }));

            // Neither Section nor Customer is loaded here, so equal ids are not enough and only
            // the same instance compares equal; comparing with a string is false even when it
            // matches the description.
            var unloaded = new Account { DomainSectionId = 1, TableNo = 4 };
            Assert.True(unloaded.Equals(unloaded));
            Assert.False(unloaded.Equals(new Account { DomainSectionId = 1, TableNo = 4 }));
            Assert.False(table.Equals("Garden - Masa : 4"));
        }

        [Fact]
        public void AccountHash_FindsAnEqualAccountInASet()
        {
            var table = new Account { DomainSectionId = 1, Section = new DomainSection { Id = 1 }, TableNo = 4 };
            Assert.True(new HashSet<Account> { table }.Contains(new Account { DomainSectionId = 1, TableNo = 4 }));
            var takeAway = new Account { CustomerId = 7, Customer = new Customer { Id = 7 } };
            Assert.True(new HashSet<Account> { takeAway }.Contains(new Account { CustomerId = 7 }));
        }

        [Fact]
        public void SalesProduct_ProductNameAndImageLoaded()
        {
            Assert.Equal(string.Empty, new SalesProduct().ProductName);
            Assert.Equal("Lemonade", new SalesProduct { Product = new Product { Name = "Lemonade" } }.ProductName);

            Assert.False(new SalesProduct().ImageLoaded);
            // An empty array counts as not loaded; only a non-empty image does.
            Assert.False(new SalesProduct { Image = new byte[0] }.ImageLoaded);
            Assert.True(new SalesProduct { Image = new byte[] { 1 } }.ImageLoaded);
        }
    }
}
