/*
 * Workflow activity that zips its input into the application's storage directory and reports three
 * outputs: the full file path, a public URL built from the storage URL, and any error text. A byte
 * array is zipped under the friendly name. A list of strings and a single string go to the other
 * Compression.Zip overloads. The Password input is passed to every overload.
 */
using System;
using System.Activities;
using System.ComponentModel;
using ErpModel;
using System.Collections.Generic;
using Erp.Base;
using HelperLib.Extensions;
using System.IO;
using HelperLib.FileIO;

namespace Erp.Common.Workflow.Actions.Misc
{
    public sealed class CompressFile : NativeActivity
    {

        [Category("Input")]
        [RequiredArgument]
        public InArgument<object> Data
        {
            get;
            set;
        }
        [Category("Input")]
        public InArgument<string> FriendlyName
        {
            get;
            set;
        }

           [Category("Input")]
        public InArgument<string> Password
        {
            get;
            set;
        }

        [Category("Output")]
        public OutArgument<string> FileName
        {
            get;
            set;
        }

        [Category("Output")]
        public OutArgument<string> AbsoluteURL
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
                object data = Data.Get(context);
                string error = "";
                string fn = FriendlyName.Get(context);
                if (!fn.IsBlank())
                {
                    // The friendly name loses every $ and everything from its first dot on, then
                    // gets a $ separator; e.g. 'report.v2.pdf' becomes 'report$'.
                    fn = fn.Replace("$", "").Split('.')[0] + "$";
                }
                // A dash-free GUID is appended so each run produces a different name, e.g.
                // 'report$' plus 32 hex characters plus '.zip'; a blank friendly name yields the
                // GUID alone.
                fn = FileIO.SanitizeFileName(fn + Guid.NewGuid().ToString().Replace("-", "") + ".zip");

                string path = Path.Combine(ai.StorageDirectory, fn);
                if (data is Byte[])
                    Compression.Zip((Byte[])data, FriendlyName.Get(context), path, Password.Get(context),ref error);
                else if (data is List<string>)
                {
                    List<string> val = (List<string>)data;
                    Compression.Zip(val, path,Password.Get(context), ref error);
                }
                else if (data is string)
                    Compression.Zip(data.C2Str(), path, Password.Get(context), ref error);

                ErrorMessage.Set(context, error);
                FileName.Set(context, path);
                AbsoluteURL.Set(context, ai.StorageUrl + "/" + fn);
            }
            catch(Exception e)
            {
                // Any exception is reported through ErrorMessage instead of failing the workflow.
                ErrorMessage.Set(context, e.Message);
            }
            
        }
    }
}
