/*
 * A stock scheme with name, code, a RowCount by ColumnCount grid and an X and Y position. Its Code
 * starts each ShelfCell.Code.
 */
using LBDB.Client.Framework.Attributes;

namespace ERP.Model.Stock
{
    [EntityModel]
    public class StockScheme
    {
        [PKProperty]
        public int Id { get; set; }
        public virtual string Name { get; set; }
        public virtual string Code { get; set; }
        public virtual int RowCount { get; set; }
        public virtual int ColumnCount { get; set; }
        public virtual int XPosition { get; set; }
        public virtual int YPosition { get; set; }
    }
}
