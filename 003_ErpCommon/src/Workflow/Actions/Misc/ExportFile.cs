/*
 * Workflow activity that treats its input as HTML, converts it into a document of the requested
 * export format, and returns the bytes, or the exception message on failure.
 */
using System;
using System.Activities;
using System.ComponentModel;
using ErpModel;
using Erp.Base.Exporting;
using HelperLib.Extensions;

namespace Erp.Common.Workflow.Actions.Misc
{
    public sealed class ExportFile : NativeActivity
    {

        [Category("Input")]
        [RequiredArgument]
        public InArgument<object> Data
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> Format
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
                string format = Format.Get(context).C2Str().ToUpper();
                // A blank Format becomes PDF, and the name is upper-cased before it is parsed into
                // ExportFormat.
                format = format.IsBlank() ? "PDF" : format;
                // Data of any type is turned into text with C2Str and handed to the exporter as
                // HTML.
                string html = Data.Get(context).C2Str();
                Erp.Base.Exporting.ExportDocument eh = new Erp.Base.Exporting.ExportDocument();
                ExportDocument.ExportFormat ef = ExportDocument.ExportFormat.PDF;
                Enum.TryParse<ExportDocument.ExportFormat>(format, out ef);
                if (ef == ExportDocument.ExportFormat.PDF)
                {
                    // The Settings input is applied only for PDF output; other formats ignore it.
                    eh.SetPdfSettings(Settings.Get(context).C2Str());
                }
                eh.ExportToBytes(ef, html);
                Result.Set(context, eh.ExportToBytes(ef, html));
            }
            catch (Exception e)
            {
                // Failures surface only through ErrorMessage, and Result is left unset.
                ErrorMessage.Set(context, e.Message);
            }
            
        }
    }
}
