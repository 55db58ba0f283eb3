/*
 * Passes a CRN to a StockAPI instance and returns the stock report it gives, which StocksViewModel
 * then groups.
 */
using ERP.API;
using ERP.Models;
using Newtonsoft.Json;
using System;
using System.Threading.Tasks;

namespace ERP.Services
{
    public class StockService
    {
        public StockAPI stapi = new StockAPI();
        
        public async Task <StockReport> GetStockReport(string CRN)
        {
            return await stapi.GetStockReport(CRN);


        }

    }
}
