// Stand-in for System.Activities (Windows Workflow Foundation 4): the activity base classes.
// Activities are definitions; everything a run changes lives in the runtime's ActivityInstance.
using System.Collections.ObjectModel;

namespace System.Activities
{
    public abstract class Activity
    {
        Activity _body;
        bool _bodyBuilt;
        readonly object _bodyLock = new object();

        protected Activity() { DisplayName = GetType().Name; }

        public string DisplayName { get; set; }

        /// <summary>Builds the activity's body; used by activities defined by composition (XAML or code).</summary>
        protected virtual Func<Activity> Implementation { get; set; }

        internal Activity GetBody()
        {
            lock (_bodyLock)
            {
                if (!_bodyBuilt)
                {
                    var f = Implementation;
                    _body = f == null ? null : f();
                    _bodyBuilt = true;
                }
                return _body;
            }
        }

        public override string ToString() { return DisplayName; }
    }

    public abstract class Activity<TResult> : Activity
    {
        public OutArgument<TResult> Result { get; set; }
    }

    public abstract class NativeActivity : Activity, INativeRunner
    {
        protected abstract void Execute(NativeActivityContext context);
        protected virtual bool CanInduceIdle { get { return false; } }
        void INativeRunner.RunExecute(NativeActivityContext c) { Execute(c); }
        bool INativeRunner.InducesIdle { get { return CanInduceIdle; } }
    }

    public abstract class NativeActivity<TResult> : Activity<TResult>, INativeRunner
    {
        protected abstract void Execute(NativeActivityContext context);
        protected virtual bool CanInduceIdle { get { return false; } }
        void INativeRunner.RunExecute(NativeActivityContext c) { Execute(c); }
        bool INativeRunner.InducesIdle { get { return CanInduceIdle; } }
    }

    public abstract class CodeActivity : Activity, ICodeRunner
    {
        protected abstract void Execute(CodeActivityContext context);
        void ICodeRunner.Run(CodeActivityContext c) { Execute(c); }
    }

    public abstract class CodeActivity<TResult> : Activity<TResult>, ICodeRunner
    {
        protected abstract TResult Execute(CodeActivityContext context);
        void ICodeRunner.Run(CodeActivityContext c) { Result.Set(c, Execute(c)); }
    }

    public abstract class AsyncCodeActivity : Activity
    {
        protected abstract IAsyncResult BeginExecute(AsyncCodeActivityContext context, AsyncCallback callback, object state);
        protected abstract void EndExecute(AsyncCodeActivityContext context, IAsyncResult result);
        protected virtual void Cancel(AsyncCodeActivityContext context) { }
        internal IAsyncResult RunBegin(AsyncCodeActivityContext c, AsyncCallback cb) { return BeginExecute(c, cb, null); }
        internal void RunEnd(AsyncCodeActivityContext c, IAsyncResult r) { EndExecute(c, r); }
    }

    /// <summary>An activity whose arguments are declared as data, as a XAML definition with x:Class and x:Members loads.</summary>
    public sealed class DynamicActivity : Activity
    {
        public DynamicActivity() { Properties = new Collection<DynamicActivityProperty>(); }
        public string Name { get; set; }
        /// <summary>
        /// This is a plain Collection, so properties can't be looked up by name, whereas in
        /// System.Activities the Properties of a DynamicActivity form a KeyedCollection indexed by
        /// Name.
        /// </summary>
        public Collection<DynamicActivityProperty> Properties { get; private set; }
        public new Func<Activity> Implementation { get { return base.Implementation; } set { base.Implementation = value; } }
    }

    public class DynamicActivityProperty
    {
        public string Name { get; set; }
        /// <summary>InArgument&lt;T&gt;, OutArgument&lt;T&gt; or InOutArgument&lt;T&gt;.</summary>
        public Type Type { get; set; }
        public object Value { get; set; }
    }

    internal interface ICodeRunner
    {
        void Run(CodeActivityContext c);
    }

    internal interface INativeRunner
    {
        void RunExecute(NativeActivityContext c);
        bool InducesIdle { get; }
    }

    [AttributeUsage(AttributeTargets.Property)]
    public sealed class RequiredArgumentAttribute : Attribute { }
}
