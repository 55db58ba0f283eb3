/*
 * Workflow activity that appends a tagged debug line to the application's DebugMessage text, in
 * the form #DEBUG#State:value.
 */
using System.Activities;
using System.ComponentModel;
using ErpModel;
using HelperLib.Extensions;

namespace Erp.Common.Workflow.Actions.Misc
{
    public sealed class _WriteDebugMessage : NativeActivity
        {
            [Category("Input")]
            [RequiredArgument]
            public InArgument<object> DebugData
            {
                get;
                set;
            }

            [Category("Input")]
            [RequiredArgument]
            public InArgument<string> State
            {
                get;
                set;
            }

            protected override void Execute(NativeActivityContext context)
            {
                // Any exception is ignored, so writing a debug message does not interrupt the
                // workflow.
                try
                {
                    string v = DebugData.Get(context).C2Str();
                    // Nothing is appended when either the data text or the state is blank; e.g.
                    // State 'Start' with data 42 appends '#DEBUG#Start:42'.
                    if (!v.IsBlank() && !State.Get(context).IsBlank())
                    {
                        ApplicationInfo appInfo = Core.Util.GetApplicationInfo(context);
                        appInfo.DebugMessage += "#DEBUG#" + State.Get(context) + ":" +v;
                    }
                }
                catch { }
            }
        }
}
