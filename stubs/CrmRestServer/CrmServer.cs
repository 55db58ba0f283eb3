// Stand-in for the company's REST server that the 002_ERP app calls (BaseAPI.ServerAddress).
// A small ASP.NET Core server on 127.0.0.1 that answers the app's form posts from its own JSON data file:
// users who register can log in, check-in state is kept per employee, work orders page by ten, sales orders
// filter by company and PO number, stock and outlook reports are computed from the stored rows.
// Start: dotnet run --project stubs/CrmRestServer -- --urls http://127.0.0.1:5080 [--data FILE]
using System.Globalization;
using System.Text.Json;
using System.Text.Json.Nodes;

namespace CrmRestServer
{
    public static class CrmServer
    {
        public static void Main(string[] args) => Create(args).Run();

        /// <summary>Builds the server; --data names the data file (default: the user's local app data folder),
        /// created from seed-data.json when missing.</summary>
        public static WebApplication Create(string[] args)
        {
            var builder = WebApplication.CreateBuilder(args);
            builder.Logging.SetMinimumLevel(LogLevel.Warning);
            var app = builder.Build();
            var store = new DataStore(builder.Configuration["data"] ??
                Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "CrmRestServer", "erp002-data.json"));
            var json = new JsonSerializerOptions { PropertyNamingPolicy = null };

            // Every route lives under /Restapi/, as the app's base address says.
            var api = app.MapGroup("/Restapi");

            api.MapPost("/getSiteNames", () => Results.Json(store.Sites(), json));
            api.MapPost("/register", async (HttpRequest req) => Results.Json(store.Register(await req.ReadFormAsync()), json));
            api.MapPost("/login", async (HttpRequest req) =>
            {
                var form = await req.ReadFormAsync();
                var credential = store.Login(form["username"], form["password"]);
                return credential == null ? Results.Json(new { Message = "Invalid user name or password" }, json, statusCode: 401) : Results.Json(credential, json);
            });

            // The calls after login carry the session fields; an unknown token gets 401.
            void Session(string route, Func<IFormCollection, object> answer) =>
                api.MapPost(route, async (HttpRequest req) =>
                {
                    var form = await req.ReadFormAsync();
                    if (!store.IsSession(form["username"], form["token"]))
                        return Results.Json(new { Message = "Authentication Failed" }, json, statusCode: 401);
                    try { return Results.Json(answer(form), json); }
                    catch (ArgumentException e) { return Results.Json(new { Message = e.Message }, json, statusCode: 400); }
                });

            Session("/GetCheckInStatus", f => store.CheckStatus(f["employeeid"]));
            Session("/CheckInOut", f => store.CheckInOut(f["employeeid"], f["status"]));
            Session("/getWorkOrders", f => store.WorkOrders(f["crn"], f["cname"], f["page"]));
            Session("/getSalesOrders", f => store.SalesOrders(f["cname"], f["po_num"]));
            Session("/getStockReport", f => store.StockReport(f["crn"]));
            Session("/getOutlookReport", f => store.OutlookReport(f["crn"], f["ftrigger"]));
            return app;
        }
    }

    /// <summary>The server's data: a JSON file read at start and written back when users or check-ins change.</summary>
    public class DataStore
    {
        const string TimeFormat = "yyyy-MM-dd HH:mm:ss";
        readonly string path;
        readonly JsonObject data;
        readonly Dictionary<string, string> tokens = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        readonly object gate = new object();

        public DataStore(string path)
        {
            this.path = path;
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(path)));
            if (!File.Exists(path))
                File.Copy(Path.Combine(AppContext.BaseDirectory, "seed-data.json"), path);
            data = JsonNode.Parse(File.ReadAllText(path)).AsObject();
        }

        JsonArray Table(string name) => data[name].AsArray();
        static string S(JsonNode row, string field) => row[field]?.ToString() ?? "";
        static double D(JsonNode row, string field) =>
            double.TryParse(S(row, field), NumberStyles.Float, CultureInfo.InvariantCulture, out var v) ? v : 0;
        static bool Same(string a, string b) => string.Equals(a?.Trim(), b?.Trim(), StringComparison.OrdinalIgnoreCase);
        static string Num(double v) => v.ToString(CultureInfo.InvariantCulture);

        void Save() => File.WriteAllText(path, data.ToJsonString(new JsonSerializerOptions { WriteIndented = true }));

        public List<string> Sites() => Table("sites").Select(s => S(s, "name")).ToList();

        /// <summary>Every field is required, the company must be one of the sites and the user name new.
        /// A registered user is a MOBILE user with the next employee number.</summary>
        public bool Register(IFormCollection f)
        {
            string[] fields = { "username", "password", "name", "mailid", "phonenumber", "company" };
            if (fields.Any(k => string.IsNullOrWhiteSpace(f[k])) || !Sites().Any(s => Same(s, f["company"])))
                return false;
            lock (gate)
            {
                var users = Table("users");
                if (users.Any(u => Same(S(u, "username"), f["username"])))
                    return false;
                int employee = users.Select(u => int.TryParse(S(u, "employee"), out var n) ? n : 0).DefaultIfEmpty(0).Max() + 1;
                users.Add(new JsonObject
                {
                    ["username"] = f["username"].ToString().Trim(), ["password"] = f["password"].ToString(),
                    ["name"] = f["name"].ToString(), ["mailid"] = f["mailid"].ToString(), ["phonenumber"] = f["phonenumber"].ToString(),
                    ["company"] = Sites().First(s => Same(s, f["company"])), ["usertype"] = "MOBILE", ["userrole"] = "USER",
                    ["department"] = "Production", ["employee"] = employee.ToString(), ["recnum"] = (users.Count + 1).ToString()
                });
                Save();
                return true;
            }
        }

        public object Login(string username, string password)
        {
            JsonNode user;
            lock (gate) user = Table("users").FirstOrDefault(u => Same(S(u, "username"), username) && S(u, "password") == password);
            if (user == null || string.IsNullOrEmpty(password)) return null;
            var token = Guid.NewGuid().ToString("N");
            lock (gate) tokens[S(user, "username")] = token;
            var site = Table("sites").FirstOrDefault(s => Same(S(s, "name"), S(user, "company")));
            return new
            {
                UserName = S(user, "username"), Token = token, Expiry = DateTime.Now.AddHours(8).ToString(TimeFormat),
                UserType = S(user, "usertype"), SiteId = site == null ? "" : S(site, "siteid"), Company = S(user, "company"),
                Employee = S(user, "employee"), RecNum = S(user, "recnum"), UserRole = S(user, "userrole"), Department = S(user, "department")
            };
        }

        public bool IsSession(string username, string token)
        {
            lock (gate) return !string.IsNullOrEmpty(token) && tokens.TryGetValue(username ?? "", out var t) && t == token;
        }

        object Check(JsonNode state) => new
        {
            Status = state == null ? 0 : (int)D(state, "status"),
            Time = state == null ? null : S(state, "time"),
            CurrentTime = DateTime.Now.ToString(TimeFormat)
        };

        public object CheckStatus(string employeeId)
        {
            lock (gate) return Check(data["checkins"][employeeId ?? ""]);
        }

        /// <summary>0 = check out, 1 = check in, 2 = break; a break is taken only while checked in.</summary>
        public object CheckInOut(string employeeId, string status)
        {
            if (!int.TryParse(status, out var s) || s < 0 || s > 2) throw new ArgumentException("status must be 0, 1 or 2");
            lock (gate)
            {
                var checkins = data["checkins"].AsObject();
                int current = checkins[employeeId] == null ? 0 : (int)D(checkins[employeeId], "status");
                if (s == 2 && current != 1) throw new ArgumentException("A break can be taken only while checked in");
                checkins[employeeId] = new JsonObject { ["status"] = s, ["time"] = DateTime.Now.ToString(TimeFormat) };
                Save();
                return Check(checkins[employeeId]);
            }
        }

        /// <summary>Work orders of one company and CRN, ten a page, newest first.</summary>
        public List<JsonNode> WorkOrders(string crn, string cname, string page)
        {
            int.TryParse(page, out var p);
            return Table("workorders").Where(w => Same(S(w, "crn"), crn) && Same(S(w, "name"), cname))
                .OrderByDescending(w => S(w, "wonum")).Skip(Math.Max(p, 0) * 10).Take(10).Select(w => w.DeepClone()).ToList();
        }

        /// <summary>Sales order lines of one company and PO number; the balance is ordered less dispatched.</summary>
        public List<JsonNode> SalesOrders(string cname, string poNum)
        {
            return Table("salesorders").Where(o => Same(S(o, "name"), cname) && Same(S(o, "ponum"), poNum))
                .OrderBy(o => S(o, "po_linenum")).Select(o =>
                {
                    var row = o.DeepClone();
                    row["po_bal_qty"] = D(o, "po_qty") - D(o, "disp_qty");
                    return row;
                }).ToList();
        }

        List<JsonNode> StockRows(string crn) => Table("stock").Where(r => Same(S(r, "crn"), crn)).ToList();

        /// <summary>Stock rows of a CRN with their totals: WIP, DN, FG (for dispatch), GRN stock, quarantine and RM PO.</summary>
        public object StockReport(string crn)
        {
            var rows = StockRows(crn);
            return new
            {
                Report = rows.Select(r => r.DeepClone()).ToList(),
                Total = rows.Sum(r => D(r, "WIP")),
                TotalDNQty = rows.Sum(r => D(r, "DN")),
                TotalForDisp = rows.Sum(r => D(r, "FG")),
                TotalForGRN = rows.Sum(r => D(r, "GRNStock")),
                TotalGRNQuar = rows.Sum(r => D(r, "GRNStockQuar")),
                TotalRMPOQty = rows.Sum(r => D(r, "RmpoQty"))
            };
        }

        /// <summary>A CRN's outlook: stock totals against its buffer (Green: FG covers it, Yellow: FG and WIP do, else Red),
        /// the demand of the next ftrigger work weeks (all when ftrigger is no number) and the open balance of each PO.</summary>
        public object OutlookReport(string crn, string ftrigger)
        {
            var part = Table("parts").FirstOrDefault(p => Same(S(p, "crn"), crn));
            if (part == null) return new { };
            var rows = StockRows(crn);
            double wip = rows.Sum(r => D(r, "WIP")), fg = rows.Sum(r => D(r, "FG")), buffer = D(part, "buffer");
            var weeks = Table("demand").Where(d => Same(S(d, "crn"), crn)).GroupBy(d => S(d, "ww")).OrderBy(g => g.Key);
            var shown = int.TryParse(ftrigger, out var n) ? weeks.Take(n) : weeks;
            var poinfo = Table("salesorders").Where(o => Same(S(o, "partnum"), S(part, "partnumber")))
                .GroupBy(o => S(o, "ponum")).OrderBy(g => g.Key)
                .ToDictionary(g => g.Key, g => Num(g.Sum(o => D(o, "po_qty") - D(o, "disp_qty"))));
            return new
            {
                generalinfo = new
                {
                    crn = S(part, "crn"), colorval = fg >= buffer ? "Green" : fg + wip >= buffer ? "Yellow" : "Red",
                    partnumber = S(part, "partnumber"), buffer = Num(buffer), wip = Num(wip), postprocess = Num(rows.Sum(r => D(r, "DN"))),
                    fg = Num(fg), grnbal = Num(rows.Sum(r => D(r, "GRNStock"))), crntype = S(part, "crntype")
                },
                wwinfo = shown.ToDictionary(g => "WW" + g.Key, g => Num(g.Sum(d => D(d, "qty")))),
                poinfo
            };
        }
    }
}
