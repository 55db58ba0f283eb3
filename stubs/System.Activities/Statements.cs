// Stand-in for System.Activities.Statements: the control flow that XAML definitions compose.
using System.Collections.ObjectModel;

namespace System.Activities.Statements
{
    public sealed class Sequence : NativeActivity
    {
        public Sequence() { Activities = new Collection<Activity>(); Variables = new Collection<Variable>(); }
        public Collection<Activity> Activities { get; private set; }
        public Collection<Variable> Variables { get; private set; }

        protected override void Execute(NativeActivityContext context)
        {
            context.Instance.ChildEnv = Scope.Open(context, Variables);
            Next(context, 0);
        }

        void Next(NativeActivityContext context, int index)
        {
            if (index >= Activities.Count) return;
            context.Instance.Tag = index;
            context.ScheduleActivity(Activities[index], OnChildCompleted);
        }

        void OnChildCompleted(NativeActivityContext context, ActivityInstance completed)
        {
            Next(context, (int)context.Instance.Tag + 1);
        }
    }

    public sealed class While : NativeActivity
    {
        public While() { Variables = new Collection<Variable>(); }
        public InArgument<bool> Condition { get; set; }
        public Activity Body { get; set; }
        public Collection<Variable> Variables { get; private set; }

        protected override void Execute(NativeActivityContext context)
        {
            context.Instance.ChildEnv = Scope.Open(context, Variables);
            Loop(context);
        }

        void Loop(NativeActivityContext context)
        {
            context.Instance.Values.Remove(Condition);
            if (Condition.Get(context) && Body != null) context.ScheduleActivity(Body, (c, i) => Loop(c));
        }
    }

    public sealed class If : NativeActivity
    {
        public InArgument<bool> Condition { get; set; }
        public Activity Then { get; set; }
        public Activity Else { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            var next = Condition.Get(context) ? Then : Else;
            if (next != null) context.ScheduleActivity(next);
        }
    }

    public sealed class Assign : NativeActivity
    {
        /// <summary>
        /// The library's non-generic Assign takes an untyped OutArgument and InArgument. Here both
        /// are fixed to object.
        /// </summary>
        public OutArgument<object> To { get; set; }
        public InArgument<object> Value { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            To.Set(context, Value.Get(context));
        }
    }

    internal static class Scope
    {
        public static Environment Open(NativeActivityContext context, Collection<Variable> variables)
        {
            if (variables.Count == 0) return context.Instance.ArgEnv;
            var env = new Environment(context.Instance.ArgEnv);
            foreach (var v in variables)
            {
                object init = null;
                if (v.Default != null)
                {
                    string d = v.Default.Trim();
                    init = d.StartsWith("[") && d.EndsWith("]") ? VbExpression.Evaluate(d.Substring(1, d.Length - 2), env) : d;
                }
                env.Declare(v, new Location(v.Type, init));
            }
            return env;
        }
    }
}
