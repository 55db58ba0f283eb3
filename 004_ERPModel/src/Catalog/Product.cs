/*
 * A catalog product keyed by Id, with a name and a price object holding a decimal ListPrice.
 */
using LBDB.Client.Framework.Attributes;

namespace ERP.Model.Catalog
{
    [EntityModel]
    public class Product
    {
        [PKProperty]
        public int Id { get; set; }
        public string Name { get; set; }
        public ProductPrice Price { get; set; }
    }

    public class ProductPrice
    {
        public decimal ListPrice { get; set; }
    }
}
