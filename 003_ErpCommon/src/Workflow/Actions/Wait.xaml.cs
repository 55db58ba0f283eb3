using System.Activities;

namespace Erp.Common.Workflow.Actions
{
    public partial class Wait : Activity
    {
    }
}
