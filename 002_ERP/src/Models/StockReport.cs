/*
 * Models stock reporting. StockReport carries Stock rows plus totals, StockList pairs a PRN and
 * part number with its Stock items, and Stock is one row. The GRN and RM PO quantities are
 * doubles, while WIP, DN, FG and Proc are strings.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace ERP.Models
{
    public class StockReport
    {  
        /// <summary>
        /// StocksViewModel groups these rows by PRN and PartNo, so a null list makes its GroupBy
        /// call throw.
        /// </summary>
        public List<Stock> Report { get; set; }

        public double Total { get; set; }
        public double TotalDNQty { get; set; }
        public double TotalForDisp { get; set; }
        public double TotalForGRN { get; set; }
        public double TotalGRNQuar { get; set; }
        public double TotalRMPOQty { get; set; }

    }


    public class StockList
    {
        public string PRN { get; set; }
        public string PartNo { get; set; }


        public List<Stock> StockItems { get; set; }
    }

            public class Stock
    {
        public string Color { get; set; }
        public string PRN { get; set; }
        public string PartNo { get; set; }
        public string Proc { get; set; }
        public string WIP { get; set; }
       
        public string DN { get; set; }


        public string FG { get; set; }
        
        public double GRNStock { get; set; }
        public double GRNStockQuar { get; set; }
        public string RmpoNo { get; set; }
        public double RmpoQty { get; set; }
        public string EndDate { get; set; }
    }
}
