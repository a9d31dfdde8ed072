// Stands in for SQL Server's TDS 7.4 endpoint (the protocol that Mono's System.Data.SqlClient speaks):
// pre-login without encryption, login7 (SQL and integrated login), SQL batch, RPC, transaction manager
// requests and attention. The statements themselves run in Engine.cs.
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

sealed class TdsConnection
{
    const byte PktBatch = 1, PktRpc = 3, PktReply = 4, PktAttention = 6, PktBulk = 7, PktTm = 14, PktLogin = 16, PktSspi = 17, PktPrelogin = 18;
    readonly NetworkStream stream;
    readonly Settings settings;
    int packetSize = 4096;
    Session session;

    public TdsConnection(TcpClient client, Settings settings)
    {
        client.NoDelay = true;
        stream = client.GetStream();
        this.settings = settings;
    }

    readonly System.Collections.Concurrent.BlockingCollection<(byte, byte[])> inbox = new();

    /// Reads requests on their own thread, so that an attention can interrupt the running one.
    void Receive()
    {
        try
        {
            while (true)
            {
                var msg = ReadMessage();
                if (msg.Item2 == null) break;
                if (Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE") == "1") Console.Error.WriteLine($"packet {msg.Item1}");
                if (msg.Item1 == PktAttention) session?.Cancel();
                inbox.Add(msg);
            }
        }
        catch (Exception) { }
        inbox.CompleteAdding();
    }

    public void Run()
    {
        new Thread(Receive) { IsBackground = true }.Start();
        try
        {
            foreach (var (type, body) in inbox.GetConsumingEnumerable())
            {
                switch (type)
                {
                    case PktPrelogin: SendPrelogin(); break;
                    case PktLogin: if (!Login(body)) return; break;
                    case PktSspi: if (!FinishLogin(pendingDatabase, "(integrated)")) return; break;
                    case PktBatch: Batch(body); break;
                    case PktRpc: Rpc(body); break;
                    case PktTm: TransactionRequest(body); break;
                    case PktAttention:
                        session?.ClearCancel();
                        var w = new TokenWriter(); w.Done(0x20, 0, 0); Send(w); break;
                    case PktBulk: { var e = new TokenWriter(); e.Error(4861, 16, "Bulk load requests are not supported by the stand-in."); e.Done(2, 0, 0); Send(e); } break;
                }
            }
        }
        catch (IOException) { }
        catch (ObjectDisposedException) { }
        catch (Exception ex) { Console.Error.WriteLine("connection: " + ex); }
        finally { session?.Dispose(); stream.Dispose(); }
    }

    bool resetRequested;

    (byte, byte[]) ReadMessage()
    {
        var ms = new MemoryStream();
        byte type = 0;
        var head = new byte[8];
        bool firstPacket = true;
        while (true)
        {
            if (!ReadFull(head, 8)) return (0, null);
            type = head[0];
            if (firstPacket && (head[1] & 0x18) != 0) resetRequested = true;
            firstPacket = false;
            int len = (head[2] << 8) | head[3];
            var data = new byte[len - 8];
            if (!ReadFull(data, data.Length)) return (0, null);
            ms.Write(data);
            if ((head[1] & 1) != 0) break;
        }
        return (type, ms.ToArray());
    }

    bool ReadFull(byte[] buf, int n)
    {
        int off = 0;
        while (off < n)
        {
            int r = stream.Read(buf, off, n - off);
            if (r <= 0) return false;
            off += r;
        }
        return true;
    }

    void Send(TokenWriter w) => SendRaw(PktReply, w.ToArray());

    /// A pooled connection's next request asks for a reset (sp_reset_connection): back to the login's database.
    void ResetIfAsked(TokenWriter w)
    {
        if (!resetRequested || session == null) return;
        resetRequested = false;
        session.Reset(w);
        w.EnvBytes(18, Array.Empty<byte>(), Array.Empty<byte>());
    }

    void SendRaw(byte type, byte[] data)
    {
        int max = packetSize - 8, off = 0;
        byte id = 1;
        do
        {
            int n = Math.Min(max, data.Length - off);
            bool last = off + n >= data.Length;
            var pkt = new byte[n + 8];
            pkt[0] = type; pkt[1] = (byte)(last ? 1 : 0);
            pkt[2] = (byte)((n + 8) >> 8); pkt[3] = (byte)(n + 8);
            // Bytes 4 and 5 of the header, where SQL Server puts the session's SPID, always stay
            // zero here.
            pkt[6] = id++;
            Buffer.BlockCopy(data, off, pkt, 8, n);
            stream.Write(pkt, 0, pkt.Length);
            off += n;
        } while (off < data.Length);
    }

    void SendPrelogin()
    {
        // VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS.
        var opts = new (byte tok, byte[] val)[] {
            (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }),
            (3, new byte[4]), (4, new byte[] { 0 }) };
        var ms = new MemoryStream();
        int off = opts.Length * 5 + 1;
        foreach (var o in opts) { ms.WriteByte(o.tok); ms.WriteByte((byte)(off >> 8)); ms.WriteByte((byte)off); ms.WriteByte(0); ms.WriteByte((byte)o.val.Length); off += o.val.Length; }
        ms.WriteByte(0xFF);
        foreach (var o in opts) ms.Write(o.val);
        SendRaw(PktReply, ms.ToArray());
    }

    static string LoginString(byte[] b, int at)
    {
        int off = BitConverter.ToUInt16(b, at), len = BitConverter.ToUInt16(b, at + 2);
        return len == 0 ? "" : Encoding.Unicode.GetString(b, off, len * 2);
    }

    bool Login(byte[] b)
    {
        int size = BitConverter.ToInt32(b, 8);
        bool integrated = (b[25] & 0x80) != 0;
        string user = LoginString(b, 40);
        int poff = BitConverter.ToUInt16(b, 44), plen = BitConverter.ToUInt16(b, 46);
        var pw = new byte[plen * 2];
        for (int i = 0; i < pw.Length; i++) { byte x = (byte)(b[poff + i] ^ 0xA5); pw[i] = (byte)(((x & 0x0F) << 4) | (x >> 4)); }
        string password = Encoding.Unicode.GetString(pw);
        string database = LoginString(b, 68);
        var w = new TokenWriter();
        if (!integrated && !(string.Equals(user, settings.User, StringComparison.OrdinalIgnoreCase) && password == settings.Password))
        {
            w.Error(18456, 14, $"Login failed for user '{user}'.");
            w.Done(2, 0, 0);
            Send(w);
            return false;
        }
        if (size >= 512 && size <= 32767) packetSize = size;
        if (integrated)
        {
            int soff = BitConverter.ToUInt16(b, 78), slen = BitConverter.ToUInt16(b, 80);
            if (slen == 0xFFFF) slen = BitConverter.ToInt32(b, 90);
            if (slen > 0)
            {
                // Integrated login (SPNEGO/NTLM from the client's GSSAPI): any NTLM answer to this challenge is accepted.
                pendingDatabase = database;
                var token = Ntlm.Challenge(b.AsSpan(soff, slen).ToArray());
                var c = new TokenWriter();
                c.U8(0xED); c.U16(token.Length); c.Raw(token);
                Send(c);
                return true;
            }
        }
        return FinishLogin(database, user);
    }

    string pendingDatabase;

    bool FinishLogin(string database, string user)
    {
        var w = new TokenWriter();
        try
        {
            session = new Session(settings, string.IsNullOrEmpty(database) ? settings.DefaultDatabase : database);
            session.LoginDatabase = session.Database;
        }
        catch (SqlError e)
        {
            w.Error(4060, 11, $"Cannot open database \"{database}\" requested by the login. The login failed.");
            w.Error(18456, 14, $"Login failed for user '{user}'. " + e.Message);
            w.Done(2, 0, 0);
            Send(w);
            return false;
        }
        w.EnvChange(1, session.Database, "master");
        w.EnvCollation();
        w.Info(5701, $"Changed database context to '{session.Database}'.");
        w.EnvChange(4, packetSize.ToString(), packetSize.ToString());
        w.LoginAck();
        w.Done(0, 0, 0);
        Send(w);
        return true;
    }

    // ALL_HEADERS: total length first; the statements follow.
    static int SkipHeaders(byte[] b) => b.Length >= 4 ? BitConverter.ToInt32(b, 0) : 0;

    void Batch(byte[] b)
    {
        int off = SkipHeaders(b);
        string sql = Encoding.Unicode.GetString(b, off, b.Length - off);
        var w = new TokenWriter();
        ResetIfAsked(w);
        session.ExecuteBatch(sql, new Dictionary<string, object>(), w, false);
        Send(w);
    }

    void Rpc(byte[] b)
    {
        var r = new TdsReader(b, SkipHeaders(b));
        var w = new TokenWriter();
        ResetIfAsked(w);
        try { RpcCalls(r, b, w); }
        catch (SqlError e) { w.Error(e.Number, e.Class, e.Message); w.Done(2, 0, 0); }
        Send(w);
    }

    void RpcCalls(TdsReader r, byte[] b, TokenWriter w)
    {
        while (r.Pos < b.Length)
        {
            string proc;
            int nameLen = r.U16();
            if (nameLen == 0xFFFF)
            {
                int id = r.U16();
                proc = id switch { 10 => "sp_executesql", 11 => "sp_prepare", 12 => "sp_execute", 13 => "sp_prepexec", 15 => "sp_unprepare", _ => "sp_" + id };
            }
            else proc = r.Chars(nameLen);
            r.U16(); // option flags
            var pars = new List<(string name, object value)>();
            while (r.Pos < b.Length && r.Peek() != 0x80 && r.Peek() != 0xFF && r.Peek() != 0xFE)
            {
                string pname = r.Chars(r.U8());
                r.U8(); // status flags
                pars.Add((pname, r.TypedValue()));
            }
            session.ExecuteRpc(proc, pars, w);
            if (r.Pos < b.Length) r.U8(); // batch separator
        }
    }

    void TransactionRequest(byte[] b)
    {
        var r = new TdsReader(b, SkipHeaders(b));
        int kind = r.U16();
        var w = new TokenWriter();
        ResetIfAsked(w);
        try
        {
            switch (kind)
            {
                case 5: session.BeginTran(w); break;
                case 7: session.CommitTran(w); break;
                case 8: session.RollbackTran(w); break;
                case 9: break; // save point: nested transactions are flattened
                default: throw new SqlError(40000, "Distributed transactions are not supported by the stand-in.");
            }
            w.Done(0, 0, 0);
        }
        catch (SqlError e) { w.Error(e.Number, e.Class, e.Message); w.Done(2, 0, 0); }
        Send(w);
    }
}

/// Reads RPC parameters: the TYPE_INFO and value of each type that SqlClient sends.
sealed class TdsReader
{
    readonly byte[] b;
    public int Pos;
    public TdsReader(byte[] b, int pos) { this.b = b; Pos = pos; }
    public byte Peek() => b[Pos];
    public byte U8() => b[Pos++];
    public int U16() { int v = BitConverter.ToUInt16(b, Pos); Pos += 2; return v; }
    public int I32() { int v = BitConverter.ToInt32(b, Pos); Pos += 4; return v; }
    public byte[] Bytes(int n) { var v = new byte[n]; Buffer.BlockCopy(b, Pos, v, 0, n); Pos += n; return v; }
    public string Chars(int n) { var s = Encoding.Unicode.GetString(b, Pos, n * 2); Pos += n * 2; return s; }

    static Encoding CollationEncoding(byte[] coll)
    {
        int lcid = coll[0] | (coll[1] << 8) | ((coll[2] & 0x0F) << 16);
        // Only these four LCIDs get their own code page, and every other collation decodes as
        // 1252. SQL Server picks the code page from each collation, such as 1251 for Cyrillic
        // ones.
        int cp = (lcid & 0xFFFF) switch { 0x0411 => 932, 0x0804 => 936, 0x0412 => 949, 0x0404 => 950, _ => 1252 };
        return Encoding.GetEncoding(cp);
    }

    byte[] Plp()
    {
        ulong total = BitConverter.ToUInt64(b, Pos); Pos += 8;
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        while (true) { int n = I32(); if (n == 0) break; ms.Write(b, Pos, n); Pos += n; }
        return ms.ToArray();
    }

    public object TypedValue()
    {
        byte t = U8();
        switch (t)
        {
            case 0x26: { U8(); int n = U8(); if (n == 0) return null; var v = Bytes(n);
                    return n switch { 1 => (long)v[0], 2 => (long)BitConverter.ToInt16(v), 4 => (long)BitConverter.ToInt32(v), _ => BitConverter.ToInt64(v) }; }
            case 0x30: return (long)U8();
            case 0x34: return (long)BitConverter.ToInt16(Bytes(2));
            case 0x38: return (long)I32();
            case 0x7F: return BitConverter.ToInt64(Bytes(8));
            case 0x32: return (long)U8();
            case 0x68: { U8(); int n = U8(); return n == 0 ? null : (long)U8(); }
            case 0x6D: { U8(); int n = U8(); if (n == 0) return null; return n == 4 ? BitConverter.ToSingle(Bytes(4)) : BitConverter.ToDouble(Bytes(8)); }
            case 0x3E: return BitConverter.ToDouble(Bytes(8));
            case 0x3B: return (double)BitConverter.ToSingle(Bytes(4));
            case 0x6A: case 0x6C: case 0x37: case 0x3F:
                {
                    U8(); U8(); int scale = U8(); int n = U8(); if (n == 0) return null;
                    int sign = U8(); var mag = Bytes(n - 1);
                    var big = new System.Numerics.BigInteger(mag, isUnsigned: true);
                    decimal d = (decimal)big;
                    for (int i = 0; i < scale; i++) d /= 10;
                    // Decimal, numeric and money parameters come back as double, so digits beyond
                    // a double's precision are lost, unlike SQL Server's exact types.
                    return (double)(sign == 1 ? d : -d);
                }
            case 0x6E: { U8(); int n = U8(); if (n == 0) return null; long v = n == 4 ? I32() : ((long)I32() << 32) | (uint)I32(); return v / 10000.0; }
            case 0x3C: { long v = ((long)I32() << 32) | (uint)I32(); return v / 10000.0; }
            case 0x7A: return I32() / 10000.0;
            case 0x6F: { U8(); int n = U8(); if (n == 0) return null; return DateValue(n); }
            case 0x3D: return DateValue(8);
            case 0x3A: return DateValue(4);
            case 0x28: { int n = U8(); if (n == 0) return null; var v = Bytes(3); return Values.FormatDate(new DateTime(1, 1, 1).AddDays(v[0] | v[1] << 8 | v[2] << 16)); }
            case 0x29: case 0x2A: case 0x2B:
                {
                    int scale = U8(); int n = U8(); if (n == 0) return null;
                    int tl = t == 0x28 ? 0 : (scale <= 2 ? 3 : scale <= 4 ? 4 : 5);
                    var v = Bytes(n);
                    long ticks = 0;
                    for (int i = tl - 1; i >= 0; i--) ticks = (ticks << 8) | v[i];
                    for (int i = scale; i < 7; i++) ticks *= 10;
                    if (t == 0x29) return Values.FormatDate(new DateTime(1900, 1, 1).AddTicks(ticks)).Substring(11);
                    int days = v[tl] | v[tl + 1] << 8 | v[tl + 2] << 16;
                    return Values.FormatDate(new DateTime(1, 1, 1).AddDays(days).AddTicks(ticks));
                }
            case 0x24: { U8(); int n = U8(); return n == 0 ? null : new Guid(Bytes(16)).ToString().ToUpperInvariant(); }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF:
                {
                    int max = U16(); var coll = Bytes(5);
                    bool wide = t == 0xE7 || t == 0xEF;
                    byte[] data;
                    if (max == 0xFFFF) data = Plp();
                    else { int n = U16(); data = n == 0xFFFF ? null : Bytes(n); }
                    if (data == null) return null;
                    return wide ? Encoding.Unicode.GetString(data) : CollationEncoding(coll).GetString(data);
                }
            case 0xA5: case 0xAD:
                {
                    int max = U16();
                    if (max == 0xFFFF) return Plp();
                    int n = U16(); return n == 0xFFFF ? null : Bytes(n);
                }
            case 0x63: case 0x23: case 0x22:
                {
                    I32(); byte[] coll = t == 0x22 ? null : Bytes(5);
                    int n = I32(); if (n == -1) return null;
                    var data = Bytes(n);
                    return t == 0x63 ? Encoding.Unicode.GetString(data) : t == 0x23 ? CollationEncoding(coll).GetString(data) : data;
                }
            case 0xF1: { U8(); var data = Plp(); return data == null ? null : Encoding.Unicode.GetString(data); }
            case 0x1F: return null;
        }
        // sql_variant, user-defined and table-valued parameters, among other types, reach this
        // error, though SQL Server accepts them.
        throw new SqlError(8016, $"The parameter type 0x{t:X2} is not supported by the stand-in.");
    }

    object DateValue(int n)
    {
        if (n == 4) { int days = U16(); int mins = U16(); return Values.FormatDate(new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins)); }
        int d = I32(); uint ticks = (uint)I32();
        return Values.FormatDate(new DateTime(1900, 1, 1).AddDays(d).AddMilliseconds(Math.Round(ticks * 10 / 3.0)));
    }
}

/// Writes the reply tokens: metadata, rows, DONE, errors and environment changes.
sealed class TokenWriter
{
    readonly MemoryStream ms = new();
    public const string ServerName = "IXVORIO";
    public byte[] ToArray() => ms.ToArray();
    public void U8(int v) => ms.WriteByte((byte)v);
    public void U16(int v) { ms.WriteByte((byte)v); ms.WriteByte((byte)(v >> 8)); }
    public void I32(int v) => ms.Write(BitConverter.GetBytes(v));
    public void I64(long v) => ms.Write(BitConverter.GetBytes(v));
    public void Raw(byte[] v) => ms.Write(v);
    public void BVarChar(string s) { s ??= ""; U8(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
    public void UsVarChar(string s) { s ??= ""; U16(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }

    // Japanese_CI_AS: LCID 0x0411, ignore case/kana/width.
    public static readonly byte[] Collation = { 0x11, 0x04, 0xD0, 0x00, 0x00 };

    public void Done(int status, int curCmd, long count, byte token = 0xFD)
    {
        U8(token); U16(status); U16(curCmd); I64(count);
    }

    public bool Failed;
    public string LastError;

    public void Error(int number, int cls, string msg, byte token = 0xAA)
    {
        if (token == 0xAA) { Failed = true; LastError = $"Msg {number}: {msg}"; }
        var body = new TokenWriter();
        // The state is always 1, the procedure name empty and the line number 1. SQL Server
        // reports the real state and the line within the batch.
        body.I32(number); body.U8(1); body.U8(cls); body.UsVarChar(msg); body.BVarChar(ServerName); body.BVarChar(""); body.I32(1);
        var bytes = body.ToArray();
        U8(token); U16(bytes.Length); Raw(bytes);
    }

    public void Info(int number, string msg) => Error(number, 0, msg, 0xAB);

    public void EnvChange(int type, string newValue, string oldValue)
    {
        var body = new TokenWriter();
        body.U8(type); body.BVarChar(newValue); body.BVarChar(oldValue);
        var bytes = body.ToArray();
        U8(0xE3); U16(bytes.Length); Raw(bytes);
    }

    public void EnvBytes(int type, byte[] newValue, byte[] oldValue)
    {
        U8(0xE3); U16(3 + newValue.Length + oldValue.Length); U8(type);
        U8(newValue.Length); Raw(newValue); U8(oldValue.Length); Raw(oldValue);
    }

    public void EnvCollation() => EnvBytes(7, Collation, Array.Empty<byte>());

    public void LoginAck()
    {
        var body = new TokenWriter();
        body.U8(1); body.Raw(new byte[] { 0x74, 0, 0, 4 }); body.BVarChar("Microsoft SQL Server"); body.Raw(new byte[] { 15, 0, 0x07, 0xD0 });
        var bytes = body.ToArray();
        U8(0xAD); U16(bytes.Length); Raw(bytes);
    }

    public void ReturnStatus(int v) { U8(0x79); I32(v); }

    public void Result(ResultSet rs)
    {
        U8(0x81); U16(rs.Columns.Count);
        foreach (var c in rs.Columns)
        {
            I32(c.Kind == ColKind.RowVersion ? 0x50 : 0);
            // Every column is flagged nullable (0x01), even one declared NOT NULL, unlike SQL
            // Server's column metadata.
            U16(0x01 | 0x08);
            switch (c.Kind)
            {
                case ColKind.TinyInt: U8(0x26); U8(1); break;
                case ColKind.SmallInt: U8(0x26); U8(2); break;
                case ColKind.Int: U8(0x26); U8(4); break;
                case ColKind.BigInt: U8(0x26); U8(8); break;
                case ColKind.Bit: U8(0x68); U8(1); break;
                case ColKind.Float: U8(0x6D); U8(8); break;
                case ColKind.Money: U8(0x6E); U8(8); break;
                case ColKind.Decimal: U8(0x6A); U8(17); U8(c.Precision); U8(c.Scale); break;
                case ColKind.DateTime: U8(0x6F); U8(8); break;
                case ColKind.Guid: U8(0x24); U8(16); break;
                case ColKind.NVarChar: U8(0xE7); U16(c.Size); Raw(Collation); break;
                // The table name sent with ntext and image metadata is always the single part t,
                // not the column's real table.
                case ColKind.NText: U8(0x63); I32(0x7FFFFFFE); Raw(Collation); U8(1); UsVarChar("t"); break;
                case ColKind.VarBinary: U8(0xA5); U16(c.Size); break;
                case ColKind.RowVersion: U8(0xAD); U16(8); break;
                case ColKind.Image: U8(0x22); I32(0x7FFFFFFF); U8(1); UsVarChar("t"); break;
            }
            BVarChar(c.Name);
        }
        foreach (var row in rs.Rows)
        {
            U8(0xD1);
            for (int i = 0; i < rs.Columns.Count; i++) Value(rs.Columns[i], row[i]);
        }
    }

    static readonly byte[] TextPtr = new byte[16];

    void Value(Column c, object v)
    {
        switch (c.Kind)
        {
            case ColKind.TinyInt: case ColKind.SmallInt: case ColKind.Int: case ColKind.BigInt:
                {
                    int n = c.Kind switch { ColKind.TinyInt => 1, ColKind.SmallInt => 2, ColKind.Int => 4, _ => 8 };
                    if (v == null) { U8(0); return; }
                    long l = Values.ToLong(v);
                    U8(n); Raw(BitConverter.GetBytes(l).AsSpan(0, n).ToArray()); return;
                }
            case ColKind.Bit: if (v == null) U8(0); else { U8(1); U8(Values.ToBool(v) ? 1 : 0); } return;
            case ColKind.Float: if (v == null) U8(0); else { U8(8); Raw(BitConverter.GetBytes(Values.ToDouble(v))); } return;
            case ColKind.Money:
                {
                    if (v == null) { U8(0); return; }
                    long m = (long)Math.Round(Values.ToDecimal(v) * 10000m);
                    U8(8); I32((int)(m >> 32)); I32((int)(m & 0xFFFFFFFF)); return;
                }
            case ColKind.Decimal:
                {
                    if (v == null) { U8(0); return; }
                    decimal d = Math.Round(Values.ToDecimal(v), c.Scale);
                    var big = new System.Numerics.BigInteger(Math.Abs(d) * Pow10(c.Scale));
                    var mag = new byte[16];
                    var bb = big.ToByteArray(isUnsigned: true);
                    Buffer.BlockCopy(bb, 0, mag, 0, Math.Min(16, bb.Length));
                    U8(17); U8(d < 0 ? 0 : 1); Raw(mag); return;
                }
            case ColKind.DateTime:
                {
                    if (v == null) { U8(0); return; }
                    var dt = Values.ToDate(v);
                    var basis = new DateTime(1900, 1, 1);
                    int days = (int)Math.Floor((dt - basis).TotalDays);
                    var rest = dt - basis.AddDays(days);
                    U8(8); I32(days); I32((int)Math.Round(rest.TotalMilliseconds * 0.3)); return;
                }
            case ColKind.Guid:
                {
                    if (v == null) { U8(0); return; }
                    var g = v is byte[] gb && gb.Length == 16 ? new Guid(gb) : Guid.Parse(Values.ToText(v));
                    U8(16); Raw(g.ToByteArray()); return;
                }
            case ColKind.NVarChar:
                {
                    if (v == null) { U16(0xFFFF); return; }
                    var bytes = Encoding.Unicode.GetBytes(Values.ToText(v));
                    U16(bytes.Length); Raw(bytes); return;
                }
            case ColKind.VarBinary: case ColKind.RowVersion:
                {
                    if (v == null) { U16(0xFFFF); return; }
                    var bytes = Values.ToBytes(v);
                    U16(bytes.Length); Raw(bytes); return;
                }
            case ColKind.NText: case ColKind.Image:
                {
                    if (v == null) { U8(0); return; }
                    var bytes = c.Kind == ColKind.NText ? Encoding.Unicode.GetBytes(Values.ToText(v)) : Values.ToBytes(v);
                    U8(16); Raw(TextPtr); Raw(new byte[8]); I32(bytes.Length); Raw(bytes); return;
                }
        }
    }

    static decimal Pow10(int n) { decimal d = 1; for (int i = 0; i < n; i++) d *= 10; return d; }
}

/// The server's side of an NTLM handshake inside SPNEGO: a challenge built from the client's NEGOTIATE.
static class Ntlm
{
    static readonly byte[] NtlmOid = { 0x06, 0x0A, 0x2B, 0x06, 0x01, 0x04, 0x01, 0x82, 0x37, 0x02, 0x02, 0x0A };

    static byte[] Der(byte tag, params byte[][] parts)
    {
        int len = parts.Sum(p => p.Length);
        var ms = new MemoryStream();
        ms.WriteByte(tag);
        if (len < 128) ms.WriteByte((byte)len);
        else if (len < 256) { ms.WriteByte(0x81); ms.WriteByte((byte)len); }
        else { ms.WriteByte(0x82); ms.WriteByte((byte)(len >> 8)); ms.WriteByte((byte)len); }
        foreach (var p in parts) ms.Write(p);
        return ms.ToArray();
    }

    public static byte[] Challenge(byte[] clientToken)
    {
        int at = IndexOf(clientToken, Encoding.ASCII.GetBytes("NTLMSSP\0"));
        uint clientFlags = at >= 0 && clientToken.Length >= at + 16 ? BitConverter.ToUInt32(clientToken, at + 12) : 0xE2088297;
        uint flags = (clientFlags & 0xE2088235) | 0x00810000 | 0x1 | 0x200;
        byte[] target = Encoding.Unicode.GetBytes(TokenWriter.ServerName);
        var info = new MemoryStream();
        void Av(int id, byte[] v) { info.Write(BitConverter.GetBytes((ushort)id)); info.Write(BitConverter.GetBytes((ushort)v.Length)); info.Write(v); }
        // The target info carries fixed domain and host names and a fixed version field, not
        // values taken from the machine as a Windows server would send.
        Av(2, target); Av(1, target); Av(4, Encoding.Unicode.GetBytes("localdomain")); Av(3, Encoding.Unicode.GetBytes("localhost"));
        Av(7, BitConverter.GetBytes(DateTime.UtcNow.ToFileTimeUtc()));
        Av(0, Array.Empty<byte>());
        var ti = info.ToArray();
        var m = new MemoryStream();
        m.Write(Encoding.ASCII.GetBytes("NTLMSSP\0"));
        m.Write(BitConverter.GetBytes(2));
        m.Write(BitConverter.GetBytes((ushort)target.Length)); m.Write(BitConverter.GetBytes((ushort)target.Length)); m.Write(BitConverter.GetBytes(56));
        m.Write(BitConverter.GetBytes(flags));
        m.Write(System.Security.Cryptography.RandomNumberGenerator.GetBytes(8));
        m.Write(new byte[8]);
        m.Write(BitConverter.GetBytes((ushort)ti.Length)); m.Write(BitConverter.GetBytes((ushort)ti.Length)); m.Write(BitConverter.GetBytes(56 + target.Length));
        m.Write(new byte[] { 10, 0, 0x61, 0x4A, 0, 0, 0, 15 });
        m.Write(target);
        m.Write(ti);
        var ntlm = m.ToArray();
        if (at == 0) return ntlm; // raw NTLM, no SPNEGO wrapping
        return Der(0xA1, Der(0x30,
            Der(0xA0, new byte[] { 0x0A, 0x01, 0x01 }),
            Der(0xA1, NtlmOid),
            Der(0xA2, Der(0x04, ntlm))));
    }

    static int IndexOf(byte[] hay, byte[] needle)
    {
        for (int i = 0; i + needle.Length <= hay.Length; i++)
            if (hay.AsSpan(i, needle.Length).SequenceEqual(needle)) return i;
        return -1;
    }
}
