/*
 * Builds C# source for a class whose public fields mirror the variables and arguments visible to
 * the workflow context, compiles it once per distinct source text, copies the current values into
 * a new instance and invokes the script method. When AllowPropertyChanges is set, fields whose
 * values changed are written back through Util.SetPropValue. The returned object is then cast or
 * converted to the caller's type. All instances share the compiled types through a static cache
 * guarded by a lock.
 */
using System;
using System.Activities;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Text;
using Microsoft.CSharp;

namespace Erp.Common.Workflow.Core
{
    /// <summary>
    /// Runs a C# method body at run time. The variables and arguments in scope of Context are fields of the script
    /// with their names and types; with AllowPropertyChanges the values the script gives them are written back.
    /// </summary>
    public class DynamicScript
    {
        public ActivityContext Context;
        public bool AllowPropertyChanges;
        public string MethodBody;

        /// <summary>
        /// Keyed by the full generated source, so the same body over the same variable names and
        /// types reuses one compiled type; nothing in this class removes entries.
        /// </summary>
        static readonly Dictionary<string, Type> Compiled = new Dictionary<string, Type>();

        public T GetResult<T>(string methodName)
        {
            if (string.IsNullOrWhiteSpace(methodName)) methodName = "Evaluate";
            // With no Context no fields are generated, so the script sees only its own locals.
            var props = Context == null ? new PropertyDescriptor[0] : Context.DataContext.GetProperties().Cast<PropertyDescriptor>().ToArray();
            var src = new StringBuilder("using System;\nusing System.Collections.Generic;\nusing System.Linq;\nusing Erp.Common;\nusing HelperLib.Extensions;\n");
            src.Append("public class DynamicScriptHost {\n");
            // Names that fail IsIdentifier and non-public types are left out, so the script cannot
            // reach them; for example a variable named "Order Total" gets no field.
            var vars = props.Where(p => IsIdentifier(p.Name) && p.PropertyType.IsVisible).ToArray();
            foreach (var p in vars) src.Append("public " + TypeName(p.PropertyType) + " " + p.Name + ";\n");
            // The body becomes a method returning object, so it has to return a value on every
            // path or compilation fails.
            src.Append("public object " + methodName + "() {\n" + MethodBody + "\n}\n}\n");

            // The field types are passed so that their assemblies are given to the compiler as
            // references.
            Type type = Compile(src.ToString(), vars.Select(p => p.PropertyType));
            object host = Activator.CreateInstance(type);
            foreach (var p in vars) type.GetField(p.Name).SetValue(host, p.GetValue(Context.DataContext));
            object result;
            // Unwrapping the reflection exception lets callers see the exception the script itself
            // threw.
            try { result = type.GetMethod(methodName).Invoke(host, null); }
            catch (TargetInvocationException e) { throw e.InnerException ?? e; }
            if (AllowPropertyChanges)
                foreach (var p in vars)
                {
                    object v = type.GetField(p.Name).GetValue(host);
                    // Only values that differ by Equals from the variable's current value are
                    // written back, so untouched variables are not set again.
                    if (!Equals(v, p.GetValue(Context.DataContext))) Util.SetPropValue(Context, p.Name, v);
                }
            if (result == null) return default(T);
            if (result is T) return (T)result;
            // Example: a script returning the int 5 read as string gives "5"; returning "3" read
            // as int gives 3; a null result gives default(T), such as 0 for int.
            return (T)Convert.ChangeType(result, typeof(T), System.Globalization.CultureInfo.InvariantCulture);
        }

        static Type Compile(string source, IEnumerable<Type> used)
        {
            // The whole lookup and compile run under the lock, so concurrent callers with a new
            // script wait for one compilation.
            lock (Compiled)
            {
                Type t;
                if (Compiled.TryGetValue(source, out t)) return t;
                var prms = new CompilerParameters { GenerateInMemory = true, GenerateExecutable = false };
                var refs = new HashSet<string> { "System.dll", "System.Core.dll", typeof(DynamicScript).Assembly.Location,
                    typeof(HelperLib.Extensions.BaseExtensions).Assembly.Location, typeof(Activity).Assembly.Location };
                foreach (var u in used) AddRefs(u, refs);
                prms.ReferencedAssemblies.AddRange(refs.ToArray());
                using (var cs = new CSharpCodeProvider())
                {
                    var res = cs.CompileAssemblyFromSource(prms, source);
                    // Warnings are dropped; all error texts are joined into one exception message.
                    var errors = res.Errors.Cast<CompilerError>().Where(e => !e.IsWarning).Select(e => e.ErrorText).ToArray();
                    if (errors.Length > 0) throw new InvalidOperationException("Script error: " + string.Join("; ", errors));
                    Compiled[source] = t = res.CompiledAssembly.GetType("DynamicScriptHost");
                    return t;
                }
            }
        }

        /// <summary>
        /// Adds the assembly file of a type and, recursively, of its generic arguments and array
        /// element type. Assemblies without a file location and the core library are skipped.
        /// Example: List&lt;Customer&gt;[] adds only the assembly of Customer.
        /// </summary>
        static void AddRefs(Type t, HashSet<string> refs)
        {
            if (!string.IsNullOrEmpty(t.Assembly.Location) && t.Assembly != typeof(object).Assembly) refs.Add(t.Assembly.Location);
            if (t.IsGenericType) foreach (var a in t.GetGenericArguments()) AddRefs(a, refs);
            if (t.IsArray) AddRefs(t.GetElementType(), refs);
        }

        static bool IsIdentifier(string s)
        {
            return !string.IsNullOrEmpty(s) && (char.IsLetter(s[0]) || s[0] == '_') && s.All(c => char.IsLetterOrDigit(c) || c == '_');
        }

        /// <summary>
        /// Writes a type as fully qualified C# source with global:: so script names cannot shadow
        /// it, turning the nested-type '+' into '.'. Example: Dictionary&lt;string,int[]&gt;
        /// becomes
        /// global::System.Collections.Generic.Dictionary&lt;global::System.String,global::System.Int32[]&gt;.
        /// </summary>
        static string TypeName(Type t)
        {
            if (t.IsArray) return TypeName(t.GetElementType()) + "[]";
            if (!t.IsGenericType) return "global::" + t.FullName.Replace('+', '.');
            string n = t.GetGenericTypeDefinition().FullName;
            n = n.Substring(0, n.IndexOf('`')).Replace('+', '.');
            return "global::" + n + "<" + string.Join(",", t.GetGenericArguments().Select(TypeName)) + ">";
        }
    }
}
