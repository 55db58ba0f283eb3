/*
 * Internal pass-through that asks a WorkorderAPI instance for one page of work orders by number,
 * company name and page number.
 */
using ERP.API;
using ERP.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace ERP.Services
{
    class WorkorderService
    {
        WorkorderAPI woapi = new WorkorderAPI();

        public async Task <List<Workorder>> GetWorkOrder(string crn_num, string CName,int pagenumber)
        {
            return await woapi.GetWorkOrder(crn_num,CName,pagenumber);

        }
    }
}
