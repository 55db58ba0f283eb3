// Stand-in for the company server and the tenant web API that the Erp field-service app calls
// (001_Inventory/src/Erp/Services/WebDataService.cs). It listens on 127.0.0.1 and serves every
// endpoint the app uses from its own stored data: a JSON file of tables, seeded from seed.json
// and written back after each change. The company row's Url is answered as "@<this host:port>",
// so the app's "http://api" + Url + "/api/" leads back here.
using System.Text;
using System.Text.Json;
using System.Text.Json.Nodes;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting.Server;
using Microsoft.AspNetCore.Hosting.Server.Features;
using Microsoft.AspNetCore.Http;

namespace ErpApiServer
{
    public class ApiServer
    {
        readonly JsonObject tables;
        readonly string dataFile;
        readonly Dictionary<string, int> tokens = new Dictionary<string, int>();
        readonly object gate = new object();
        WebApplication app;

        /// <summary>Loads the stored data (dataFile), or the seed when there is none yet.</summary>
        public ApiServer(string dataFile)
        {
            this.dataFile = dataFile;
            if (File.Exists(dataFile))
            {
                tables = JsonNode.Parse(File.ReadAllText(dataFile)).AsObject();
                return;
            }
            // The seed's dates are written relative to the day it is first stored: {{day+1}} is tomorrow.
            var seed = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "seed.json"));
            seed = System.Text.RegularExpressions.Regex.Replace(seed, @"\{\{day([+-]\d+)\}\}",
                m => DateTime.Today.AddDays(int.Parse(m.Groups[1].Value)).ToString("yyyy-MM-dd"));
            tables = JsonNode.Parse(seed).AsObject();
            Save();
        }

        /// <summary>The base address it listens on, e.g. http://127.0.0.1:5080 (port 0 picks a free port).</summary>
        public string Address { get; private set; }

        public async Task StartAsync(int port)
        {
            var builder = WebApplication.CreateSlimBuilder();
            builder.WebHost.UseUrls($"http://127.0.0.1:{port}");
            builder.Logging.ClearProviders();
            app = builder.Build();
            app.Map("/api/{**path}", Handle);
            await app.StartAsync();
            Address = app.Services.GetRequiredService<IServer>().Features.Get<IServerAddressesFeature>().Addresses.First();
        }

        /// <summary>Waits until the process is told to stop (Ctrl+C or SIGTERM).</summary>
        public Task WaitForShutdownAsync() => app.WaitForShutdownAsync();

        public async Task StopAsync()
        {
            if (app != null) await app.StopAsync();
        }

        /// <summary>Ends every session, as the server does when tokens expire: the next call answers 401.</summary>
        public void EndSessions()
        {
            lock (gate) tokens.Clear();
        }

        /// <summary>The rows of a table, as stored.</summary>
        public JsonArray Table(string name)
        {
            lock (gate)
            {
                if (tables[name] is not JsonArray rows)
                    tables[name] = rows = new JsonArray();
                return rows;
            }
        }

        async Task Handle(HttpContext context)
        {
            var path = ((string)context.Request.RouteValues["path"] ?? "").ToLowerInvariant().TrimEnd('/');
            var query = context.Request.Query;
            var method = context.Request.Method;

            if (path == "empresa/get" && method == "GET")
            {
                var company = Find("Empresa", r => Str(r, "Codigo") == (string)query["codigo"]);
                var answer = company == null ? new JsonObject { ["Id"] = 0 } : company.DeepClone().AsObject();
                if (company != null) answer["Url"] = "@" + context.Request.Host.Value;
                await Json(context, answer);
                return;
            }

            if (path == "login/authenticate" && method == "POST")
            {
                var form = await context.Request.ReadFormAsync();
                var user = Find("Usuario", r => Str(r, "Username") == (string)form["Username"] && Str(r, "Password") == (string)form["Password"]);
                if (user == null)
                {
                    context.Response.StatusCode = 401;
                    return;
                }
                var token = Guid.NewGuid().ToString("N");
                lock (gate) tokens[token] = Int(user, "IdUsuario");
                var logged = user.DeepClone().AsObject();
                logged.Remove("Password");
                logged["Token"] = token;
                await Json(context, logged);
                return;
            }

            var body = await new StreamReader(context.Request.Body).ReadToEndAsync();

            // Every other call needs the token that login gave.
            var auth = (string)context.Request.Headers.Authorization ?? "";
            int userId;
            lock (gate)
            {
                if (!auth.StartsWith("Bearer ") || !tokens.TryGetValue(auth.Substring(7), out userId))
                {
                    context.Response.StatusCode = 401;
                    return;
                }
            }

            int QueryInt(string key) => int.TryParse(query[key], out var v) ? v : 0;
            var userTasks = Rows("Tarea").Where(t => Int(t, "IdUsuario") == userId).ToList();
            var userTaskIds = userTasks.Select(t => Int(t, "Id")).ToHashSet();
            var userClients = userTasks.Select(t => Int(t, "IdCliente")).ToHashSet();

            switch (method + " " + path)
            {
                case "GET incidencia/list": await List(context, Rows("Incidencia").Where(r => Int(r, "IdUsuario") == QueryInt("IdUsuario"))); return;
                case "GET tarea/list": await List(context, Rows("Tarea").Where(r => Int(r, "IdUsuario") == QueryInt("IdUsuario"))); return;
                case "GET tareaequipo/list": await List(context, Rows("TareaEquipo").Where(r => Int(r, "IdTarea") == QueryInt("IdTarea"))); return;
                case "GET tareaequipo/listneed": await List(context, Rows("TareaEquipo").Where(r => userTaskIds.Contains(Int(r, "IdTarea")))); return;
                case "GET tareacomponent/list": await List(context, Rows("TareaComponente").Where(r => Int(r, "IdTarea") == QueryInt("IdTarea"))); return;
                case "GET tareacomponent/listneed": await List(context, Rows("TareaComponente").Where(r => userTaskIds.Contains(Int(r, "IdTarea")))); return;
                case "GET respuestas/list": await List(context, Rows("Respuesta").Where(r => Int(r, "IdTarea") == QueryInt("IdTarea"))); return;
                case "GET cliente/listneedzona": await List(context, Rows("Zona").Where(r => userClients.Contains(Int(r, "IdCliente")))); return;
                case "GET cliente/listneed": await List(context, Rows("Cliente").Where(r => userClients.Contains(Int(r, "Id")))); return;
                case "GET equipo/list": await List(context, Rows("Equipo").Where(r => Int(r, "IdCliente") == 1 || userClients.Contains(Int(r, "IdCliente")))); return;
                case "GET cuestionario/list": await List(context, Rows("Cuestionario")); return;
                case "GET cuestionariopreguntas/list": await List(context, Rows("Pregunta")); return;
                case "GET cuestionariopreguntastest/list": await List(context, Rows("PreguntaTest")); return;
                case "GET marca/list": await List(context, Rows("Marca")); return;
                case "GET modelo/list": await List(context, Rows("Modelo")); return;
                case "GET familiatipoequipo/list": await List(context, Rows("FamiliaTipoEquipo")); return;
                case "GET tipoequipo/list": await List(context, Rows("TipoEquipo")); return;

                case "POST incidencia/createupdate": await Text(context, Upsert("Incidencia", Parse(body))); return;
                case "POST tarea/createupdate": await Text(context, Upsert("Tarea", Parse(body))); return;
                case "POST tareatiempo/create": await Text(context, Upsert("TareaTiempo", Parse(body))); return;
                case "POST horastrabajadas/create": await Text(context, Upsert("HorasTrabajadas", Parse(body))); return;
                case "POST tareaequipo/createupdate": await Json(context, SaveTaskEquipment(Parse(body))); return;
                case "POST respuestas/createupdate":
                    var answers = JsonNode.Parse(body).AsArray();
                    foreach (var a in answers) Upsert("Respuesta", a.AsObject());
                    Save();
                    await Json(context, answers);
                    return;
            }
            context.Response.StatusCode = 404;
        }

        /// <summary>
        /// Stores a task's equipment row. A new brand, model or equipment (id 0 with a name) is
        /// created first and its id written into the row, as the app expects from the server.
        /// </summary>
        JsonObject SaveTaskEquipment(JsonObject ute)
        {
            lock (gate)
            {
                if (Int(ute, "IdMarca") == 0 && !string.IsNullOrEmpty(Str(ute, "MarcaNombre")) && ute["IdMarca"] != null)
                    ute["IdMarca"] = Upsert("Marca", new JsonObject { ["Nombre"] = Str(ute, "MarcaNombre") });
                if (Int(ute, "IdModelo") == 0 && !string.IsNullOrEmpty(Str(ute, "ModeloNombre")) && ute["IdModelo"] != null)
                    ute["IdModelo"] = Upsert("Modelo", new JsonObject
                    {
                        ["Nombre"] = Str(ute, "ModeloNombre"),
                        ["IdMarca"] = Int(ute, "IdMarca"),
                        ["IdTipoEquipo"] = ute["IdTipoEquipo"]?.DeepClone(),
                        ["TipoEquipoNombre"] = ute["TipoEquipoNombre"]?.DeepClone(),
                    });
                var task = Find("Tarea", t => Int(t, "Id") == Int(ute, "IdTarea"));
                foreach (var (idField, nameField) in new[] { ("IdEquipo", "EquipoNombre"), ("IdEquipoSub", "EquipoSubNombre") })
                {
                    if (Int(ute, idField) != 0 || ute[idField] == null || string.IsNullOrEmpty(Str(ute, nameField)))
                        continue;
                    ute[idField] = Upsert("Equipo", new JsonObject
                    {
                        ["Nombre"] = Str(ute, nameField),
                        ["IdTemp"] = ute[idField == "IdEquipo" ? "IdTempEquipo" : "IdTempEquipoSub"]?.DeepClone(),
                        ["IdTipoEquipo"] = ute["IdTipoEquipo"]?.DeepClone(),
                        ["TipoEquipoNombre"] = ute["TipoEquipoNombre"]?.DeepClone(),
                        ["IdMarca"] = ute["IdMarca"]?.DeepClone(),
                        ["MarcaNombre"] = ute["MarcaNombre"]?.DeepClone(),
                        ["IdModelo"] = ute["IdModelo"]?.DeepClone(),
                        ["ModeloNombre"] = ute["ModeloNombre"]?.DeepClone(),
                        ["IdCliente"] = task == null ? null : Int(task, "IdCliente"),
                    });
                }
                Upsert("TareaEquipo", ute);
                Save();
                return ute;
            }
        }

        /// <summary>Inserts the row with the next id when its Id is empty or 0, else replaces the row of that Id.</summary>
        int Upsert(string table, JsonObject row)
        {
            lock (gate)
            {
                var rows = Table(table);
                var id = Int(row, "Id");
                if (id == 0)
                {
                    id = rows.Select(r => Int(r.AsObject(), "Id")).DefaultIfEmpty(0).Max() + 1;
                    row["Id"] = id;
                }
                var old = rows.FirstOrDefault(r => Int(r.AsObject(), "Id") == id);
                if (old != null) rows.Remove(old);
                rows.Add(row.DeepClone());
                Save();
                return id;
            }
        }

        void Save()
        {
            if (string.IsNullOrEmpty(dataFile)) return;
            lock (gate) File.WriteAllText(dataFile, tables.ToJsonString(new JsonSerializerOptions { WriteIndented = true }));
        }

        List<JsonObject> Rows(string table)
        {
            lock (gate) return Table(table).Select(r => r.DeepClone().AsObject()).ToList();
        }

        JsonObject Find(string table, Func<JsonObject, bool> match) => Rows(table).FirstOrDefault(match);

        static JsonObject Parse(string body) => JsonNode.Parse(body).AsObject();

        static string Str(JsonObject row, string key) => row[key] is JsonValue v && v.TryGetValue<string>(out var s) ? s : row[key]?.ToString();

        static int Int(JsonObject row, string key)
        {
            if (row[key] is not JsonValue v) return 0;
            if (v.TryGetValue<int>(out var i)) return i;
            if (v.TryGetValue<long>(out var l)) return (int)l;
            if (v.TryGetValue<double>(out var d)) return (int)d;
            return int.TryParse(v.ToString(), out var p) ? p : 0;
        }

        static Task List(HttpContext context, IEnumerable<JsonObject> rows) => Json(context, new JsonArray(rows.Select(r => (JsonNode)r).ToArray()));

        static Task Json(HttpContext context, JsonNode node)
        {
            context.Response.ContentType = "application/json";
            return context.Response.WriteAsync(node.ToJsonString(), Encoding.UTF8);
        }

        static Task Text(HttpContext context, int id) => context.Response.WriteAsync(id.ToString());
    }
}
