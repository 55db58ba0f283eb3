/*
 * Passes a company name and PO number to a SalesorderAPI instance and returns its list of sales
 * orders unchanged.
 */
using ERP.API;
using ERP.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace ERP.Services
{
    public class SalesorderService
    {
        public SalesorderAPI sapi = new SalesorderAPI();
        public async Task<List<Salesorder>> GetSalesOrders(string cname, string po_num)
        {
            return await sapi.GetSalesOrders(cname,po_num);

        }
    }
}
