/*
 * Workflow activity that builds an ErpEntity from the entity ID, the record ID resolved through
 * GetRecordSelectorID, and the database config, then returns that entity as the activity result.
 */
using System;
using System.Activities;
using System.ComponentModel;
using ErpModel;
using HelperLib.Data;
using ErpModel.Core;
using HelperLib.Extensions;

namespace Erp.Common.Workflow.Actions
{
    public sealed class Entity_Load : NativeActivity<ErpEntity>
    {
        [Category("Input")]
        public InArgument<String> RecordID
        {
            get;
            set;
        }

        [Category("Input")]
        [RequiredArgument]
        public InArgument<String> EntityID
        {
            get;
            set;
        }

        protected override void Execute(NativeActivityContext context)
        {
            ErpEntity e = new ErpEntity(EntityID.Get(context), Core.Util.GetRecordSelectorID(context, RecordID.Get(context)), Core.Util.GetDbCfg(context));

            // LazyLoadEntity runs only when both IDs are non-blank; otherwise the entity is
            // returned without it being called.
            if (!EntityID.Get(context).IsBlank() && !RecordID.Get(context).IsBlank())
                e.LazyLoadEntity();
            Result.Set(context, e);
        }
    }
}
