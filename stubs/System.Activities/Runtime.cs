// Stand-in for System.Activities: the scheduler behind WorkflowApplication (one worker thread a run,
// a work queue, bookmarks, async activities) and the WorkflowApplication host API.
using System.Activities.Hosting;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Reflection;
using System.Threading;

namespace System.Activities
{
    internal sealed class WorkflowExecutor
    {
        sealed class BookmarkEntry { public ActivityInstance Owner; public BookmarkCallback Callback; public Bookmark Bookmark; }

        readonly object _sync = new object();
        readonly Queue<Action> _work = new Queue<Action>();
        readonly Dictionary<string, BookmarkEntry> _bookmarks = new Dictionary<string, BookmarkEntry>();
        int _asyncPending;
        internal readonly List<object> Extensions = new List<object>();

        public WorkflowExecutor(Guid id) { Id = id; }
        public Guid Id { get; private set; }
        public bool IsCompleted { get; private set; }
        public Exception Fault { get; private set; }
        public ActivityInstance Root { get; private set; }
        public Dictionary<string, object> Outputs { get; private set; }
        Environment _rootEnv;
        Dictionary<string, Location> _rootLocations;

        public T GetExtension<T>() where T : class
        {
            lock (Extensions)
                foreach (var e in Extensions) { var t = e as T; if (t != null) return t; }
            return null;
        }

        public void Start(Activity root, IDictionary<string, object> inputs)
        {
            _rootEnv = new Environment(null);
            _rootLocations = new Dictionary<string, Location>(StringComparer.OrdinalIgnoreCase);
            var dyn = root as DynamicActivity;
            if (dyn != null)
            {
                foreach (var p in dyn.Properties)
                {
                    Type t = p.Type.IsGenericType ? p.Type.GetGenericArguments()[0] : typeof(object);
                    var loc = new Location(t, p.Value);
                    _rootLocations[p.Name] = loc;
                    _rootEnv.Declare(p.Name, loc);
                }
                if (inputs != null)
                    foreach (var kv in inputs)
                    {
                        Location loc;
                        if (!_rootLocations.TryGetValue(kv.Key, out loc))
                            throw new ArgumentException("The root activity has no argument named '" + kv.Key + "'.");
                        loc.Value = kv.Value;
                    }
            }
            else
            {
                EnsureArguments(root);
                foreach (var p in ArgumentProperties(root.GetType()))
                {
                    var arg = (Argument)p.GetValue(root, null);
                    object v = null;
                    if (inputs != null && inputs.ContainsKey(p.Name)) v = inputs[p.Name];
                    var loc = new Location(arg.ArgumentType, v);
                    _rootLocations[p.Name] = loc;
                    _rootEnv.Declare(p.Name, loc);
                    if (!arg.IsBound) arg.BindText(p.Name);
                }
                if (inputs != null)
                    foreach (var k in inputs.Keys)
                        if (!_rootLocations.ContainsKey(k)) throw new ArgumentException("The root activity has no argument named '" + k + "'.");
            }
            Root = Schedule(root, null, _rootEnv, null, inst => Complete());
        }

        void Complete()
        {
            var outs = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            var dyn = Root.Activity as DynamicActivity;
            foreach (var kv in _rootLocations)
            {
                bool isOut;
                if (dyn != null)
                {
                    var p = FindProperty(dyn, kv.Key);
                    isOut = p != null && p.Type.IsGenericType && p.Type.GetGenericTypeDefinition() != typeof(InArgument<>);
                }
                else
                {
                    var pi = Root.Activity.GetType().GetProperty(kv.Key);
                    isOut = pi != null && ((Argument)pi.GetValue(Root.Activity, null)).Direction != ArgumentDirection.In;
                }
                if (isOut) outs[kv.Key] = kv.Value.Value;
            }
            Outputs = outs;
            IsCompleted = true;
        }

        static DynamicActivityProperty FindProperty(DynamicActivity d, string name)
        {
            foreach (var p in d.Properties) if (string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) return p;
            return null;
        }

        public void Post(Action a)
        {
            lock (_sync) { _work.Enqueue(a); Monitor.PulseAll(_sync); }
        }

        /// <summary>Runs queued work until the workflow completes, faults or waits on bookmarks only.</summary>
        public void RunToIdle()
        {
            while (true)
            {
                Action a;
                lock (_sync)
                {
                    while (_work.Count == 0 && _asyncPending > 0 && !IsCompleted) Monitor.Wait(_sync);
                    if (_work.Count == 0 || IsCompleted) return;
                    a = _work.Dequeue();
                }
                try { a(); }
                catch (TargetInvocationException e) { Terminate(e.InnerException ?? e); }
                catch (Exception e) { Terminate(e); }
            }
        }

        public bool HasWork { get { lock (_sync) return _work.Count > 0 || _asyncPending > 0; } }

        void Terminate(Exception e)
        {
            lock (_sync)
            {
                Fault = e;
                _work.Clear();
                _bookmarks.Clear();
                Outputs = new Dictionary<string, object>();
                IsCompleted = true;
                if (Root != null) Root.State = ActivityInstanceState.Faulted;
            }
        }

        internal ActivityInstance Schedule(Activity activity, ActivityInstance parent, Environment env, CompletionCallback cb, Action<ActivityInstance> internalCb)
        {
            var inst = new ActivityInstance(activity, parent, env) { OnCompleted = cb, OnCompletedInternal = internalCb };
            if (parent != null) parent.Pending++;
            Post(() => Execute(inst));
            return inst;
        }

        void Execute(ActivityInstance inst)
        {
            var a = inst.Activity;
            EnsureArguments(a);
            var native = a as INativeRunner;
            var code = a as ICodeRunner;
            var async = a as AsyncCodeActivity;
            if (native != null)
                native.RunExecute(new NativeActivityContext(this, inst));
            else if (code != null)
                code.Run(new CodeActivityContext(this, inst));
            else if (async != null)
            {
                var ctx = new AsyncCodeActivityContext(this, inst);
                inst.Pending++;
                lock (_sync) _asyncPending++;
                int done = 0;
                AsyncCallback callback = r =>
                {
                    if (Interlocked.Exchange(ref done, 1) == 1) return;
                    Post(() =>
                    {
                        lock (_sync) _asyncPending--;
                        async.RunEnd(ctx, r);
                        inst.Pending--;
                        TryComplete(inst);
                    });
                };
                async.RunBegin(ctx, callback);
            }
            else
            {
                var body = a.GetBody();
                if (body != null)
                {
                    // An activity built by composition: its arguments become the names its body sees.
                    var bodyEnv = new Environment(null);
                    var outs = new List<KeyValuePair<Argument, Location>>();
                    var ctx = new ActivityContext(this, inst);
                    if (!(a is DynamicActivity))
                        foreach (var p in ArgumentProperties(a.GetType()))
                        {
                            var arg = (Argument)p.GetValue(a, null);
                            var loc = new Location(arg.ArgumentType, arg.Direction == ArgumentDirection.Out ? null : ctx.GetArgumentValue(arg));
                            bodyEnv.Declare(p.Name, loc);
                            if (arg.Direction != ArgumentDirection.In) outs.Add(new KeyValuePair<Argument, Location>(arg, loc));
                        }
                    else
                        bodyEnv = inst.ArgEnv;
                    Schedule(body, inst, bodyEnv, null, child =>
                    {
                        foreach (var o in outs) ctx.SetArgumentValue(o.Key, o.Value.Value);
                    });
                }
            }
            TryComplete(inst);
        }

        internal void TryComplete(ActivityInstance inst)
        {
            if (inst.Pending > 0 || inst.State != ActivityInstanceState.Executing) return;
            inst.State = ActivityInstanceState.Closed;
            var parent = inst.Parent;
            if (inst.OnCompletedInternal != null) inst.OnCompletedInternal(inst);
            if (parent != null)
            {
                if (inst.OnCompleted != null) inst.OnCompleted(new NativeActivityContext(this, parent), inst);
                parent.Pending--;
                TryComplete(parent);
            }
        }

        internal Bookmark CreateBookmark(ActivityInstance owner, string name, BookmarkCallback cb)
        {
            lock (_sync)
            {
                if (_bookmarks.ContainsKey(name)) throw new InvalidOperationException("A bookmark named '" + name + "' already exists.");
                var b = new Bookmark(name);
                _bookmarks[name] = new BookmarkEntry { Owner = owner, Callback = cb, Bookmark = b };
                owner.Pending++;
                return b;
            }
        }

        public ReadOnlyCollection<BookmarkInfo> GetBookmarks()
        {
            lock (_sync)
            {
                var l = new List<BookmarkInfo>();
                foreach (var kv in _bookmarks) l.Add(new BookmarkInfo(kv.Key, kv.Value.Owner.Activity.DisplayName));
                return l.AsReadOnly();
            }
        }

        public BookmarkResumptionResult Resume(string name, object value)
        {
            BookmarkEntry e;
            lock (_sync)
            {
                if (!_bookmarks.TryGetValue(name, out e)) return BookmarkResumptionResult.NotFound;
                // A bookmark is removed on every resume here, so a second resume of the same name
                // returns NotFound. The library keeps a bookmark created with
                // BookmarkOptions.MultipleResume after it is resumed.
                _bookmarks.Remove(name);
            }
            Post(() =>
            {
                if (e.Callback != null) e.Callback(new NativeActivityContext(this, e.Owner), e.Bookmark, value);
                e.Owner.Pending--;
                TryComplete(e.Owner);
            });
            return BookmarkResumptionResult.Success;
        }

        static readonly Dictionary<Type, PropertyInfo[]> _argProps = new Dictionary<Type, PropertyInfo[]>();

        internal static PropertyInfo[] ArgumentProperties(Type t)
        {
            lock (_argProps)
            {
                PropertyInfo[] r;
                if (!_argProps.TryGetValue(t, out r))
                {
                    var l = new List<PropertyInfo>();
                    foreach (var p in t.GetProperties(BindingFlags.Instance | BindingFlags.Public))
                        if (typeof(Argument).IsAssignableFrom(p.PropertyType) && p.CanRead && p.CanWrite && p.GetIndexParameters().Length == 0)
                            l.Add(p);
                    _argProps[t] = r = l.ToArray();
                }
                return r;
            }
        }

        /// <summary>As in WF4, an argument property left null is given an unbound argument (which reads its type's default).</summary>
        internal static void EnsureArguments(Activity a)
        {
            foreach (var p in ArgumentProperties(a.GetType()))
                if (p.GetValue(a, null) == null)
                    lock (a) if (p.GetValue(a, null) == null) p.SetValue(a, Activator.CreateInstance(p.PropertyType), null);
        }
    }

    public enum PersistableIdleAction { None, Unload, Persist }

    public class WorkflowApplicationEventArgs : EventArgs
    {
        internal WorkflowApplicationEventArgs(Guid id) { InstanceId = id; }
        public Guid InstanceId { get; private set; }
    }

    public class WorkflowApplicationCompletedEventArgs : WorkflowApplicationEventArgs
    {
        internal WorkflowApplicationCompletedEventArgs(Guid id, ActivityInstanceState state, IDictionary<string, object> outputs, Exception ex) : base(id)
        { CompletionState = state; Outputs = outputs; TerminationException = ex; }
        public ActivityInstanceState CompletionState { get; private set; }
        public IDictionary<string, object> Outputs { get; private set; }
        public Exception TerminationException { get; private set; }
    }

    public class WorkflowApplicationIdleEventArgs : WorkflowApplicationEventArgs
    {
        internal WorkflowApplicationIdleEventArgs(Guid id, ReadOnlyCollection<BookmarkInfo> b) : base(id) { Bookmarks = b; }
        public ReadOnlyCollection<BookmarkInfo> Bookmarks { get; private set; }
    }

    /// <summary>Hosts one workflow instance. Run and ResumeBookmark return at once; the work runs on a worker thread and the events report its outcome.</summary>
    public sealed class WorkflowApplication
    {
        readonly WorkflowExecutor _exec;
        readonly object _runLock = new object();
        bool _running, _started, _unloaded, _completedRaised;

        public WorkflowApplication(Activity workflowDefinition) : this(workflowDefinition, null) { }

        public WorkflowApplication(Activity workflowDefinition, IDictionary<string, object> inputs)
        {
            if (workflowDefinition == null) throw new ArgumentNullException("workflowDefinition");
            _exec = new WorkflowExecutor(Guid.NewGuid());
            Extensions = new WorkflowInstanceExtensionManager(_exec.Extensions);
            _exec.Start(workflowDefinition, inputs);
        }

        public Guid Id { get { return _exec.Id; } }
        public WorkflowInstanceExtensionManager Extensions { get; private set; }
        public Action<WorkflowApplicationCompletedEventArgs> Completed { get; set; }
        public Action<WorkflowApplicationIdleEventArgs> Idle { get; set; }
        public Func<WorkflowApplicationIdleEventArgs, PersistableIdleAction> PersistableIdle { get; set; }
        public Action<WorkflowApplicationEventArgs> Unloaded { get; set; }

        public void Run()
        {
            lock (_runLock) { if (_started) return; _started = true; }
            Pump();
        }

        public ReadOnlyCollection<BookmarkInfo> GetBookmarks() { return _exec.GetBookmarks(); }

        public BookmarkResumptionResult ResumeBookmark(string bookmarkName, object value)
        {
            if (_unloaded) throw new InvalidOperationException("The workflow instance has been unloaded.");
            var r = _exec.Resume(bookmarkName, value);
            if (r == BookmarkResumptionResult.Success) Pump();
            return r;
        }

        public BookmarkResumptionResult ResumeBookmark(Bookmark bookmark, object value) { return ResumeBookmark(bookmark.Name, value); }

        void Pump()
        {
            lock (_runLock)
            {
                if (_running) return;
                _running = true;
            }
            // Each run gets a new background thread here. The library instead schedules its work
            // on the host's SynchronizationContext if one is set, and otherwise on the thread
            // pool.
            var th = new Thread(Loop) { IsBackground = true, Name = "Workflow " + Id };
            th.Start();
        }

        void Loop()
        {
            while (true)
            {
                _exec.RunToIdle();
                lock (_runLock)
                {
                    if (_exec.HasWork && !_exec.IsCompleted) continue;
                    _running = false;
                }
                break;
            }
            if (_exec.IsCompleted)
            {
                lock (_runLock) { if (_completedRaised) return; _completedRaised = true; }
                var h = Completed;
                if (h != null)
                    h(new WorkflowApplicationCompletedEventArgs(Id, _exec.Fault != null ? ActivityInstanceState.Faulted : ActivityInstanceState.Closed, _exec.Outputs, _exec.Fault));
                // Unloaded is not raised after completion here. The library also raises Unloaded
                // once a completed instance is unloaded, after Completed.
                return;
            }
            var args = new WorkflowApplicationIdleEventArgs(Id, _exec.GetBookmarks());
            if (Idle != null) Idle(args);
            if (PersistableIdle != null && PersistableIdle(args) == PersistableIdleAction.Unload)
            {
                _unloaded = true;
                if (Unloaded != null) Unloaded(new WorkflowApplicationEventArgs(Id));
            }
        }
    }
}

namespace System.Activities.Hosting
{
    /// <summary>Host objects an activity can reach through ActivityContext.GetExtension&lt;T&gt;().</summary>
    public class WorkflowInstanceExtensionManager
    {
        readonly List<object> _list;
        internal WorkflowInstanceExtensionManager(List<object> list) { _list = list; }
        /// <summary>
        /// An extension can be added at any time here. The library's manager becomes read-only once
        /// the instance starts, and adding after that throws.
        /// </summary>
        public void Add(object singletonExtension) { lock (_list) _list.Add(singletonExtension); }
        public void Add<T>(Func<T> extensionCreationFunction) where T : class { Add(extensionCreationFunction()); }
    }
}
