// Stand-in for the VB expressions of WF4 XAML ([expr] in argument values): names in scope, member access,
// calls and indexers, literals, Not/And/AndAlso/Or/OrElse, comparisons, + - &, Is/IsNot Nothing, If(c, a, b).
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text;

namespace System.Activities
{
    internal static class VbExpression
    {
        abstract class Node { }
        sealed class Const : Node { public object Value; }
        sealed class Name : Node { public string Id; }
        sealed class Member : Node { public Node Target; public string Id; }
        sealed class Invoke : Node { public Node Target; public List<Node> Args; }
        sealed class Unary : Node { public string Op; public Node X; }
        sealed class Binary : Node { public string Op; public Node A, B; }
        sealed class Cond : Node { public Node C, A, B; }

        static readonly Dictionary<string, Node> _cache = new Dictionary<string, Node>();

        public static object Evaluate(string text, Environment env) { return Eval(Parse(text), env); }

        public static void Assign(string text, Environment env, object value)
        {
            var n = Parse(text);
            var name = n as Name;
            if (name != null)
            {
                var loc = env == null ? null : env.Find(name.Id);
                if (loc == null) throw new InvalidOperationException("'" + name.Id + "' is not declared.");
                loc.Value = value;
                return;
            }
            var m = n as Member;
            if (m != null)
            {
                object target = Eval(m.Target, env);
                var t = target.GetType();
                var p = t.GetProperty(m.Id, Flags);
                if (p != null) { p.SetValue(target, ValueConverter.To(value, p.PropertyType), null); return; }
                var f = t.GetField(m.Id, Flags);
                if (f != null) { f.SetValue(target, ValueConverter.To(value, f.FieldType)); return; }
            }
            var inv = n as Invoke;
            if (inv != null)
            {
                object target = Eval(inv.Target, env);
                var args = inv.Args.Select(a => Eval(a, env)).ToList();
                var idx = target.GetType().GetProperties().FirstOrDefault(p => p.GetIndexParameters().Length == args.Count);
                if (idx != null)
                {
                    var ps = idx.GetIndexParameters();
                    idx.SetValue(target, ValueConverter.To(value, idx.PropertyType), args.Select((a, i) => ValueConverter.To(a, ps[i].ParameterType)).ToArray());
                    return;
                }
            }
            throw new InvalidOperationException("'" + text + "' cannot be assigned to.");
        }

        const BindingFlags Flags = BindingFlags.Instance | BindingFlags.Public | BindingFlags.IgnoreCase;

        static object Eval(Node n, Environment env)
        {
            var c = n as Const; if (c != null) return c.Value;
            var name = n as Name;
            if (name != null)
            {
                var loc = env == null ? null : env.Find(name.Id);
                if (loc == null) throw new InvalidOperationException("'" + name.Id + "' is not declared.");
                return loc.Value;
            }
            var m = n as Member;
            if (m != null)
            {
                object target = Eval(m.Target, env);
                if (target == null) throw new NullReferenceException("'" + m.Id + "' read from Nothing.");
                var t = target.GetType();
                var p = t.GetProperty(m.Id, Flags);
                if (p != null && p.GetIndexParameters().Length == 0) return p.GetValue(target, null);
                var f = t.GetField(m.Id, Flags);
                if (f != null) return f.GetValue(target);
                return Call(target, m.Id, new List<object>());
            }
            var inv = n as Invoke;
            if (inv != null)
            {
                var args = inv.Args.Select(a => Eval(a, env)).ToList();
                var mt = inv.Target as Member;
                if (mt != null)
                {
                    object target = Eval(mt.Target, env);
                    if (target == null) throw new NullReferenceException("'" + mt.Id + "' called on Nothing.");
                    return Call(target, mt.Id, args);
                }
                return Index(Eval(inv.Target, env), args);
            }
            var u = n as Unary;
            if (u != null)
            {
                object x = Eval(u.X, env);
                if (u.Op == "not") return !(bool)ValueConverter.To(x, typeof(bool));
                // Not always yields a Boolean here, whereas VB applies Not bitwise to integers.
                // Unary minus always yields a decimal, so -5 gives -5m rather than VB's Integer
                // -5.
                return -Convert.ToDecimal(x, CultureInfo.InvariantCulture);
            }
            var cd = n as Cond;
            if (cd != null) return (bool)ValueConverter.To(Eval(cd.C, env), typeof(bool)) ? Eval(cd.A, env) : Eval(cd.B, env);
            var b = (Binary)n;
            if (b.Op == "andalso") return Bool(Eval(b.A, env)) && Bool(Eval(b.B, env));
            if (b.Op == "orelse") return Bool(Eval(b.A, env)) || Bool(Eval(b.B, env));
            object va = Eval(b.A, env), vb = Eval(b.B, env);
            switch (b.Op)
            {
                // And and Or always convert both sides to Boolean here. In VB, And and Or on
                // integer operands are bitwise, so 6 And 3 gives 2 there but fails or gives True
                // here.
                case "and": return Bool(va) & Bool(vb);
                case "or": return Bool(va) | Bool(vb);
                case "is": return ReferenceEquals(va, vb) || (va == null && vb == null);
                case "isnot": return !(ReferenceEquals(va, vb) || (va == null && vb == null));
                case "&": return Convert.ToString(va, CultureInfo.InvariantCulture) + Convert.ToString(vb, CultureInfo.InvariantCulture);
                case "+":
                    if (va is string || vb is string) return Convert.ToString(va, CultureInfo.InvariantCulture) + Convert.ToString(vb, CultureInfo.InvariantCulture);
                    return Num(Convert.ToDecimal(va, CultureInfo.InvariantCulture) + Convert.ToDecimal(vb, CultureInfo.InvariantCulture), va, vb);
                case "-": return Num(Convert.ToDecimal(va, CultureInfo.InvariantCulture) - Convert.ToDecimal(vb, CultureInfo.InvariantCulture), va, vb);
                default:
                    int cmp = Compare(va, vb);
                    switch (b.Op)
                    {
                        case "=": return cmp == 0;
                        case "<>": return cmp != 0;
                        case "<": return cmp < 0;
                        case ">": return cmp > 0;
                        case "<=": return cmp <= 0;
                        default: return cmp >= 0;
                    }
            }
        }

        static bool Bool(object o) { return (bool)ValueConverter.To(o, typeof(bool)); }

        static object Num(decimal d, object a, object b)
        {
            if (a is int && b is int) return (int)d;
            if (a is double || b is double) return (double)d;
            // Mixed integer types fall through to decimal here: an int plus a long gives a
            // decimal, where VB widens to Long.
            return d;
        }

        static bool IsNumber(object o) { return o is int || o is long || o is double || o is decimal || o is short || o is float || o is byte; }

        static int Compare(object a, object b)
        {
            if (a == null || b == null)
            {
                if (a == null && b == null) return 0;
                object other = a ?? b;
                if (other is string && ((string)other).Length == 0) return 0;
                // Nothing against a non-string value never compares equal here, so Nothing = 0 is
                // False. VB treats Nothing as the other operand's default value, which makes it
                // True.
                return a == null ? -1 : 1;
            }
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b));
            if (a is string || b is string) return string.CompareOrdinal(Convert.ToString(a, CultureInfo.InvariantCulture), Convert.ToString(b, CultureInfo.InvariantCulture));
            if (a.Equals(b)) return 0;
            var ca = a as IComparable;
            if (ca != null && a.GetType() == b.GetType()) return ca.CompareTo(b);
            return 1;
        }

        static object Call(object target, string method, List<object> args)
        {
            var ms = target.GetType().GetMethods(Flags).Where(x => string.Equals(x.Name, method, StringComparison.OrdinalIgnoreCase) && x.GetParameters().Length == args.Count).ToList();
            if (ms.Count == 0)
            {
                var p = target.GetType().GetProperty(method, Flags);
                if (p != null && p.GetIndexParameters().Length == 0) return Index(p.GetValue(target, null), args);
                throw new MissingMemberException(target.GetType().Name, method);
            }
            foreach (var mi in ms)
            {
                var ps = mi.GetParameters();
                try
                {
                    var conv = args.Select((a, i) => ValueConverter.To(a, ps[i].ParameterType)).ToArray();
                    return mi.Invoke(target, conv);
                }
                catch (InvalidCastException) { }
                catch (FormatException) { }
            }
            throw new MissingMethodException(target.GetType().Name, method);
        }

        static object Index(object target, List<object> args)
        {
            if (target == null) throw new NullReferenceException("Indexing Nothing.");
            var arr = target as Array;
            if (arr != null) return arr.GetValue(args.Select(a => Convert.ToInt32(a, CultureInfo.InvariantCulture)).ToArray());
            foreach (var p in target.GetType().GetProperties())
            {
                var ps = p.GetIndexParameters();
                if (ps.Length != args.Count) continue;
                try { return p.GetValue(target, args.Select((a, i) => ValueConverter.To(a, ps[i].ParameterType)).ToArray()); }
                catch (InvalidCastException) { }
                catch (FormatException) { }
            }
            throw new InvalidOperationException(target.GetType().Name + " cannot be indexed.");
        }

        // ---- parser ----
        static Node Parse(string text)
        {
            lock (_cache)
            {
                Node n;
                if (_cache.TryGetValue(text, out n)) return n;
                var p = new Parser(Tokenize(text));
                n = p.Expr();
                // Multiplication, division, Mod and Xor are not parsed. An expression such as a *
                // 2 stops at the * token and throws this FormatException, while VB accepts them.
                if (p.Pos < p.Tokens.Count) throw new FormatException("Unexpected '" + p.Tokens[p.Pos] + "' in expression: " + text);
                _cache[text] = n;
                return n;
            }
        }

        static List<string> Tokenize(string s)
        {
            var l = new List<string>();
            int i = 0;
            while (i < s.Length)
            {
                char ch = s[i];
                if (char.IsWhiteSpace(ch)) { i++; continue; }
                if (char.IsLetter(ch) || ch == '_')
                {
                    int st = i; while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_')) i++;
                    l.Add(s.Substring(st, i - st));
                }
                else if (char.IsDigit(ch))
                {
                    int st = i; while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    l.Add(s.Substring(st, i - st));
                }
                else if (ch == '"')
                {
                    var sb = new StringBuilder("\"");
                    i++;
                    while (i < s.Length)
                    {
                        if (s[i] == '"') { if (i + 1 < s.Length && s[i + 1] == '"') { sb.Append('"'); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    l.Add(sb.ToString());
                }
                else if ((ch == '<' || ch == '>') && i + 1 < s.Length && (s[i + 1] == '=' || s[i + 1] == '>'))
                {
                    l.Add(s.Substring(i, 2)); i += 2;
                }
                else { l.Add(ch.ToString()); i++; }
            }
            return l;
        }

        sealed class Parser
        {
            public readonly List<string> Tokens; public int Pos;
            public Parser(List<string> t) { Tokens = t; }
            string Peek { get { return Pos < Tokens.Count ? Tokens[Pos] : null; } }
            bool Is(string kw) { return Peek != null && string.Equals(Peek, kw, StringComparison.OrdinalIgnoreCase) && !Peek.StartsWith("\""); }
            void Expect(string t) { if (!Is(t)) throw new FormatException("Expected '" + t + "'."); Pos++; }

            public Node Expr() { return Or(); }
            Node Or()
            {
                var a = And();
                while (Is("or") || Is("orelse")) { string op = Tokens[Pos++].ToLowerInvariant(); a = new Binary { Op = op, A = a, B = And() }; }
                return a;
            }
            Node And()
            {
                var a = NotX();
                while (Is("and") || Is("andalso")) { string op = Tokens[Pos++].ToLowerInvariant(); a = new Binary { Op = op, A = a, B = NotX() }; }
                return a;
            }
            Node NotX()
            {
                if (Is("not")) { Pos++; return new Unary { Op = "not", X = NotX() }; }
                return Cmp();
            }
            Node Cmp()
            {
                var a = Add();
                foreach (var op in new[] { "=", "<>", "<=", ">=", "<", ">", "is", "isnot" })
                    if (Is(op)) { Pos++; return new Binary { Op = op.ToLowerInvariant(), A = a, B = Add() }; }
                return a;
            }
            Node Add()
            {
                var a = Un();
                // + - and & share one precedence level and group left to right, unlike VB, where +
                // and - bind tighter than &. For example, "a" & 1 + 2 gives "a12" here: & first
                // gives "a1", then + with a string concatenates. VB gives "a3".
                while (Is("+") || Is("-") || Is("&")) { string op = Tokens[Pos++]; a = new Binary { Op = op, A = a, B = Un() }; }
                return a;
            }
            Node Un()
            {
                if (Is("-")) { Pos++; return new Unary { Op = "-", X = Un() }; }
                return Postfix();
            }
            Node Postfix()
            {
                var n = Primary();
                while (true)
                {
                    if (Is(".")) { Pos++; n = new Member { Target = n, Id = Tokens[Pos++] }; }
                    else if (Is("(")) { n = new Invoke { Target = n, Args = Args() }; }
                    else return n;
                }
            }
            List<Node> Args()
            {
                Expect("(");
                var l = new List<Node>();
                if (Is(")")) { Pos++; return l; }
                while (true)
                {
                    l.Add(Expr());
                    if (Is(",")) { Pos++; continue; }
                    Expect(")");
                    return l;
                }
            }
            Node Primary()
            {
                string t = Peek;
                if (t == null) throw new FormatException("Expression ends too early.");
                if (t == "(") { Pos++; var e = Expr(); Expect(")"); return e; }
                if (t.StartsWith("\"")) { Pos++; return new Const { Value = t.Substring(1) }; }
                if (char.IsDigit(t[0]))
                {
                    Pos++;
                    int iv;
                    if (int.TryParse(t, NumberStyles.Integer, CultureInfo.InvariantCulture, out iv)) return new Const { Value = iv };
                    // An integer literal too large for int becomes a Double here. For example,
                    // 3000000000 is a Double, where VB types it as Long.
                    return new Const { Value = double.Parse(t, CultureInfo.InvariantCulture) };
                }
                if (Is("true")) { Pos++; return new Const { Value = true }; }
                if (Is("false")) { Pos++; return new Const { Value = false }; }
                if (Is("nothing")) { Pos++; return new Const { Value = null }; }
                if (Is("if"))
                {
                    Pos++;
                    var a = Args();
                    if (a.Count != 3) throw new FormatException("If() takes three arguments.");
                    return new Cond { C = a[0], A = a[1], B = a[2] };
                }
                Pos++;
                return new Name { Id = t };
            }
        }
    }
}
