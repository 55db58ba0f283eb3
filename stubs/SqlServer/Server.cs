// Stand-in for Microsoft SQL Server (the database server that 001_Inventory, 003_ErpCommon and 005_ERPDAL talk to).
// This file: the TDS side (PRELOGIN without encryption, LOGIN7, SQL batches, RPC, transaction-manager requests, attention).
// Statements are parsed with ScriptDom and executed on SQLite by Engine.cs / Translate.cs.
// Start: dotnet run --project stubs/SqlServer -- --port 14330 --data /tmp/sqldata [--init schema.sql ...]
// Clients: "Server=127.0.0.1,14330;Database=db;User Id=sa;Password=x" (any login is taken); Microsoft.Data.SqlClient also needs Encrypt=False.
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

public static class Program
{
    public static int Main(string[] args)
    {
        int port = 14330; string data = "sqldata"; var inits = new List<string>();
        for (int i = 0; i < args.Length - 1; i++)
            switch (args[i]) { case "--port": port = int.Parse(args[++i]); break; case "--data": data = args[++i]; break; case "--init": inits.Add(args[++i]); break; }
        var engine = new Engine(Path.GetFullPath(data));
        foreach (var f in inits)
        {
            var s = new Session(engine, "master", "init");
            try { engine.RunBatch(s, File.ReadAllText(f), null, new NullOut()); }
            catch (Exception e) { var se = e as SqlError; Console.Error.WriteLine($"{f}: Msg {se?.Number ?? 50000}: {e.Message}"); return 1; }
        }
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, data in {engine.DataDir}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() =>
            {
                try { new TdsConnection(engine, client).Run(); }
                catch (Exception e) when (e is IOException || e is SocketException || e is EndOfStreamException) { }
                catch (Exception e) { Console.Error.WriteLine(e); } // a fault in one connection never stops the server
                finally { client.Close(); }
            })
            { IsBackground = true }.Start();
        }
    }
}

class NullOut : IOut
{
    public void Result(ResultSet rs) { }
    public void Done(long count, bool hasCount, byte cmd) { }
    public void Message(int number, int cls, string text) { if (cls > 10) Console.Error.WriteLine(text); }
    public void ReturnValue(string name, object value, string type) { }
    public void EnvDatabase(string newDb, string oldDb) { }
}

/// <summary>Writes TDS tokens into a buffer that is sent as one reply.</summary>
class TokenWriter : IOut
{
    public readonly MemoryStream Buf = new();
    readonly BinaryWriter w;
    public bool InProc, Failed;
    public TokenWriter() { w = new BinaryWriter(Buf, Encoding.Unicode); }
    /// <summary>
    /// Every string column, and the collation change sent at login, report this single fixed
    /// collation, whereas SQL Server reports the actual collation of each column and database.
    /// </summary>
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

    public void BVarChar(string s) { s ??= ""; w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
    public void Byte(byte b) => w.Write(b);

    public void Env(byte type, byte[] newV, byte[] oldV)
    {
        w.Write((byte)0xE3); w.Write((ushort)(3 + newV.Length + oldV.Length)); w.Write(type);
        w.Write((byte)(type == 7 || type >= 8 ? newV.Length : newV.Length / 2)); w.Write(newV);
        w.Write((byte)(type == 7 || type >= 8 ? oldV.Length : oldV.Length / 2)); w.Write(oldV);
    }
    public void EnvString(byte type, string nv, string ov) => Env(type, Encoding.Unicode.GetBytes(nv), Encoding.Unicode.GetBytes(ov ?? ""));
    public void EnvDatabase(string newDb, string oldDb) => EnvString(1, newDb, oldDb);
    public void EnvCollation() => Env(7, Collation, Array.Empty<byte>());

    public void LoginAck()
    {
        var name = Encoding.Unicode.GetBytes("Microsoft SQL Server");
        w.Write((byte)0xAD); w.Write((ushort)(1 + 4 + 1 + name.Length + 4));
        w.Write((byte)1); w.Write(new byte[] { 0x74, 0, 0, 4 });
        w.Write((byte)(name.Length / 2)); w.Write(name);
        w.Write(new byte[] { 16, 0, 0x03, 0xE8 });
    }

    public void Message(int number, int cls, string text)
    {
        var body = new MemoryStream(); var bw = new BinaryWriter(body);
        bw.Write(number); bw.Write((byte)1); bw.Write((byte)cls);
        bw.Write((ushort)text.Length); bw.Write(Encoding.Unicode.GetBytes(text));
        // The server name and the procedure name are always sent empty, and the line number is
        // always 1; SQL Server fills these in with its own name, the failing procedure and the
        // line in the batch.
        bw.Write((byte)0); bw.Write((byte)0); bw.Write(1);
        w.Write((byte)(cls > 10 ? 0xAA : 0xAB)); w.Write((ushort)body.Length); w.Write(body.ToArray());
        if (cls > 10) Failed = true;
    }

    public void Done(long count, bool hasCount, byte cmd) => DoneToken(InProc ? (byte)0xFF : (byte)0xFD, (ushort)(0x01 | (hasCount ? 0x10 : 0)), cmd, count);
    public void DoneToken(byte token, ushort status, ushort cmd, long count) { w.Write(token); w.Write(status); w.Write(cmd); w.Write(count); }
    public void ReturnStatus(int v) { w.Write((byte)0x79); w.Write(v); }

    public void ReturnValue(string name, object value, string type)
    {
        var t = TdsType.Of(type ?? Values.GuessType(value));
        w.Write((byte)0xAC); w.Write((ushort)0); BVarChar(name); w.Write((byte)1); w.Write(0); w.Write((ushort)0);
        TypeInfo(t); Value(t, value);
    }

    public void Result(ResultSet rs)
    {
        var types = rs.Types.Select(TdsType.Of).ToArray();
        for (int i = 0; i < types.Length; i++)
            if (types[i].Kind == 'S' && !types[i].Plp && rs.Rows.Any(r => r[i] is string s && s.Length > 4000)) types[i] = types[i] with { Plp = true };
        w.Write((byte)0x81); w.Write((ushort)types.Length);
        for (int i = 0; i < types.Length; i++)
        {
            w.Write(0); w.Write((ushort)(0x01 | 0x08)); TypeInfo(types[i]); BVarChar(rs.Names[i]);
        }
        foreach (var row in rs.Rows)
        {
            w.Write((byte)0xD1);
            for (int i = 0; i < types.Length; i++) Value(types[i], row[i]);
        }
    }

    void TypeInfo(TdsType t)
    {
        switch (t.Kind)
        {
            case 'I': w.Write((byte)0x26); w.Write((byte)t.Size); break;
            case 'B': w.Write((byte)0x68); w.Write((byte)1); break;
            case 'F': w.Write((byte)0x6D); w.Write((byte)t.Size); break;
            case 'D': w.Write((byte)0x6A); w.Write((byte)17); w.Write((byte)t.Prec); w.Write((byte)t.Scale); break;
            case 'M': w.Write((byte)0x6E); w.Write((byte)t.Size); break;
            case 'T' when t.Size == 7: w.Write((byte)0x2A); w.Write((byte)7); break; // datetime2
            case 'T': w.Write((byte)0x6F); w.Write((byte)t.Size); break;
            case 'd': w.Write((byte)0x28); break;
            case 'G': w.Write((byte)0x24); w.Write((byte)16); break;
            case 'X': w.Write((byte)0xA5); w.Write(t.Plp ? (ushort)0xFFFF : (ushort)8000); break;
            default: w.Write((byte)0xE7); w.Write(t.Plp ? (ushort)0xFFFF : (ushort)8000); w.Write(Collation); break;
        }
    }

    void Value(TdsType t, object v)
    {
        if (v != null && !(v is DBNull) && t.Kind != 'S' && t.Kind != 'X')
            try { if (t.Kind == 'T' || t.Kind == 'd') { if (Values.ToDateTime(v).Year < (t.Kind == 'T' && t.Size != 7 ? 1753 : 1)) throw new OverflowException(); } else if (t.Kind == 'G') { if (v is not Guid) Guid.Parse(v.ToString()); } else Values.ToDecimal(v); }
            catch (Exception) { v = null; } // a value that does not fit its column's type is sent as NULL
        if (v == null || v is DBNull)
        {
            if (t.Kind == 'S' || t.Kind == 'X') { if (t.Plp) w.Write(ulong.MaxValue); else w.Write((ushort)0xFFFF); }
            else w.Write((byte)0);
            return;
        }
        switch (t.Kind)
        {
            case 'I':
                long l = Values.ToLong(v); w.Write((byte)t.Size);
                if (t.Size == 1) w.Write((byte)l); else if (t.Size == 2) w.Write((short)l); else if (t.Size == 4) w.Write((int)l); else w.Write(l);
                break;
            case 'B': w.Write((byte)1); w.Write((byte)(Values.ToLong(v) != 0 ? 1 : 0)); break;
            case 'F': w.Write((byte)t.Size); if (t.Size == 4) w.Write((float)Values.ToDouble(v)); else w.Write(Values.ToDouble(v)); break;
            case 'M':
                long m = (long)Math.Round(Values.ToDecimal(v) * 10000m); w.Write((byte)t.Size);
                if (t.Size == 4) w.Write((int)m); else { w.Write((int)(m >> 32)); w.Write((uint)m); }
                break;
            case 'D':
                {
                    var d = Math.Round(Values.ToDecimal(v), Math.Min(t.Scale, 28), MidpointRounding.AwayFromZero);
                    var n = System.Numerics.BigInteger.Parse(Math.Abs(d).ToString("F" + t.Scale, System.Globalization.CultureInfo.InvariantCulture).Replace(".", ""));
                    var bytes = n.ToByteArray(); var outb = new byte[16]; Array.Copy(bytes, outb, Math.Min(16, bytes.Length));
                    w.Write((byte)17); w.Write((byte)(d < 0 ? 0 : 1)); w.Write(outb);
                    break;
                }
            case 'T':
                {
                    var dt = Values.ToDateTime(v); var b = new DateTime(1900, 1, 1);
                    if (t.Size == 7) { w.Write((byte)8); long ticks = dt.TimeOfDay.Ticks, days = (dt.Date - DateTime.MinValue).Days; for (int i = 0; i < 5; i++) w.Write((byte)(ticks >> (8 * i))); for (int i = 0; i < 3; i++) w.Write((byte)(days >> (8 * i))); }
                    else if (t.Size == 4) { w.Write((byte)4); w.Write((ushort)(dt.Date - b).TotalDays); w.Write((ushort)Math.Round(dt.TimeOfDay.TotalMinutes)); }
                    else { w.Write((byte)8); w.Write((int)(dt.Date - b).TotalDays); w.Write((uint)Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3)); }
                    break;
                }
            case 'd':
                {
                    int days = (int)(Values.ToDateTime(v).Date - DateTime.MinValue).TotalDays;
                    w.Write((byte)3); w.Write((byte)days); w.Write((byte)(days >> 8)); w.Write((byte)(days >> 16));
                    break;
                }
            case 'G': w.Write((byte)16); w.Write((v is Guid g ? g : Guid.Parse(v.ToString())).ToByteArray()); break;
            case 'X':
                {
                    var bytes = v as byte[] ?? Encoding.UTF8.GetBytes(Values.ToStr(v));
                    if (t.Plp) { w.Write((ulong)bytes.Length); if (bytes.Length > 0) { w.Write(bytes.Length); w.Write(bytes); } w.Write(0); }
                    else { w.Write((ushort)bytes.Length); w.Write(bytes); }
                    break;
                }
            default:
                {
                    var bytes = Encoding.Unicode.GetBytes(Values.ToStr(v));
                    if (t.Plp) { w.Write((ulong)bytes.Length); if (bytes.Length > 0) { w.Write(bytes.Length); w.Write(bytes); } w.Write(0); }
                    else { w.Write((ushort)bytes.Length); w.Write(bytes); }
                    break;
                }
        }
    }
}

/// <summary>A column type as sent on the wire: Kind I=int, B=bit, F=float, D=decimal, M=money, T=datetime, d=date, G=guid, X=binary, S=string.</summary>
record TdsType(char Kind, int Size, int Prec, int Scale, bool Plp)
{
    public static TdsType Of(string sqlType)
    {
        var t = (sqlType ?? "int").ToLowerInvariant().Trim().Replace(" max", "(max)");
        int p = t.IndexOf('('); string b = p < 0 ? t : t[..p].Trim();
        string[] args = p < 0 ? Array.Empty<string>() : t[(p + 1)..].TrimEnd(')').Split(',');
        int A(int i, int d) => args.Length > i && int.TryParse(args[i].Trim(), out var x) ? x : d;
        return b switch
        {
            "int" or "integer" => new('I', 4, 0, 0, false),
            "bigint" => new('I', 8, 0, 0, false),
            "smallint" => new('I', 2, 0, 0, false),
            "tinyint" => new('I', 1, 0, 0, false),
            "bit" => new('B', 1, 0, 0, false),
            "float" or "double" => new('F', A(0, 53) <= 24 ? 4 : 8, 0, 0, false),
            "real" => new('F', 4, 0, 0, false),
            "decimal" or "numeric" => new('D', 17, Math.Clamp(A(0, 18), 1, 38), A(1, 0), false),
            "money" => new('M', 8, 0, 0, false),
            "smallmoney" => new('M', 4, 0, 0, false),
            "datetime" or "datetimeoffset" => new('T', 8, 0, 0, false),
            "datetime2" => new('T', 7, 0, 7, false),
            "smalldatetime" => new('T', 4, 0, 0, false),
            "date" => new('d', 3, 0, 0, false),
            "uniqueidentifier" => new('G', 16, 0, 0, false),
            "varbinary" or "binary" or "image" or "blob" or "timestamp" or "rowversion" => new('X', 0, 0, 0, b == "image" || b == "blob" || (args.Length > 0 && args[0].Trim() == "max")),
            _ => new('S', 0, 0, 0, b == "text" || b == "ntext" || b == "xml" || (args.Length > 0 && args[0].Trim() == "max")),
        };
    }
}

class TdsConnection
{
    readonly Engine engine; readonly NetworkStream stream; int packetSize = 4096; Session session; byte packetId;
    static int nextSpid = 51;
    readonly int spid = Interlocked.Increment(ref nextSpid);
    public TdsConnection(Engine e, TcpClient c) { engine = e; stream = c.GetStream(); c.NoDelay = true; }

    int reset; // 0x08: reset the connection, 0x10: reset it but keep its transaction (enlisted in a TransactionScope)
    (byte type, byte[] data) ReadMessage()
    {
        var ms = new MemoryStream(); byte type = 0; var hdr = new byte[8];
        while (true)
        {
            stream.ReadExactly(hdr);
            if (ms.Length == 0) reset = hdr[1] & 0x18; // a pooled connection taken again
            type = hdr[0]; int len = (hdr[2] << 8) | hdr[3];
            var body = new byte[len - 8]; stream.ReadExactly(body); ms.Write(body);
            if ((hdr[1] & 1) != 0) return (type, ms.ToArray());
        }
    }

    void Send(TokenWriter tw)
    {
        var data = tw.Buf.ToArray(); int max = packetSize - 8, pos = 0;
        do
        {
            int n = Math.Min(max, data.Length - pos); bool last = pos + n >= data.Length;
            var pkt = new byte[n + 8];
            pkt[0] = 4; pkt[1] = (byte)(last ? 1 : 0); pkt[2] = (byte)((n + 8) >> 8); pkt[3] = (byte)(n + 8);
            pkt[4] = (byte)(spid >> 8); pkt[5] = (byte)spid; pkt[6] = ++packetId;
            Array.Copy(data, pos, pkt, 8, n); stream.Write(pkt); pos += n;
        } while (pos < data.Length);
    }

    public void Run()
    {
        try { Loop(); } finally { if (session != null) engine.Close(session); }
    }

    void Loop()
    {
        while (true)
        {
            var (type, data) = ReadMessage();
            var tw = new TokenWriter();
            if (reset != 0 && session != null)
            {
                var db = session.Db; engine.Reset(session, type != 0x0E && reset == 0x08);
                if (!db.Equals(session.Db, StringComparison.OrdinalIgnoreCase)) tw.EnvDatabase(session.Db, db);
                tw.Env(18, Array.Empty<byte>(), Array.Empty<byte>());
            }
            switch (type)
            {
                case 0x12: Prelogin(tw); break;
                case 0x10: if (!Login(data, tw)) { Send(tw); return; } break;
                case 0x01: Batch(data, tw); break;
                case 0x03: Rpc(data, tw); break;
                case 0x0E: TransactionRequest(data, tw); break;
                case 0x07:
                    {
                        long n = 0;
                        Execute(tw, () => { var (cols, rows) = new RpcReader(data, 0).ReadBulk(); n = engine.BulkInsert(session, cols, rows); });
                        tw.DoneToken(0xFD, (ushort)(tw.Failed ? 2 : 0x10), 0, n);
                        break;
                    }
                // An attention only gets a DONE token with the attention-acknowledged status.
                // Requests on a connection run one after another on this thread, so nothing is
                // cancelled here, unlike SQL Server, which stops the request that is still
                // running.
                case 0x06: tw.DoneToken(0xFD, 0x20, 0, 0); break;
                default: tw.Message(4002, 16, "The incoming tabular data stream (TDS) protocol stream is incorrect."); tw.DoneToken(0xFD, 2, 0, 0); break;
            }
            Send(tw);
        }
    }

    void Prelogin(TokenWriter tw)
    {
        // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
        var opts = new (byte tok, byte[] val)[] { (0, new byte[] { 16, 0, 0x03, 0xE8, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[0]), (4, new byte[] { 0 }) };
        int off = opts.Length * 5 + 1;
        foreach (var (tok, val) in opts) { tw.Byte(tok); tw.Byte((byte)(off >> 8)); tw.Byte((byte)off); tw.Byte(0); tw.Byte((byte)val.Length); off += val.Length; }
        tw.Byte(0xFF);
        foreach (var (_, val) in opts) foreach (var b in val) tw.Byte(b);
    }

    static string Str(byte[] d, int at) { int off = BitConverter.ToUInt16(d, at), len = BitConverter.ToUInt16(d, at + 2); return Encoding.Unicode.GetString(d, off, len * 2); }

    bool Login(byte[] d, TokenWriter tw)
    {
        int want = BitConverter.ToInt32(d, 8);
        string host = Str(d, 36), app = Str(d, 48), db = Str(d, 68);
        if (db == "") db = "master";
        session = new Session(engine, db, host) { Spid = spid, AppName = app, LoginDb = db };
        if (!engine.DatabaseExists(db))
        {
            tw.Message(4060, 11, $"Cannot open database \"{db}\" requested by the login. The login failed.");
            tw.Message(18456, 14, "Login failed for user ''.");
            tw.DoneToken(0xFD, 2, 0, 0);
            return false;
        }
        if (want >= 512 && want <= 32767) packetSize = want;
        tw.EnvDatabase(db, "master");
        tw.EnvCollation();
        tw.EnvString(2, "us_english", "");
        tw.Message(5701, 0, $"Changed database context to '{db}'.");
        tw.LoginAck();
        tw.EnvString(4, packetSize.ToString(), "4096");
        tw.DoneToken(0xFD, 0, 0, 0);
        return true;
    }

    static int SkipHeaders(byte[] d) { int total = d.Length >= 4 ? BitConverter.ToInt32(d, 0) : 0; return total >= 4 && total <= d.Length ? total : 0; }

    void Batch(byte[] d, TokenWriter tw)
    {
        int p = SkipHeaders(d);
        string sql = Encoding.Unicode.GetString(d, p, d.Length - p);
        Execute(tw, () => engine.RunBatch(session, sql, null, tw));
        tw.DoneToken(0xFD, (ushort)(tw.Failed ? 2 : 0), 0, 0);
    }

    void Execute(TokenWriter tw, Action a)
    {
        try { a(); }
        catch (SqlError e) { tw.Message(e.Number, e.Class, e.Message); tw.Failed = true; }
        catch (Exception e) when (e is not IOException)
        {
            var se = e as SqlError ?? e.InnerException as SqlError ?? (e is Microsoft.Data.Sqlite.SqliteException sq ? Engine.Map(sq) : new SqlError(50000, e.Message));
            tw.Message(se.Number, se.Class, se.Message); tw.Failed = true;
        }
    }

    void TransactionRequest(byte[] d, TokenWriter tw)
    {
        int p = SkipHeaders(d); int req = BitConverter.ToUInt16(d, p);
        // The descriptor is built from the spid alone, so every transaction on one connection gets
        // the same descriptor; SQL Server gives each transaction its own.
        var desc = BitConverter.GetBytes((long)spid);
        Execute(tw, () =>
        {
            switch (req)
            {
                case 5: engine.Begin(session); tw.Env(8, desc, Array.Empty<byte>()); break;
                case 7: engine.Commit(session, true); tw.Env(9, Array.Empty<byte>(), desc); break;
                case 8: engine.Rollback(session); tw.Env(10, Array.Empty<byte>(), desc); break;
                // Request 9 (save transaction) is accepted without creating a savepoint. Any
                // request not handled above, such as promote or a DTC request, also falls through
                // with no effect and gets a DONE without the error flag. SQL Server acts on each
                // of these requests.
                case 9: break;
            }
        });
        tw.DoneToken(0xFD, (ushort)(tw.Failed ? 2 : 0), 0, 0);
    }

    void Rpc(byte[] d, TokenWriter tw)
    {
        var r = new RpcReader(d, SkipHeaders(d));
        while (r.More)
        {
            var (name, pars) = r.ReadCall();
            tw.InProc = true; tw.Failed = false;
            int status = 0;
            Execute(tw, () => status = engine.RunRpc(session, name, pars, tw));
            tw.ReturnStatus(status);
            foreach (var prm in pars.Where(x => x.Output)) tw.ReturnValue(prm.Name, prm.Value, prm.Type);
            tw.InProc = false;
            tw.DoneToken(0xFE, (ushort)((tw.Failed ? 2 : 0) | (r.More ? 1 : 0)), 0, 0);
        }
    }
}

class RpcParam { public string Name, Type; public object Value; public bool Output; }

class RpcReader
{
    readonly byte[] d; int p;
    public RpcReader(byte[] data, int pos) { d = data; p = pos; }
    public bool More => p < d.Length;
    byte B() => d[p++];
    ushort U16() { var v = BitConverter.ToUInt16(d, p); p += 2; return v; }
    int I32() { var v = BitConverter.ToInt32(d, p); p += 4; return v; }
    byte[] Bytes(int n) { var v = d.AsSpan(p, n).ToArray(); p += n; return v; }
    string BVar() { int n = B(); var s = Encoding.Unicode.GetString(d, p, n * 2); p += n * 2; return s; }

    public (string, List<RpcParam>) ReadCall()
    {
        string name; int n = U16();
        if (n == 0xFFFF) { int id = U16(); name = id == 10 ? "sp_executesql" : "sp_proc" + id; }
        else { name = Encoding.Unicode.GetString(d, p, n * 2); p += n * 2; }
        U16();
        var list = new List<RpcParam>();
        while (p < d.Length && d[p] != 0xFF && d[p] != 0xFE && d[p] != 0x80)
        {
            var prm = new RpcParam { Name = BVar() }; prm.Output = (B() & 1) != 0;
            (prm.Type, prm.Value) = ReadTyped();
            list.Add(prm);
        }
        if (p < d.Length) p++;
        return (name, list);
    }

    public record TypeInfo(byte T, int Max, int Prec, int Scale, string Name);

    public (string, object) ReadTyped() { var ti = ReadInfo(); return (ti.Name, ReadValue(ti)); }

    /// <summary>TYPE_INFO of an RPC parameter or a bulk-load column.</summary>
    public TypeInfo ReadInfo()
    {
        byte t = B();
        switch (t)
        {
            case 0x26: { int max = B(); return new(t, max, 0, 0, IntName(max)); }
            case 0x68: return new(t, B(), 0, 0, "bit");
            case 0x6D: { int max = B(); return new(t, max, 0, 0, max == 4 ? "real" : "float"); }
            case 0x6E: { int max = B(); return new(t, max, 0, 0, max == 4 ? "smallmoney" : "money"); }
            case 0x6F: { int max = B(); return new(t, max, 0, 0, max == 4 ? "smalldatetime" : "datetime"); }
            case 0x6A: case 0x6C: { int max = B(), prec = B(), scale = B(); return new(t, max, prec, scale, $"decimal({prec},{scale})"); }
            case 0x24: return new(t, B(), 0, 0, "uniqueidentifier");
            case 0x28: return new(t, 3, 0, 0, "date");
            case 0x29: case 0x2A: case 0x2B: { int scale = B(); return new(t, 0, 0, scale, t == 0x29 ? "time" : t == 0x2A ? "datetime2" : "datetimeoffset"); }
            case 0xE7: case 0xA7: case 0xEF: case 0xAF: case 0xA5: case 0xAD:
                {
                    int max = U16(); bool text = t != 0xA5 && t != 0xAD; if (text) Bytes(5);
                    bool uni = t == 0xE7 || t == 0xEF;
                    return new(t, max, 0, 0, (t switch { 0xE7 => "nvarchar", 0xA7 => "varchar", 0xEF => "nchar", 0xAF => "char", 0xA5 => "varbinary", _ => "binary" }) + (max == 0xFFFF ? "(max)" : $"({(uni ? max / 2 : max)})"));
                }
            case 0x63: case 0x23: case 0x22: { int max = I32(); if (t != 0x22) Bytes(5); return new(t, max, 0, 0, t == 0x63 ? "ntext" : t == 0x23 ? "text" : "image"); }
            default: throw new SqlError(8009, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Parameter has an unknown type 0x{t:X2}.");
        }
    }

    public object ReadValue(TypeInfo ti)
    {
        byte t = ti.T;
        switch (t)
        {
            case 0x26: { int len = B(); if (len == 0) return null; var b = Bytes(len); return len switch { 1 => (long)b[0], 2 => (long)BitConverter.ToInt16(b), 4 => (long)BitConverter.ToInt32(b), _ => BitConverter.ToInt64(b) }; }
            case 0x68: { int len = B(); return len == 0 ? null : (object)(long)B(); }
            case 0x6D: { int len = B(); if (len == 0) return null; var b = Bytes(len); return len == 4 ? BitConverter.ToSingle(b) : BitConverter.ToDouble(b); }
            case 0x6E: { int len = B(); return len == 0 ? null : Money(len); }
            case 0x6F: { int len = B(); return len == 0 ? null : DateTimeVal(len); }
            case 0x6A: case 0x6C:
                {
                    int len = B(); if (len == 0) return null;
                    bool pos = B() == 1; var mag = Bytes(len - 1);
                    var bi = new System.Numerics.BigInteger(mag.Concat(new byte[] { 0 }).ToArray());
                    var dec = (decimal)bi / (decimal)System.Numerics.BigInteger.Pow(10, ti.Scale);
                    return pos ? dec : -dec;
                }
            case 0x24: { int len = B(); return len == 0 ? null : new Guid(Bytes(16)).ToString().ToUpperInvariant(); }
            case 0x28: { int len = B(); if (len == 0) return null; var b = Bytes(3); return DateTime.MinValue.AddDays(b[0] | b[1] << 8 | b[2] << 16); }
            case 0x29: case 0x2A: case 0x2B:
                {
                    int len = B(); if (len == 0) return null;
                    var b = Bytes(len); int tl = t == 0x29 ? len : t == 0x2A ? len - 3 : len - 5;
                    long units = 0; for (int i = tl - 1; i >= 0; i--) units = units << 8 | b[i];
                    var tod = TimeSpan.FromTicks(units * (long)Math.Pow(10, 7 - ti.Scale));
                    if (t == 0x29) return tod.ToString();
                    int days = b[tl] | b[tl + 1] << 8 | b[tl + 2] << 16;
                    var dt = DateTime.MinValue.AddDays(days).Add(tod);
                    if (t == 0x2B) dt = dt.AddMinutes(BitConverter.ToInt16(b, tl + 3));
                    return dt;
                }
            case 0xE7: case 0xA7: case 0xEF: case 0xAF: case 0xA5: case 0xAD:
                {
                    bool text = t != 0xA5 && t != 0xAD, uni = t == 0xE7 || t == 0xEF;
                    byte[] raw;
                    if (ti.Max == 0xFFFF)
                    {
                        ulong total = BitConverter.ToUInt64(d, p); p += 8;
                        if (total == ulong.MaxValue) return null;
                        var ms = new MemoryStream();
                        while (true) { int cl = I32(); if (cl == 0) break; ms.Write(Bytes(cl)); }
                        raw = ms.ToArray();
                    }
                    else { int len = U16(); if (len == 0xFFFF) return null; raw = Bytes(len); }
                    return !text ? raw : uni ? Encoding.Unicode.GetString(raw) : Encoding.Latin1.GetString(raw);
                }
            default:
                {
                    int len = I32(); if (len == -1) return null;
                    var raw = Bytes(len);
                    return t == 0x63 ? Encoding.Unicode.GetString(raw) : t == 0x23 ? Encoding.Latin1.GetString(raw) : raw;
                }
        }
    }

    decimal Money(int len)
    {
        long m = len == 4 ? I32() : ((long)I32() << 32) | (uint)I32();
        return m / 10000m;
    }

    /// <summary>A bulk-load message (SqlBulkCopy): COLMETADATA then ROW tokens.</summary>
    public (List<string> cols, List<object[]> rows) ReadBulk()
    {
        var cols = new List<string>(); var infos = new List<TypeInfo>(); var rows = new List<object[]>();
        while (p < d.Length)
        {
            byte tok = B();
            if (tok == 0x81)
            {
                int n = U16();
                for (int i = 0; i < n; i++)
                {
                    I32(); U16(); var ti = ReadInfo();
                    if (ti.T is 0x63 or 0x23 or 0x22) { int parts = B(); for (int k = 0; k < parts; k++) { int l = U16(); p += l * 2; } }
                    infos.Add(ti); cols.Add(BVar());
                }
            }
            else if (tok == 0xD1)
            {
                var row = new object[infos.Count];
                for (int i = 0; i < infos.Count; i++)
                {
                    if (infos[i].T is 0x63 or 0x23 or 0x22) { int tp = B(); if (tp == 0) { row[i] = null; continue; } p += tp + 8; }
                    row[i] = ReadValue(infos[i]);
                }
                rows.Add(row);
            }
            else break; // DONE
        }
        return (cols, rows);
    }

    static string IntName(int size) => size switch { 1 => "tinyint", 2 => "smallint", 8 => "bigint", _ => "int" };

    DateTime DateTimeVal(int len)
    {
        var b = new DateTime(1900, 1, 1);
        if (len == 4) { int days = U16(), mins = U16(); return b.AddDays(days).AddMinutes(mins); }
        int dd = I32(); uint ticks = BitConverter.ToUInt32(d, p); p += 4;
        return b.AddDays(dd).AddMilliseconds(Math.Round(ticks / 0.3));
    }
}
