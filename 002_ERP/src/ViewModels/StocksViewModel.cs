/*
 * Fetches a stock report for a PRN and shows its rows grouped by PRN and part number for a grouped
 * list. Send replaces StockReport, then empties and refills the same StockGrouped collection. A
 * bound list therefore sees one reset followed by one add for each group.
 */
using ERP.Models;
using ERP.Services;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Threading.Tasks;


namespace ERP.ViewModels
{
    public class StocksViewModel : BaseViewModel
    {
       
        private ObservableCollection<IGrouping<Object, Stock>> stockgrouped;
        private StockReport stockreport;
        StockService StockService = new StockService();

        public StocksViewModel()
        {
            StockGrouped = new ObservableCollection<IGrouping<Object, Stock>>();
            StockReport = new StockReport();

        }
        public ObservableCollection<IGrouping<Object, Stock>> StockGrouped
        {
            get { return stockgrouped; }
            set { SetProperty(ref stockgrouped, value); }
        }

        public StockReport StockReport
        {
            get { return stockreport; }

            set { SetProperty(ref stockreport, value); }
        }

        public async Task Send(string _prn)
        {

            StockReport = await StockService.GetStockReport(_prn);
            StockGrouped.Clear();

            // The key is an anonymous object, so two rows share a group only when both PRN and
            // PartNo are equal; for example, rows (P1, A) and (P1, B) make two groups. Groups keep
            // the order in which their first rows appear.
            IEnumerable<IGrouping<object, Stock>> StockSorted = StockReport.Report.GroupBy(p => new { p.PRN, p.PartNo });

            foreach (IGrouping<object, Stock> item in StockSorted)
            {
                StockGrouped.Add(item);
            }
        }
    }
}
