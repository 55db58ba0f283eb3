/*
 * A named section keyed by Id, carrying the EntityModel and PKProperty attributes.
 */
using LBDB.Client.Framework.Attributes;

namespace ERP.Model.Catalog
{
    [EntityModel]
    public class DomainSection
    {
        [PKProperty]
        public int Id { get; set; }
        public string Name { get; set; }
    }
}
