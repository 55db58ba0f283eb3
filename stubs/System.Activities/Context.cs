// Stand-in for System.Activities: execution contexts, bookmarks, the data context and value conversion.
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;

namespace System.Activities
{
    internal sealed class Location
    {
        public Location(Type type, object value) { Type = type; _value = ValueConverter.To(value, type); }
        public Type Type { get; private set; }
        object _value;
        /// <summary>
        /// Each assignment is converted to the location's type here, so the string "5" stored into
        /// an int variable becomes 5; in System.Activities a Location&lt;T&gt; accepts only values
        /// of type T.
        /// </summary>
        public object Value { get { return _value; } set { _value = ValueConverter.To(value, Type); } }
    }

    /// <summary>Names and variables visible to an activity; VB names ignore case.</summary>
    internal sealed class Environment
    {
        readonly Environment _parent;
        readonly Dictionary<string, Location> _names = new Dictionary<string, Location>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<Variable, Location> _vars = new Dictionary<Variable, Location>();
        public Environment(Environment parent) { _parent = parent; }

        public void Declare(string name, Location loc) { _names[name] = loc; }
        public void Declare(Variable v, Location loc) { _vars[v] = loc; if (!string.IsNullOrEmpty(v.Name)) _names[v.Name] = loc; }

        public Location Find(string name)
        {
            Location l;
            for (var e = this; e != null; e = e._parent)
                if (e._names.TryGetValue(name, out l)) return l;
            return null;
        }

        public Location Find(Variable v)
        {
            Location l;
            for (var e = this; e != null; e = e._parent)
                if (e._vars.TryGetValue(v, out l)) return l;
            return null;
        }

        public Dictionary<string, Location> Visible()
        {
            var all = new Dictionary<string, Location>(StringComparer.OrdinalIgnoreCase);
            for (var e = this; e != null; e = e._parent)
                foreach (var kv in e._names)
                    if (!all.ContainsKey(kv.Key)) all[kv.Key] = kv.Value;
            return all;
        }
    }

    internal static class ValueConverter
    {
        public static object Default(Type t) { return t.IsValueType ? Activator.CreateInstance(t) : null; }

        public static object To(object value, Type t)
        {
            if (t == typeof(object)) return value;
            if (value == null || value is DBNull) return Default(t);
            if (t.IsInstanceOfType(value)) return value;
            Type u = Nullable.GetUnderlyingType(t) ?? t;
            if (u.IsEnum) return value is string ? Enum.Parse(u, (string)value, true) : Enum.ToObject(u, value);
            if (value is string)
            {
                var s = (string)value;
                if (u == typeof(string[])) return s.Split(',');
                if (u == typeof(bool)) return bool.Parse(s.Trim());
                var conv = TypeDescriptor.GetConverter(u);
                if (conv != null && conv.CanConvertFrom(typeof(string))) return conv.ConvertFromInvariantString(s);
            }
            if (value is IConvertible && typeof(IConvertible).IsAssignableFrom(u))
                return Convert.ChangeType(value, u, CultureInfo.InvariantCulture);
            throw new InvalidCastException("Cannot convert " + value.GetType().Name + " to " + t.Name + ".");
        }
    }

    public class Bookmark
    {
        public Bookmark(string name) { Name = name; }
        public string Name { get; private set; }
    }

    public sealed class BookmarkInfo
    {
        internal BookmarkInfo(string name, string owner) { BookmarkName = name; OwnerDisplayName = owner; }
        public string BookmarkName { get; private set; }
        public string OwnerDisplayName { get; private set; }
    }

    public enum BookmarkResumptionResult { Success, NotFound, NotReady }

    public delegate void BookmarkCallback(NativeActivityContext context, Bookmark bookmark, object value);
    public delegate void CompletionCallback(NativeActivityContext context, ActivityInstance completedInstance);

    public enum ActivityInstanceState { Executing, Closed, Canceled, Faulted }

    /// <summary>One run of an activity: its argument values, pending work and scope.</summary>
    public sealed class ActivityInstance
    {
        internal ActivityInstance(Activity activity, ActivityInstance parent, Environment argEnv)
        {
            Activity = activity; Parent = parent; ArgEnv = argEnv; ChildEnv = argEnv;
            State = ActivityInstanceState.Executing;
            // Ids here are random GUID strings; System.Activities numbers the instances within a
            // workflow instead, so their ids are the strings "1", "2", "3" and so on.
            Id = Guid.NewGuid().ToString("N");
        }
        public Activity Activity { get; private set; }
        public ActivityInstanceState State { get; internal set; }
        public string Id { get; private set; }
        internal ActivityInstance Parent;
        internal Environment ArgEnv;      // where the activity's arguments are evaluated
        internal Environment ChildEnv;    // where the children it schedules run
        internal readonly Dictionary<Argument, object> Values = new Dictionary<Argument, object>();
        internal int Pending;
        internal CompletionCallback OnCompleted;
        internal Action<ActivityInstance> OnCompletedInternal;
        internal object Tag;
        public bool IsCompleted { get { return State != ActivityInstanceState.Executing; } }
    }

    public class ActivityContext
    {
        internal readonly WorkflowExecutor Executor;
        internal readonly ActivityInstance Instance;
        internal ActivityContext(WorkflowExecutor executor, ActivityInstance instance) { Executor = executor; Instance = instance; }

        public Guid WorkflowInstanceId { get { return Executor.Id; } }
        public string ActivityInstanceId { get { return Instance.Id; } }

        /// <summary>The variables and arguments in scope, as properties (get and set).</summary>
        public WorkflowDataContext DataContext { get { return new WorkflowDataContext(Instance.ArgEnv); } }

        public T GetExtension<T>() where T : class { return Executor.GetExtension<T>(); }

        public T GetValue<T>(InArgument<T> argument) { return argument.Get(this); }
        public void SetValue<T>(OutArgument<T> argument, T value) { argument.Set(this, value); }

        internal object GetArgumentValue(Argument a)
        {
            object v;
            if (Instance.Values.TryGetValue(a, out v)) return v;
            if (a.Direction == ArgumentDirection.Out) return ValueConverter.Default(a.ArgumentType);
            v = ValueConverter.To(a.Evaluate(this), a.ArgumentType);
            Instance.Values[a] = v;
            return v;
        }

        internal void SetArgumentValue(Argument a, object value)
        {
            value = ValueConverter.To(value, a.ArgumentType);
            Instance.Values[a] = value;
            if (a.Direction != ArgumentDirection.In) a.AssignTarget(this, value);
        }
    }

    public class NativeActivityContext : ActivityContext
    {
        internal NativeActivityContext(WorkflowExecutor e, ActivityInstance i) : base(e, i) { }

        public Bookmark CreateBookmark(string name, BookmarkCallback callback)
        {
            var a = Instance.Activity;
            var n = a as INativeRunner;
            if (n == null || !n.InducesIdle) throw new InvalidOperationException("Activity '" + a.DisplayName + "' creates a bookmark but CanInduceIdle is false.");
            return Executor.CreateBookmark(Instance, name, callback);
        }

        public Bookmark CreateBookmark(string name) { return CreateBookmark(name, null); }

        public ActivityInstance ScheduleActivity(Activity activity, CompletionCallback onCompleted)
        {
            return Executor.Schedule(activity, Instance, Instance.ChildEnv, onCompleted, null);
        }

        public ActivityInstance ScheduleActivity(Activity activity) { return ScheduleActivity(activity, null); }

    }

    public sealed class CodeActivityContext : ActivityContext
    {
        internal CodeActivityContext(WorkflowExecutor e, ActivityInstance i) : base(e, i) { }
    }

    public sealed class AsyncCodeActivityContext : ActivityContext
    {
        internal AsyncCodeActivityContext(WorkflowExecutor e, ActivityInstance i) : base(e, i) { }
        public object UserState { get; set; }
    }

    /// <summary>Variables and arguments in scope as property descriptors over their locations.</summary>
    public sealed class WorkflowDataContext : CustomTypeDescriptor
    {
        readonly Environment _env;
        internal WorkflowDataContext(Environment env) { _env = env; }

        public override PropertyDescriptorCollection GetProperties() { return GetProperties(null); }

        public override PropertyDescriptorCollection GetProperties(Attribute[] attributes)
        {
            var list = new List<PropertyDescriptor>();
            if (_env != null)
                foreach (var kv in _env.Visible()) list.Add(new LocationDescriptor(kv.Key, kv.Value));
            return new PropertyDescriptorCollection(list.ToArray());
        }

        sealed class LocationDescriptor : PropertyDescriptor
        {
            readonly Location _loc;
            public LocationDescriptor(string name, Location loc) : base(name, null) { _loc = loc; }
            public override Type ComponentType { get { return typeof(WorkflowDataContext); } }
            public override bool IsReadOnly { get { return false; } }
            public override Type PropertyType { get { return _loc.Type; } }
            public override bool CanResetValue(object component) { return false; }
            public override object GetValue(object component) { return _loc.Value; }
            public override void ResetValue(object component) { }
            public override void SetValue(object component, object value) { _loc.Value = value; }
            public override bool ShouldSerializeValue(object component) { return false; }
        }
    }
}
