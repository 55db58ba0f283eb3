/*
 * Pages work orders for a PRN and company into one growing collection. Each Send works out the
 * next page number from how many rows are loaded, appends that page, and sets the heading from the
 * first row.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Runtime.CompilerServices;
using ERP.Models;
using ERP.Services;
using System.Collections.ObjectModel;
using System.Net.Http;
using Newtonsoft.Json;

namespace ERP.ViewModels
{
    public class WorkOrdersViewModel: BaseViewModel
    {

        public WorkOrdersViewModel()
        {
            WorkOrders = new ObservableCollection<Workorder>();
            HeadingText = string.Empty;
        }

        WorkorderService service = new WorkorderService();
        ObservableCollection<Workorder> workorders;
        string headingtext;

        public string HeadingText
        {
            get { return headingtext; }
            set { SetProperty(ref headingtext, value); }
        }

        public ObservableCollection<Workorder> WorkOrders
        {
            get { return workorders; }
            set { SetProperty(ref workorders, value); }
        }

        public async Task Send(string prn, string company)
        {
            // Page size is 10; a partial last page (e.g. 25 loaded items) asks for the page after
            // it, which is empty, so no row is loaded twice.
            int currentpagenumber = (WorkOrders.Count + 9) / 10;

            // With no rows loaded the request is for page 0, and after one full page of 10 it is
            // for page 1. Rows are only appended here, so clearing WorkOrders is what restarts
            // paging at page 0.
            List<Workorder> woresponse = await service.GetWorkOrder(prn, company, currentpagenumber);

            foreach (Workorder wo in woresponse)
            {
                WorkOrders.Add(wo);
            }


            // The heading comes from the first row, so it keeps the first page's name as more
            // pages load. With no rows, the heading keeps its previous value.
            if(WorkOrders.Count > 0)
                HeadingText = WorkOrders.FirstOrDefault().name;


        }
    }
}
