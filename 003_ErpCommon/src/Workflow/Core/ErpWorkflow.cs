/*
 * Sets up a Windows Workflow Foundation run for a workflow ID. The constructor stores the ID and
 * calls the definition loader. Run loads an activity with ActivityXamlServices, passes a new
 * ErpEntity as the one input named erpEntity, and starts a WorkflowApplication.
 */
using System;
using System.Collections.Generic;
using System.Activities;
using Erp.Common.Workflow.Core;
using System.Activities.Hosting;
using System.Resources;
using System.Activities.XamlIntegration;
using Erp.Common.Workflow.Activities;
namespace Erp.Common.Workflow.Core
{
    public class ErpWorkflow
    {
        public String WFID { get; set; }
        public String RecordID { get; set; }
        public String EntityID { get; set; }

        public ErpWorkflow(String wfid)
        {
            this.WFID = wfid;
            LoadWfDefinition();
        }
        private void LoadWfDefinition()
        { 
        }

       
        public void Run()
        {
            var init = ActivityXamlServices.Load("");
            var parameters = new Dictionary<String, Object>();
            var erpEntity = new ErpEntity(null);
            parameters["erpEntity"] = erpEntity;
            WorkflowApplication wfApp = new WorkflowApplication(init, parameters);
            // Returning Unload makes the runtime persist the instance and unload it from memory
            // whenever it goes idle at a persistable point.
            wfApp.PersistableIdle = (e1) =>
            {
                return PersistableIdleAction.Unload;
            };

            wfApp.Unloaded = (e1) =>
            {
            };

            wfApp.Idle = (e1) =>
            {
            };

            wfApp.Completed = (e1) =>
            {

            };

            // WorkflowApplication.Run schedules the workflow and returns, and execution continues
            // asynchronously.
            wfApp.Run();
        }
    }
}
