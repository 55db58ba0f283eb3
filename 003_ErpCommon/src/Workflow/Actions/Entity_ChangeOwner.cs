using Erp.Common.Workflow.Core;
using ErpModel.Core;
using HelperLib.DAL;
using HelperLib.Extensions;
using System.Activities;
using System.Collections.Generic;
using System.ComponentModel;

namespace Erp.Common.Workflow.Actions
{
    /// <summary>
    /// An activity to Change the OwnerUser_FID to a specific userid
	/// <remarks>This activity enables to change the current user id of the entity so that not the same owner is assigned to entity</remarks>
	/// </summary>
	public sealed class Entity_ChangeOwner : NativeActivity<ErpEntity>
	{
		/// <summary>
		/// The Entity To Modify 
		/// </summary>
		[RequiredArgument]
		public InArgument<ErpEntity> Entity { get; set; }

		/// <summary>
		/// New OwnerUser_Fid value
		/// </summary>
		[DefaultValue("")]
		public InArgument<string> NewUserID { get; set; }
        [DefaultValue("\"\"")]
        public InArgument<string> NewUserFilter { get; set; }
		
		[DefaultValue(true)]
		public InArgument<bool> ModifyWfEntity { get; set; }
		
        protected override void Execute(NativeActivityContext context)
        {
            // When ModifyWfEntity is true, the workflow's own entity is used and the Entity
            // argument is ignored.
            ErpEntity entity = ModifyWfEntity.Get(context) ? Util.GetEntity(context) : Entity.Get(context);
            // A blank NewUserID leaves the record untouched, and the entity is still returned.
            if (!NewUserID.Get(context).IsBlank())
            {
                // The change goes straight to the table row with the entity's RecordID. Nothing on
                // the entity object itself is changed here.
                string cmd = "update " + entity.EntityName + " set OwnerUser_Fid=@UserID where " + entity.PkColumn + "=@ID";
                // The stored owner is the value GetRecordSelectorID returns for NewUserID, not
                // NewUserID as given.
                Util.GetDataConnection(context).Execute(cmd,
                    new Dictionary<string, object>() { { "@ID", entity.RecordID }, { "@UserID", Util.GetRecordSelectorID(context, NewUserID.Get(context)) } });
            }
            this.Result.Set(context, entity);
		}
    }
}
