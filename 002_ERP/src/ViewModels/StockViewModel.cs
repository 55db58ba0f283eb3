/*
 * Holds a list of StockList groups in a plain property that raises no change events.
 */
using ERP.Models;
using System.Collections.Generic;

namespace ERP.ViewModels
{
    public class StockViewModel
    {
        List<StockList> _StockParent;

        public List<StockList> StockParent
        {
            get { return _StockParent; }
            set { _StockParent = value; }
        }
    }
}
