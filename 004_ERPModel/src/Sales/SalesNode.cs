/*
 * A sales node record holding an Id and an int Name.
 */
using LBDB.Client.Framework.Attributes;

namespace ERP.Model.Sales
{
    [EntityModel]
    public class SalesNode
    {
        public int Id { get; set; }
        public int Name { get; set; }
    }
}
