using Erp.Common.Workflow.Core;
using HelperLib.Conversion;
using HelperLib.DAL;
using ErpModel.Core;
using System.Activities;
using System.Collections.Generic;
using System.ComponentModel;

namespace Erp.Common.Workflow.Actions
{
    /// <summary>
    /// An activity to Lock/Unlock an Entity.
	/// <remarks>When An Entity has IsLocked column after this activity it can be locked or unlocked
	/// when entity locked defaultly users can't modify the Entity.
	/// There are modifications available after lock operation.</remarks>
	/// </summary>
	public sealed class Entity_Lock : NativeActivity<ErpEntity>
	{
		/// <summary>
		/// The Entity to Lock/Unlock 
		/// </summary>
		[RequiredArgument]
		public InArgument<ErpEntity> Entity { get; set; }

		/// <summary>
		/// True for locking the entity false for unlocking
		/// </summary>
		[RequiredArgument]
		[DefaultValue(false)]
		public InArgument<bool> Lock { get; set; }

		/// <summary>
		/// Allow owner of the entity modify its record while for other users locked
		/// </summary>
		[DefaultValue(false)]
		public InArgument<bool> AllowOwnerAccess { get; set; }

		/// <summary>
		/// Change the owner of the entity record
		/// </summary>
		[DefaultValue(false)]
		public InArgument<bool> ChangeOwner { get; set; }

		/// <summary>
		/// If change owner option selected the userid value of the user record like someuser or fd63f38d-b352-4855-917a-e34cce486533
		/// you can use variables to pass it
		/// </summary>
		[DefaultValue("")]
		public InArgument<string> LockOwnerID { get; set; }
        
		/// <summary>
		/// Sets false when the workflow is for before operation in before operation the entity is the tied to method
		/// </summary>
		public InArgument<bool> ModifyWfEntity { get; set; }

		
        protected override void Execute(NativeActivityContext context)
        {
            // When ModifyWfEntity is true, the workflow's own entity is used and the Entity
            // argument is ignored.
            ErpEntity entity = ModifyWfEntity.Get(context) ? Util.GetEntity(context) : Entity.Get(context);

            string lockOwnerId = "";
            // The owner is changed only when both AllowOwnerAccess and ChangeOwner are true.
            // Otherwise lockOwnerId stays blank and the owner column is left out of the update.
            // This also applies when unlocking.
            if (AllowOwnerAccess.Get(context) && ChangeOwner.Get(context))
            {
                lockOwnerId = Util.GetRecordSelectorID(context, LockOwnerID.Get(context));
            }
            string cmd = "update " + entity.EntityName + " set IsLocked=@Lock"
                 + (lockOwnerId.IsBlank() ? "" : ",OwnerUser_Fid=@LockOwnerID") + " where " + entity.PkColumn + "=@ID";
            // IsLocked is 0 when unlocking, 1 when locking with owner access and 2 when locking
            // for everyone. For example, Lock true with AllowOwnerAccess false gives 2.
            // @LockOwnerID is always passed, even when the command does not use it.
            Util.GetDataConnection(context).Execute(cmd,
                new Dictionary<string, object>() { { "@ID", entity.RecordID }, { "@Lock", Lock.Get(context) ? (AllowOwnerAccess.Get(context) ? 1 : 2) :0 }, { "@LockOwnerID", lockOwnerId } });
            this.Result.Set(context, entity);
        }
    }
}
