/*
 * Declares an empty scheduling task type whose only member is a parameterless constructor.
 */
using Erp.Common.Workflow.Core;
using HelperLib.Data;
using HelperLib.Files;
using HelperLib.Extensions;
using HelperLib.Conversion;
using HelperLib.DAL;
using HelperLib.Utility;
using ErpModel.Model;
using HelperLib.Notify;

namespace Erp.Common.Scheduling
{
    public class EmailTask
    {
        public EmailTask()
        {

        }
    }
}
