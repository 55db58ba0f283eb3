// Stand-in for System.Activities.XamlIntegration.ActivityXamlServices: reads WF4 XAML (an Activity root with
// x:Class and x:Members, or a bare activity element) into activity objects. Types come from the activities
// namespace, x: primitives and clr-namespace mappings; [text] attribute values are VB expressions.
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;

namespace System.Activities.XamlIntegration
{
    public static class ActivityXamlServices
    {
        public static Activity Load(string fileName)
        {
            using (var r = File.OpenText(fileName)) return Load(r);
        }

        public static Activity Load(Stream stream)
        {
            using (var r = new StreamReader(stream)) return Load(r);
        }

        public static Activity Load(TextReader reader)
        {
            return new XamlActivityReader().ReadRoot(XDocument.Load(reader).Root);
        }
    }

    internal sealed class XamlActivityReader
    {
        const string NsActivities = "http://schemas.microsoft.com/netfx/2009/xaml/activities";
        const string NsX = "http://schemas.microsoft.com/winfx/2006/xaml";

        static readonly Dictionary<string, Type> XTypes = new Dictionary<string, Type>
        {
            { "String", typeof(string) }, { "Int32", typeof(int) }, { "Int64", typeof(long) }, { "Boolean", typeof(bool) },
            { "Object", typeof(object) }, { "Double", typeof(double) }, { "Decimal", typeof(decimal) }, { "DateTime", typeof(DateTime) },
            { "Guid", typeof(Guid) }, { "Byte", typeof(byte) }, { "Char", typeof(char) }
        };

        public Activity ReadRoot(XElement root)
        {
            if (root.Name.NamespaceName == NsActivities && root.Name.LocalName == "Activity")
            {
                var dyn = new DynamicActivity();
                var cls = root.Attribute(XName.Get("Class", NsX));
                dyn.Name = cls == null ? "" : cls.Value;
                dyn.DisplayName = dyn.Name;
                Activity body = null;
                foreach (var e in root.Elements())
                {
                    if (e.Name.NamespaceName == NsX && e.Name.LocalName == "Members")
                    {
                        foreach (var p in e.Elements())
                            dyn.Properties.Add(new DynamicActivityProperty { Name = (string)p.Attribute("Name"), Type = ParseTypeName((string)p.Attribute("Type"), p) });
                    }
                    else if (!e.Name.LocalName.Contains("."))
                        body = (Activity)ReadObject(e);
                }
                dyn.Implementation = () => body;
                return dyn;
            }
            return (Activity)ReadObject(root);
        }

        object ReadObject(XElement e)
        {
            if (e.Name.NamespaceName == NsX && XTypes.ContainsKey(e.Name.LocalName))
                return ValueConverter.To(e.Value, XTypes[e.Name.LocalName]);
            if (e.Name.NamespaceName == NsX && e.Name.LocalName == "Array")
            {
                var items = e.Elements().Select(ReadObject).ToList();
                var arr = Array.CreateInstance(ParseTypeName((string)e.Attribute("Type"), e), items.Count);
                for (int i = 0; i < items.Count; i++) arr.SetValue(items[i], i);
                return arr;
            }
            Type[] typeArgs = null;
            var ta = e.Attribute(XName.Get("TypeArguments", NsX));
            if (ta != null) typeArgs = SplitArgs(ta.Value).Select(s => ParseTypeName(s, e)).ToArray();
            Type type = ResolveType(e.Name.NamespaceName, e.Name.LocalName, typeArgs, e);
            if (typeof(Argument).IsAssignableFrom(type))
            {
                if (!e.HasElements) return CreateArgument(type, e.Value);
                var lit = (Argument)Activator.CreateInstance(type);
                lit.BindLiteral(ReadObject(e.Elements().First()));
                return lit;
            }
            object obj = Activator.CreateInstance(type);
            foreach (var a in e.Attributes())
            {
                // In this stub, prefixed attributes and dotted ones (attached properties and x:
                // directives) are skipped without effect, unlike System.Xaml, which applies them
                // to the object being built.
                if (a.IsNamespaceDeclaration || a.Name.NamespaceName.Length > 0 || a.Name.LocalName.Contains(".")) continue;
                var p = type.GetProperty(a.Name.LocalName);
                var f = p == null ? type.GetField(a.Name.LocalName) : null;
                if (p == null && f == null) throw new InvalidOperationException(type.Name + " has no property " + a.Name.LocalName + ".");
                if (p != null) p.SetValue(obj, ConvertText(p.PropertyType, a.Value), null);
                else f.SetValue(obj, ConvertText(f.FieldType, a.Value));
            }
            foreach (var c in e.Elements())
            {
                string local = c.Name.LocalName;
                PropertyInfo p;
                IEnumerable<XElement> items;
                if (local.StartsWith(type.Name + ".") || (local.Contains(".") && type.GetProperty(local.Substring(local.IndexOf('.') + 1)) != null))
                {
                    p = type.GetProperty(local.Substring(local.IndexOf('.') + 1));
                    if (p == null) throw new InvalidOperationException(type.Name + " has no property " + local + ".");
                    items = c.Elements();
                    if (!items.Any())
                    {
                        if (!(p.GetValue(obj, null) is IList) || c.Value.Trim().Length > 0) p.SetValue(obj, ConvertText(p.PropertyType, c.Value), null);
                        continue;
                    }
                }
                else
                {
                    p = type.GetProperty("Activities") ?? type.GetProperty("Body");
                    if (p == null && obj is IList) { ((IList)obj).Add(ReadObject(c)); continue; }
                    if (p == null) throw new InvalidOperationException(type.Name + " takes no content.");
                    items = new[] { c };
                }
                var list = p.GetValue(obj, null) as IList;
                if (list != null && !typeof(Argument).IsAssignableFrom(p.PropertyType))
                    foreach (var i in items) list.Add(ReadObject(i));
                else
                    p.SetValue(obj, ReadObject(items.First()), null);
            }
            return obj;
        }

        static object ConvertText(Type t, string text)
        {
            if (typeof(Argument).IsAssignableFrom(t)) return CreateArgument(t, text);
            return ValueConverter.To(text, t);
        }

        static Argument CreateArgument(Type argType, string text)
        {
            var arg = (Argument)Activator.CreateInstance(argType);
            string s = (text ?? "").Trim();
            if (s.StartsWith("[") && s.EndsWith("]")) arg.BindText(s.Substring(1, s.Length - 2));
            else if (arg.Direction != ArgumentDirection.In) throw new FormatException("An out argument needs an [expression]: " + text);
            else arg.BindLiteral(ValueConverter.To(text, arg.ArgumentType));
            return arg;
        }

        static List<string> SplitArgs(string s)
        {
            var l = new List<string>();
            int depth = 0, start = 0;
            for (int i = 0; i < s.Length; i++)
            {
                if (s[i] == '(') depth++;
                else if (s[i] == ')') depth--;
                else if (s[i] == ',' && depth == 0) { l.Add(s.Substring(start, i - start).Trim()); start = i + 1; }
            }
            l.Add(s.Substring(start).Trim());
            return l;
        }

        /// <summary>prefix:Name or prefix:Name(arg, arg), as x:TypeArguments and x:Property Type write them.</summary>
        Type ParseTypeName(string text, XElement scope)
        {
            text = text.Trim();
            if (text.EndsWith("[]")) return ParseTypeName(text.Substring(0, text.Length - 2), scope).MakeArrayType();
            Type[] args = null;
            int paren = text.IndexOf('(');
            if (paren > 0)
            {
                args = SplitArgs(text.Substring(paren + 1, text.LastIndexOf(')') - paren - 1)).Select(s => ParseTypeName(s, scope)).ToArray();
                text = text.Substring(0, paren);
            }
            string prefix = "", name = text;
            int colon = text.IndexOf(':');
            if (colon > 0) { prefix = text.Substring(0, colon); name = text.Substring(colon + 1); }
            XNamespace ns = prefix.Length == 0 ? scope.GetDefaultNamespace() : scope.GetNamespaceOfPrefix(prefix);
            if (ns == null) throw new InvalidOperationException("Unknown XAML prefix '" + prefix + "'.");
            return ResolveType(ns.NamespaceName, name, args, scope);
        }

        static Type ResolveType(string ns, string name, Type[] args, XElement at)
        {
            if (ns == NsX && XTypes.ContainsKey(name)) return XTypes[name];
            string typeName = name + (args != null && args.Length > 0 ? "`" + args.Length : "");
            Type t = null;
            if (ns == NsActivities)
            {
                foreach (var n in new[] { "System.Activities.", "System.Activities.Statements.", "System.Activities.Expressions." })
                    if ((t = typeof(Activity).Assembly.GetType(n + typeName)) != null) break;
            }
            else if (ns.StartsWith("clr-namespace:"))
            {
                string spec = ns.Substring("clr-namespace:".Length);
                string clrNs = spec, asm = null;
                int semi = spec.IndexOf(';');
                if (semi >= 0)
                {
                    clrNs = spec.Substring(0, semi);
                    var rest = spec.Substring(semi + 1).Trim();
                    if (rest.StartsWith("assembly=")) asm = rest.Substring("assembly=".Length);
                }
                string full = clrNs + "." + typeName;
                if (!string.IsNullOrEmpty(asm))
                {
                    try { t = Assembly.Load(asm).GetType(full); } catch (IOException) { }
                }
                // In this stub, a type not found in the named assembly, or under a clr-namespace
                // with no assembly= part, is searched for in every loaded assembly; System.Xaml
                // looks only in the named assembly, or in the local assembly when none is named.
                if (t == null)
                    foreach (var a in AppDomain.CurrentDomain.GetAssemblies())
                        if ((t = a.GetType(full)) != null) break;
            }
            if (t == null && args != null && args.Length > 0) return ResolveType(ns, name, null, at);
            if (t == null) throw new InvalidOperationException("XAML type '" + name + "' in '" + ns + "' is not found.");
            if (args != null && args.Length > 0) t = t.MakeGenericType(args);
            return t;
        }
    }
}
