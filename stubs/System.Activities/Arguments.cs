// Stand-in for System.Activities: arguments, variables and their bindings.
using System.Activities.Expressions;

namespace System.Activities
{
    public enum ArgumentDirection { In, Out, InOut }

    /// <summary>
    /// An argument is bound to nothing (reads default), a literal, a variable, a lambda over the context,
    /// or a VB-style expression text (from XAML, written [expr]). Out arguments write through to their target.
    /// </summary>
    public abstract class Argument
    {
        internal object Literal;
        internal bool HasLiteral;
        internal Variable Var;
        internal string Text;
        internal Func<ActivityContext, object> Lambda;

        public abstract ArgumentDirection Direction { get; }
        public abstract Type ArgumentType { get; }
        internal bool IsBound { get { return HasLiteral || Var != null || Text != null || Lambda != null; } }

        internal void BindText(string expression) { Text = expression; }
        internal void BindLiteral(object value) { Literal = value; HasLiteral = true; }

        internal object Evaluate(ActivityContext ctx)
        {
            Environment env = ctx.Instance.ArgEnv;
            if (HasLiteral) return Literal;
            if (Lambda != null) return Lambda(ctx);
            if (Var != null)
            {
                var loc = env == null ? null : env.Find(Var);
                return loc == null ? Var.DefaultOf() : loc.Value;
            }
            if (Text != null) return VbExpression.Evaluate(Text, env);
            return ValueConverter.Default(ArgumentType);
        }

        internal void AssignTarget(ActivityContext ctx, object value)
        {
            Environment env = ctx.Instance.ArgEnv;
            if (Var != null)
            {
                var loc = env == null ? null : env.Find(Var);
                if (loc == null) throw new InvalidOperationException("Variable '" + Var.Name + "' is not in scope of " + ctx.Instance.Activity.DisplayName + ".");
                loc.Value = value;
            }
            else if (Text != null)
                VbExpression.Assign(Text, env, value);
        }

        public object Get(ActivityContext context) { return context.GetArgumentValue(this); }
        public void Set(ActivityContext context, object value) { context.SetArgumentValue(this, value); }
    }

    public sealed class InArgument<T> : Argument
    {
        public InArgument() { }
        public InArgument(T constValue) { BindLiteral(constValue); }
        public InArgument(Variable variable) { Var = variable; }
        /// <summary>
        /// Takes a compiled delegate here, whereas System.Activities takes an
        /// Expression&lt;Func&lt;ActivityContext, T&gt;&gt; tree for this constructor.
        /// </summary>
        public InArgument(Func<ActivityContext, T> expression) { Lambda = c => expression(c); }
        public InArgument(Literal<T> literal) { BindLiteral(literal.Value); }
        public override ArgumentDirection Direction { get { return ArgumentDirection.In; } }
        public override Type ArgumentType { get { return typeof(T); } }
        public new T Get(ActivityContext context) { return (T)ValueConverter.To(context.GetArgumentValue(this), typeof(T)); }
        public void Set(ActivityContext context, T value) { context.SetArgumentValue(this, value); }
        public static implicit operator InArgument<T>(T constValue) { return new InArgument<T>(constValue); }
        public static implicit operator InArgument<T>(Variable<T> variable) { return new InArgument<T>(variable); }
    }

    public sealed class OutArgument<T> : Argument
    {
        public OutArgument() { }
        public OutArgument(Variable variable) { Var = variable; }
        public override ArgumentDirection Direction { get { return ArgumentDirection.Out; } }
        public override Type ArgumentType { get { return typeof(T); } }
        public new T Get(ActivityContext context) { return (T)ValueConverter.To(context.GetArgumentValue(this), typeof(T)); }
        public void Set(ActivityContext context, T value) { context.SetArgumentValue(this, value); }
        public static implicit operator OutArgument<T>(Variable<T> variable) { return new OutArgument<T>(variable); }
    }

    public sealed class InOutArgument<T> : Argument
    {
        public InOutArgument() { }
        public InOutArgument(Variable variable) { Var = variable; }
        public override ArgumentDirection Direction { get { return ArgumentDirection.InOut; } }
        public override Type ArgumentType { get { return typeof(T); } }
        public new T Get(ActivityContext context) { return (T)ValueConverter.To(context.GetArgumentValue(this), typeof(T)); }
        public void Set(ActivityContext context, T value) { context.SetArgumentValue(this, value); }
        public static implicit operator InOutArgument<T>(Variable<T> variable) { return new InOutArgument<T>(variable); }
    }

    public abstract class Variable
    {
        public string Name { get; set; }
        public abstract Type Type { get; }
        /// <summary>Initial value: a literal or an [expression] text evaluated when the scope opens.</summary>
        public string Default { get; set; }
        internal object DefaultOf() { return ValueConverter.Default(Type); }
    }

    public sealed class Variable<T> : Variable
    {
        public Variable() { }
        public Variable(string name) { Name = name; }
        public override Type Type { get { return typeof(T); } }
        public T Get(ActivityContext context)
        {
            var loc = context.Instance.ArgEnv.Find(this);
            // A variable that is not in scope reads as default(T) here, whereas System.Activities
            // throws when an activity reads a variable it cannot see.
            return loc == null ? default(T) : (T)ValueConverter.To(loc.Value, typeof(T));
        }
        public void Set(ActivityContext context, T value)
        {
            var loc = context.Instance.ArgEnv.Find(this);
            if (loc == null) throw new InvalidOperationException("Variable '" + Name + "' is not in scope.");
            loc.Value = value;
        }
    }
}

namespace System.Activities.Expressions
{
    /// <summary>A constant value usable where an argument expression is expected.</summary>
    public sealed class Literal<T> : Activity<T>
    {
        public Literal() { }
        public Literal(T value) { Value = value; }
        public T Value { get; set; }
    }
}
