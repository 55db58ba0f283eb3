/*
 * Replaces the tokens in Message by passing it to ReplaceLetterTokens on an Entity built only for
 * this call. That entity carries the workflow's database configuration, query string, context and
 * metadata. The text it leaves in msg becomes the result.
 */
using Erp.Common.Workflow.Core;
using ErpModel.Core;
using HelperLib.Extensions;
using HelperLib.Data;
using HelperLib.DAL;
using System.Activities;
using System.Collections.Generic;

namespace Erp.Common.Workflow.Actions.Misc
{
    /// <summary>
    /// An activity to replace the tokens in a provided message.
    /// </summary>
    public sealed class _ReplaceTokens : NativeActivity<string>
    {
      public InArgument<string> Message { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            var msg = Message.Get(context).C2Str();
            var nfo = Util.GetApplicationInfo( context );
            LiteSet MD = nfo.GetMetaData( context );
            // Empty names and an Undefined layout mean the entity stands for no particular record;
            // it only carries settings for token replacement.
            Entity ent = new Entity(Util.GetDbCfg( context ), "", LayoutTypes.Undefined, "", "", "");
            ent.QS = Util.GetQueryString(context);
            ent.WfContext = context;
            var res = "";
            var dbDataRetrievers = new List<DbDataRetriever>();
            ent.FromWorkflow = true;
            try
            {
                ent.MetaData= MD;
                var toBeSentEmails = new Dictionary<string, object>();
                ent.ReplaceLetterTokens(ref res, ref msg, true, "", "","",context, ent.MetaData, toBeSentEmails);
            }
            catch { }     
            // Any exception in the replacement is swallowed, so the result is whatever msg holds
            // when the call returned or threw.
            this.Result.Set( context, msg );
        }
    }
}
