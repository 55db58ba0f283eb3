// Plain stand-in for the ERP's report renderer: the report is a document naming the report, its filter and
// companies, exported through ExportDocument in the format asked for (PDF when blank or unknown).
using System;
using System.Activities;
using System.Collections.Specialized;
using System.Net;
using Erp.Base.Exporting;
using HelperLib.DAL;
using HelperLib.Data;

namespace Erp.Base.Reporting
{
    public class ErpReport
    {
        readonly IDBConfiguration _cfg;
        public ErpReport(IDBConfiguration cfg) { _cfg = cfg; }

        public LiteSet MetaData { get; set; }
        public bool FromWorkflow { get; set; }
        public ActivityContext WfContext { get; set; }
        public string ReportID { get; set; }
        public string ReportFilter { get; set; }
        public string AppUrl { get; set; }
        public string CompanyIds { get; set; }
        public NameValueCollection QS { get; set; }

        public byte[] ExportReport(string format, object options)
        {
            if (string.IsNullOrEmpty(ReportID)) throw new ArgumentException("No report given");
            ExportDocument.ExportFormat ef;
            if (!Enum.TryParse((format ?? "").ToUpperInvariant(), out ef)) ef = ExportDocument.ExportFormat.PDF;
            string html = "<h1>Report " + WebUtility.HtmlEncode(ReportID) + "</h1><p>Filter: " + WebUtility.HtmlEncode(ReportFilter ?? "") +
                          "</p><p>Companies: " + WebUtility.HtmlEncode(CompanyIds ?? "") + "</p>";
            return new ExportDocument().ExportToBytes(ef, html);
        }
    }
}
