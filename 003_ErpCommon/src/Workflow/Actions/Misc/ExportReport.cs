/*
 * Workflow activity that runs a report through ErpReport and returns the exported bytes. It fills
 * the report from the workflow context: database config, metadata, application URL, company IDs,
 * the workflow helper's query string and the filter. It then wraps the Settings text in a Setting
 * root element and passes that XML to the export together with the requested format.
 */
using System;
using System.Activities;
using System.ComponentModel;
using ErpModel;
using Erp.Base.Reporting;
using HelperLib.Extensions;
using System.Xml;

namespace Erp.Common.Workflow.Actions.Misc
{
    public sealed class ExportReport : NativeActivity
    {
        [Category("Input")]
        public InArgument<string> ReportFilter
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> ReportID
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> ReportIDString
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> ReportFormat
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> Settings
        {
            get;
            set;
        }

        [Category("Input")]
        [RequiredArgument]
        public InArgument<WFHelper> WF
        {
            get;
            set;
        }

        [Category("Output")]
        public OutArgument<Byte[]> Result
        {
            get;
            set;
        }

        [Category("Output")]
        public OutArgument<string> ErrorMessage
        {
            get;
            set;
        }


        

        protected override void Execute(NativeActivityContext context)
        {
            try
            {
                ApplicationInfo ai = Core.Util.GetApplicationInfo(context);
                ErpReport r = new ErpReport(Core.Util.GetDbCfg(context));

                r.MetaData = ai.GetMetaData(context);
                r.FromWorkflow = true;
                r.WfContext = context;
                // ReportIDString takes precedence; ReportID is used only when the string form is
                // blank.
                r.ReportID = ReportIDString.Get(context).IsBlank() ? ReportID.Get(context) : ReportIDString.Get(context);
                r.ReportFilter = ReportFilter.Get(context);
                r.AppUrl = ai.AbsoluteUrl;
                r.CompanyIds = Core.Util.GetApplicationInfo(context).CompanyID.C2Str();
                r.QS = WF.Get(context).GetQueryStringCollection();
                XmlDocument xd = new XmlDocument();
                // With no resolver, the parser does not fetch external entities or DTDs while
                // loading the settings fragment.
                xd.XmlResolver = null;
                // The settings are a fragment of sibling elements, so a Setting root is added to
                // make one document; if the settings are malformed, the error is ignored and an
                // XmlDocument with no content is passed on.
                try { xd.LoadXml("<Setting>"+Settings.Get(context).C2Str()+"</Setting>"); }
                catch { }
                Result.Set(context, r.ExportReport(ReportFormat.Get(context), xd));
            }
            catch (Exception e)
            {
                ErrorMessage.Set(context, e.Message);
            }
            
        }
    }
}
