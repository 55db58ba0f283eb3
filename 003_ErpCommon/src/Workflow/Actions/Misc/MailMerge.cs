/*
 * Workflow activity that fills a stored letter template with data from an entity record and
 * returns the merged body. It reads the template row by ID and builds an ErpModel.Core.Entity for
 * the same entity name and record. It gives that entity the query string, workflow context and
 * metadata, and lets ReplaceLetterTokens rewrite the body in place.
 */
using System.Activities;
using System.ComponentModel;
using ErpModel;
using System.Collections.Generic;
using ErpModel.Core;
using HelperLib.Extensions;

namespace Erp.Common.Workflow.Actions.Misc
{
    public sealed class MailMerge : NativeActivity
    {
      

        [Category("Input")]
        [RequiredArgument]
        public InArgument<ErpEntity> Entity
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> LetterID
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> LetterIDString
        {
            get;
            set;
        }

        [Category("Output")]
        public OutArgument<string> Result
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
                ErpEntity entity = Entity.Get(context);

                string sql = "";
                HelperLib.DAL.IDataTier dal = Core.Util.GetDataConnection(context);
                Dictionary<string, object> parameters = new Dictionary<string, object>();
                sql = @"select * from tbl_CORE_LetterTemplates where LetterTemplates_Pid=@TmplID;";
                // LetterIDString wins over LetterID when it is not blank, and the chosen value is
                // bound as a parameter.
                parameters["@TmplID"] = LetterIDString.Get(context).IsBlank() ? LetterID.Get(context) : LetterIDString.Get(context);
                Dictionary<string, object> drLetter = dal.GetRecord(sql, parameters);

                string subject = "";
                // Only the body is taken from the template; the subject starts empty and its
                // merged value is discarded.
                string body = drLetter["LetterBody"].C2Str();
                Dictionary<string, object> runTimeParams = new Dictionary<string, object>();
                // @EID and @ID carry the entity name and record ID as runtime parameters for the
                // token replacement.
                runTimeParams["@EID"] = entity.EntityName;
                runTimeParams["@ID"] = entity.RecordID;
                ErpModel.Core.Entity ent = new ErpModel.Core.Entity(Core.Util.GetDbCfg(context), "", ErpModel.Core.LayoutTypes.Normal, entity.EntityName, entity.RecordID, "");
                ent.QS = Core.Util.GetQueryString(context);
                ent.WfContext = context;
                ent.FromWorkflow = true;
                ent.MetaData = ai.GetMetaData(context);
                ent.ReplaceLetterTokens(ref subject, ref body, false, "", "", "", context, ent.MetaData, runTimeParams);
                Result.Set(context,body);
            }
            catch (System.Exception e)
            {
                // Any exception, such as one from a null Entity input, is reported through
                // ErrorMessage and leaves Result unset.
                ErrorMessage.Set(context, e.Message);
            }
            
        }
    }
}
