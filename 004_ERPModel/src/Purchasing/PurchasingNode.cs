/*
 * A purchasing node record holding only an Id and a Name.
 */
using LBDB.Client.Framework.Attributes;

namespace ERP.Model.Purchasing
{
    [EntityModel]
    public class PurchasingNode
    {
        public int Id { get; set; }
        public string Name { get; set; }
    }
}
