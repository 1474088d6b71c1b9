// Stand-in for SQL Server, written for this project's tests and local runs: not a real database server.
// This file is its TDS side: packets, PRELOGIN (no encryption), LOGIN7, SQL batches, RPC calls, and the
// tokens sent back (LOGINACK, ENVCHANGE, COLMETADATA, ROW, DONE, RETURNSTATUS, ERROR).
using System.Net.Sockets;
using System.Numerics;
using System.Text;

namespace SqlServerStandIn;

sealed class TdsSession(TcpClient client)
{
    readonly NetworkStream s = client.GetStream();
    int packetSize = 4096;

    public void Run()
    {
        try
        {
            using (client)
                while (Read(out var type) is { } m) Send(Handle(type, m));
        }
        catch (Exception e) when (e is IOException or ArgumentException) { }   // the client went away or sent garbage: end this connection only
    }

    byte[] Handle(byte type, byte[] m)
    {
        try
        {
            switch (type)
            {
                case 0x12: return PreLogin();
                case 0x10: return Login(m);
                case 0x01: return Engine.Batch(Encoding.Unicode.GetString(m, Headers(m), m.Length - Headers(m))).ToArray();
                case 0x03: return Rpc(m);
                case 0x06: { var a = new TokenWriter(); a.Done(0xFD, 0x20, 0, 0); return a.ToArray(); }
                default: throw new SqlError($"TDS message type {type} is not handled by this stand-in.");
            }
        }
        catch (Exception e) when (e is SqlError or ArgumentException or IndexOutOfRangeException)
        {
            var w = new TokenWriter();
            w.Error(e as SqlError ?? new SqlError("Bad TDS message: " + e.Message));
            w.Done(0xFD, 2, 0, 0);
            return w.ToArray();
        }
    }

    // ALL_HEADERS in front of SQL batches and RPC requests (TDS 7.2 and later).
    static int Headers(byte[] m) => m.Length >= 4 && BitConverter.ToInt32(m, 0) is var n && n >= 4 && n <= m.Length ? n : 0;

    static byte[] PreLogin()
    {
        // VERSION, ENCRYPTION = 2 (not supported), INSTOPT, MARS; then the terminator and the data.
        byte[] opt = [0, 1, 2, 4];
        byte[] len = [6, 1, 1, 1];
        var m = new MemoryStream();
        int off = opt.Length * 5 + 1;
        for (int i = 0; i < opt.Length; i++)
        {
            m.Write([opt[i], (byte)(off >> 8), (byte)off, 0, len[i]]);
            off += len[i];
        }
        m.Write([0xFF, 16, 0, 0, 0, 0, 0, 2, 0, 0]);
        return m.ToArray();
    }

    byte[] Login(byte[] m)
    {
        // No login name or password is read, so every LOGIN7 is accepted and the requested
        // database is used as named, whereas SQL Server checks the credentials and the database
        // and can refuse the login.
        packetSize = Math.Clamp(BitConverter.ToInt32(m, 8), 512, 32767);
        uint version = BitConverter.ToUInt32(m, 4);
        int at = BitConverter.ToUInt16(m, 68), n = BitConverter.ToUInt16(m, 70);
        var dbName = n > 0 ? Encoding.Unicode.GetString(m, at, n * 2) : "master";
        var w = new TokenWriter();
        w.EnvChange(1, dbName, "master");
        w.EnvCollation();
        w.EnvChange(4, packetSize.ToString(), "4096");
        // The TDS version is copied from the client's LOGIN7 instead of being chosen by the
        // server, and the program version written after it is a fixed value rather than the
        // product version SQL Server reports.
        w.LoginAck(version);
        w.Done(0xFD, 0, 0, 0);
        return w.ToArray();
    }

    static byte[] Rpc(byte[] m)
    {
        var r = new Reader(m, Headers(m));
        int nl = r.U16();
        // Of the well-known procedure IDs only sp_executesql is named here and any other ID
        // becomes "?", whereas SQL Server also runs the other procedures reachable by ID.
        var name = nl == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "?") : r.Str(nl);
        r.U16();
        var args = new List<(string, object)>();
        while (r.Pos < m.Length && m[r.Pos] is not (0x80 or 0xFF))   // only the first of batched RPCs is run
        {
            var pn = r.Str(r.U8());
            r.U8();
            args.Add((pn == "" ? null : pn, r.Value()));
        }
        return Engine.Rpc(name, args).ToArray();
    }

    byte[] Read(out byte type)
    {
        var ms = new MemoryStream();
        var h = new byte[8];
        type = 0;
        while (true)
        {
            if (!Fill(h)) return null;
            type = h[0];
            var b = new byte[(h[2] << 8 | h[3]) - 8];
            if (!Fill(b)) return null;
            ms.Write(b);
            if ((h[1] & 1) != 0) return ms.ToArray();
        }
    }

    bool Fill(byte[] b)
    {
        for (int o = 0, n; o < b.Length; o += n)
            if ((n = s.Read(b, o, b.Length - o)) <= 0) return false;
        return true;
    }

    void Send(byte[] d)
    {
        int o = 0;
        byte id = 1;
        do
        {
            int n = Math.Min(packetSize - 8, d.Length - o);
            var p = new byte[n + 8];
            p[0] = 4;
            p[1] = (byte)(o + n >= d.Length ? 1 : 0);
            p[2] = (byte)((n + 8) >> 8);
            p[3] = (byte)(n + 8);
            // Bytes 4 and 5 stay zero, so no session id goes back to the client, unlike SQL
            // Server, which puts the SPID there.
            p[6] = id++;
            Buffer.BlockCopy(d, o, p, 8, n);
            s.Write(p);
            o += n;
        } while (o < d.Length);
    }
}

// Reads RPC parameters: name, status, TYPE_INFO and value of the types the clients send.
sealed class Reader(byte[] m, int pos)
{
    public int Pos = pos;
    public int U8() => m[Pos++];
    public int U16() { Pos += 2; return BitConverter.ToUInt16(m, Pos - 2); }
    int I32() { Pos += 4; return BitConverter.ToInt32(m, Pos - 4); }
    byte[] Bytes(int n) { Pos += n; return m[(Pos - n)..Pos]; }
    public string Str(int chars) => Encoding.Unicode.GetString(Bytes(chars * 2));

    public object Value()
    {
        int t = U8();
        switch (t)
        {
            case 0x26 or 0x68 or 0x6D or 0x6E or 0x6F:   // INTN, BITN, FLTN, MONEYN, DATETIMN
                {
                    U8();
                    int n = U8();
                    if (n == 0) return null;
                    var b = Bytes(n);
                    var day0 = new DateTime(1900, 1, 1);
                    return t switch
                    {
                        0x26 => n switch { 1 => (long)b[0], 2 => BitConverter.ToInt16(b), 4 => BitConverter.ToInt32(b), _ => BitConverter.ToInt64(b) },
                        0x68 => b[0] != 0,
                        0x6D => n == 4 ? BitConverter.ToSingle(b) : BitConverter.ToDouble(b),
                        0x6E => n == 4 ? BitConverter.ToInt32(b) / 10000m : ((long)BitConverter.ToInt32(b, 0) << 32 | BitConverter.ToUInt32(b, 4)) / 10000m,
                        _ => n == 4 ? day0.AddDays(BitConverter.ToUInt16(b)).AddMinutes(BitConverter.ToUInt16(b, 2))
                                    : day0.AddDays(BitConverter.ToInt32(b)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0)),
                    };
                }
            case 0x6A or 0x6C:   // DECIMALN, NUMERICN
                {
                    U8(); U8();
                    int scale = U8(), n = U8();
                    if (n == 0) return null;
                    bool positive = U8() == 1;
                    var d = (decimal)new BigInteger(Bytes(n - 1), isUnsigned: true) / (decimal)BigInteger.Pow(10, scale);
                    return positive ? d : -d;
                }
            case 0xE7 or 0xEF or 0xA7 or 0xAF:   // NVARCHAR, NCHAR, VARCHAR, CHAR
                {
                    int max = U16();
                    Bytes(5);
                    var enc = t >= 0xE7 ? Encoding.Unicode : Encoding.Latin1;
                    if (max != 0xFFFF) { int n = U16(); return n == 0xFFFF ? null : enc.GetString(Bytes(n)); }
                    if (BitConverter.ToUInt64(m, Pos) == ulong.MaxValue) { Pos += 8; return null; }
                    Pos += 8;
                    var ms = new MemoryStream();
                    for (int n; (n = I32()) > 0;) ms.Write(Bytes(n));
                    return enc.GetString(ms.ToArray());
                }
            case 0x63 or 0x23:   // NTEXT, TEXT
                {
                    I32();
                    Bytes(5);
                    int n = I32();
                    return n < 0 ? null : (t == 0x63 ? Encoding.Unicode : Encoding.Latin1).GetString(Bytes(n));
                }
        }
        throw new SqlError($"Parameter type 0x{t:X2} is not handled by this stand-in.");
    }
}

// Builds the tokens of one response.
sealed class TokenWriter
{
    static readonly byte[] Collation = [0x09, 0x04, 0xD0, 0x00, 0x34];   // SQL_Latin1_General_CP1_CI_AS
    readonly MemoryStream m = new();
    public readonly List<string> Errors = new();

    public byte[] ToArray() => m.ToArray();
    void B(int v) => m.WriteByte((byte)v);
    void U16(int v) { B(v); B(v >> 8); }
    void I32(int v) => m.Write(BitConverter.GetBytes(v));
    void I64(long v) => m.Write(BitConverter.GetBytes(v));
    void BStr(string s) { B(s.Length); m.Write(Encoding.Unicode.GetBytes(s)); }

    // A token whose body starts with a 2-byte length.
    void Framed(int token, Action body)
    {
        B(token);
        long at = m.Position;
        U16(0);
        body();
        long end = m.Position;
        m.Position = at;
        U16((int)(end - at - 2));
        m.Position = end;
    }

    public void EnvChange(int type, string now, string old) => Framed(0xE3, () => { B(type); BStr(now); BStr(old); });
    public void EnvCollation() => Framed(0xE3, () => { B(7); B(5); m.Write(Collation); B(0); });

    public void LoginAck(uint version) => Framed(0xAD, () =>
    {
        B(1);
        B((int)(version >> 24)); B((int)(version >> 16)); B((int)(version >> 8)); B((int)version);
        BStr("SqlServerStandIn");
        m.Write([16, 0, 0, 0]);
    });

    public void Done(int token, int status, int cmd, long count) { B(token); U16(status); U16(cmd); I64(count); }
    public void ReturnStatus(int v) { B(0x79); I32(v); }

    public void Error(SqlError e)
    {
        Errors.Add(e.Message);
        Framed(0xAA, () =>
        {
            I32(e.Number); B(1); B(e.Class);
            U16(e.Message.Length); m.Write(Encoding.Unicode.GetBytes(e.Message));
            BStr("127.0.0.1"); BStr(""); I32(1);
        });
    }

    // COLMETADATA and ROW tokens; types are int, bigint, bit, money, float, datetime or nvarchar (sent as nvarchar(max)).
    public void Result(string[] names, string[] types, List<object[]> rows)
    {
        B(0x81);
        U16(names.Length);
        for (int i = 0; i < names.Length; i++)
        {
            I32(0);
            U16(1);   // nullable
            switch (types[i])
            {
                case "int": B(0x26); B(4); break;
                case "bigint": B(0x26); B(8); break;
                case "bit": B(0x68); B(1); break;
                case "money": B(0x6E); B(8); break;
                case "float": B(0x6D); B(8); break;
                case "datetime": B(0x6F); B(8); break;
                default: B(0xE7); U16(0xFFFF); m.Write(Collation); break;
            }
            BStr(names[i]);
        }
        foreach (var row in rows)
        {
            B(0xD1);
            for (int i = 0; i < row.Length; i++) Value(types[i], row[i]);
        }
    }

    void Value(string type, object v)
    {
        if (v == null) { if (type == "nvarchar") I64(-1); else B(0); return; }
        switch (type)
        {
            case "int": B(4); I32((int)v); break;
            case "bigint": B(8); I64((long)v); break;
            case "bit": B(1); B((bool)v ? 1 : 0); break;
            case "money":
                long x = (long)Math.Round((decimal)v * 10000m);
                B(8); I32((int)(x >> 32)); I32((int)x);
                break;
            case "float": B(8); m.Write(BitConverter.GetBytes((double)v)); break;
            case "datetime":
                var d = (DateTime)v;
                B(8); I32((d.Date - new DateTime(1900, 1, 1)).Days); I32((int)Math.Round(d.TimeOfDay.Ticks / (TimeSpan.TicksPerSecond / 300.0)));
                break;
            default:
                var b = Encoding.Unicode.GetBytes((string)v);
                I64(b.Length);
                if (b.Length > 0) { I32(b.Length); m.Write(b); }
                I32(0);
                break;
        }
    }
}
