/*
 * A product as offered on a sales node, pairing a Product with its sales price, favorite flag, an
 * Order number and an image.
 */
using ERP.Model.Catalog;
using LBDB.Client.Framework.Attributes;
using Newtonsoft.Json;

namespace ERP.Model.Sales
{
    [EntityModel(ParentModelProperty = "Product")]
    public class SalesProduct
    {
        [PKProperty]
        public int Id { get; set; }
        public int SalesNodeId { get; set; }
        [JsonIgnore]
        public Product Product { get; set; }
        /// <summary>
        /// Returns an empty string, not null, when Product is not set.
        /// </summary>
        [JsonIgnore]
        public string ProductName
        {
            get
            {
                if (Product == null)
                    return string.Empty;
                return Product.Name;
            }
        }
        /// <summary>
        /// The MasterProperty attribute names the path Product.Price.ListPrice for this value.
        /// </summary>
        [MasterProperty(PropertyName = "Product.Price.ListPrice")]
        public decimal SalesPrice { get; set; }
        public bool IsFavoriteItem { get; set; }
        public int Order { get; set; }
        public byte[] Image { get; set; }
        /// <summary>
        /// True only when Image is non-null and has at least one byte.
        /// </summary>
        [JsonIgnore]
        public bool ImageLoaded
        {
            get { return Image != null && Image.Length > 0; }
        }
    }
}
