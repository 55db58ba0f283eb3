using System;
using System.Collections.Generic;
using System.Activities;
using HelperLib.DAL;
using HelperLib.Conversion;
using HelperLib.Collections;
using HelperLib.Data;
using Erp.Common.Workflow.Core;
using Erp.Workflow;
using ErpModel;
using HelperLib.Extensions;

namespace Erp.Common.Workflow.Actions.UserDecision
{
    /// <summary>
    /// Records the users to whom a decision request is sent, falling back to a fail safe user when the list is empty.
    /// </summary>
    public sealed class SendRequestToUsers : NativeActivity
    {
        /// <summary>
        /// List of users who supposedly read this request.
        /// </summary>
        public InArgument<List<ErpEntity>> UserList { get; set; }
        /// <summary>
        /// DecisionGUID to identify this decision.
        /// </summary>
        public InArgument<string> DecisionGUID { get; set; }
        /// <summary>
        /// Username of fail safe user.
        /// </summary>
        public InArgument<string> FailSafeUser { get; set; }
        /// <summary>
        /// True, if notification needs to be send between sending of requests. False, if notification will be sent in the same thread.
        /// </summary>
        public InArgument<bool> NotifyUsers { get; set; }
        /// <summary>
        /// Message to be send to users
        /// </summary>
        public InArgument<MessageSettings> Message { get; set; }
        /// <summary>
        /// Custom message list for each user from the datatable returned by GetMessage Activity
        /// </summary>
        public InArgument<List<string[]>> UserMessages { get; set; }
        /// <summary>
        /// Used Internally.
        /// </summary>
        /// <param name="context"></param>
        protected override void Execute(NativeActivityContext context)
        {
            string SQL = "";
            var dt = Util.GetDataConnection(context);
            var parameters = new Dictionary<string, object>();
            parameters["@IsFailSafeUser"] = false;
            var users = UserList.Get(context);
            if (users.Count <= 0) //if user list is empty get failsafe user
            {
                string id = Util.GetRecordSelectorID(context, FailSafeUser.Get(context));
                if (C.IsBlank(id))
                {
                    SQL ="select top 1 Users_Pid from tbl_sys_users join tbl_sys_users_roleassignment "+
                                "on Users_Pid=parent_key join tbl_sys_userrole on child_key=UserRole_Pid "+
                                "where userRoleCode='A' and userRoleName='Admin' and tbl_sys_users.Company_fid=@CompanyID";
                    id = C.Str(dt.GetValue(SQL, new Dictionary<string, object>()
                        { { "@CompanyID", Util.GetApplicationInfo(context).CompanyID } }));
                }
                if (C.IsBlank(id)) //still empty, use superadmin
                {
                    SQL = "select top 1 Users_Pid from tbl_sys_users join tbl_sys_users_roleassignment "+
                                "on Users_Pid=parent_key join tbl_sys_userrole on child_key=UserRole_Pid "+
                                "where userRoleCode='SA' and userRoleName='superadmin' ";
                    id = C.Str(dt.GetValue(SQL, null));
                }
                //get failsafe user and add to the list.
                if (!C.IsBlank(id))
                {
                    var user = new ErpEntity("tbl_sys_users", id, Util.GetDbCfg(context));
                    user.LazyLoadEntity();
                    users.Add(user);
                    parameters["@IsFailSafeUser"] = true;
                }
            }

            parameters["Context"] = context;            
            SQL = "insert into tbl_CORE_Workflow_Receivers(WFID,DecisionGUID,User_Fid,SentDate,MailLog_fid,IsFailSafeUser) values(@WFID,@DecisionGUID,@User_Fid,'" +
                   ErpModel.Globals.AppManager.GetDateString() + "',@MailLog_fid,@IsFailSafeUser)";
            dt.BulkExecute(SQL,parameters, new Func(getdata));
        }

        private bool getdata(int i, Dictionary<string,object> parameters)
        {
            var context = (NativeActivityContext)parameters["Context"];
            var users = UserList.Get(context);
            if (i == users.Count) //completed
                return false;
            var notfyUsers = NotifyUsers.Get(context);
            var decisionGUID = DecisionGUID.Get(context);
            var message = Message.Get(context);
            var user = users[i];
            parameters["@WFID"] = context.WorkflowInstanceId.ToString();
            parameters["@DecisionGUID"] = decisionGUID;
            parameters["@User_Fid"] = user.RecordID;
            var userMessages = UserMessages.Get(context);
            if (userMessages != null && userMessages.Count > i)
                parameters["@MailLog_fid"] = userMessages[i][0].C2Int();
            else
                parameters["@MailLog_fid"] = null;
            return true;
        }
    }
}
