// Stand-in for SQL Server in this project's tests: the TDS tokens it writes (results,
// DONE, ERROR, ENVCHANGE, LOGINACK) and the RPC request it reads (sp_executesql with
// typed parameters). SQLite, behind Database.cs, does the real work.
using System.Globalization;
using System.Numerics;
using System.Text;

sealed class TdsWriter
{
    // SQL_Latin1_General_CP1_CI_AS
    public static readonly byte[] Collation = [0x09, 0x04, 0xD0, 0x00, 0x34];
    readonly MemoryStream m = new();
    int lastDone = -1;

    public void U8(int v) => m.WriteByte((byte)v);
    public void U16(int v) { U8(v); U8(v >> 8); }
    public void U16BE(int v) { U8(v >> 8); U8(v); }
    public void I32(int v) { U16(v); U16(v >> 16); }
    public void I64(long v) { I32((int)v); I32((int)(v >> 32)); }
    public void Bytes(byte[] b) => m.Write(b);
    public void BVarchar(string s) { U8(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void UsVarchar(string s) { U16(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public byte[] ToArray() => m.ToArray();

    // A token whose body is preceded by its length in two bytes.
    public void Token(int token, Action body)
    {
        U8(token);
        long at = m.Position;
        U16(0);
        body();
        long end = m.Position;
        m.Position = at;
        U16((int)(end - at - 2));
        m.Position = end;
    }

    // DONE (0xFD), DONEPROC (0xFE), DONEINPROC (0xFF). Status: 0x01 more, 0x02 error, 0x10 count, 0x20 attention.
    public void Done(int token, int status, int curCmd, long count)
    {
        U8(token);
        lastDone = (int)m.Position;
        U16(status); U16(curCmd); I64(count);
    }

    // Clears the "more" bit of the last DONE written, or writes a final DONE if there was none.
    public void EndBatch()
    {
        if (lastDone < 0) Done(0xFD, 0, 0, 0);
        else m.GetBuffer()[lastDone] &= 0xFE;
    }

    public void Error(int number, int severity, string message) => Token(0xAA, () =>
    {
        I32(number); U8(1); U8(severity); UsVarchar(message); BVarchar("SQLITE-STANDIN"); BVarchar(""); I32(1);
    });

    public void EnvChange(int type, string now, string before) => Token(0xE3, () => { U8(type); BVarchar(now); BVarchar(before); });
    public void EnvChange(int type, byte[] now) => Token(0xE3, () => { U8(type); U8(now.Length); Bytes(now); U8(0); });

    // COLMETADATA and ROWs of one result. Each column gets one type from the values that it holds:
    // any text makes it nvarchar (numbers then given as text), else any real makes it float, else
    // integers make it bigint; a column of NULLs only takes its type from the declared one.
    public void Result(string[] names, string[] declared, List<object[]> rows)
    {
        int n = names.Length;
        var kind = new char[n]; // 'i' bigint, 'f' float, 's' nvarchar(4000), 'm' nvarchar(max)
        for (int c = 0; c < n; c++)
        {
            bool text = false, real = false, integer = false;
            int longest = 0;
            foreach (var row in rows)
            {
                if (row[c] is byte[] blob) row[c] = Convert.ToHexString(blob);
                switch (row[c])
                {
                    case string s: text = true; longest = Math.Max(longest, s.Length); break;
                    case double: real = true; break;
                    case long: integer = true; break;
                }
            }
            string d = declared[c].ToUpperInvariant();
            kind[c] = text ? 's' : real ? 'f' : integer ? 'i'
                : d.Contains("INT") ? 'i' : d.Contains("REAL") || d.Contains("FLOA") || d.Contains("DOUB") ? 'f' : 's';
            if (kind[c] == 's')
            {
                foreach (var row in rows)
                    if (row[c] is long or double) row[c] = Convert.ToString(row[c], CultureInfo.InvariantCulture);
                foreach (var row in rows) if (row[c] is string s) longest = Math.Max(longest, s.Length);
                if (longest > 4000) kind[c] = 'm';
            }
            else if (kind[c] == 'f')
                foreach (var row in rows) if (row[c] is long l) row[c] = (double)l;
        }

        U8(0x81); U16(n);
        for (int c = 0; c < n; c++)
        {
            I32(0); U16(0x0001); // user type, flags: nullable
            switch (kind[c])
            {
                case 'i': U8(0x26); U8(8); break;
                case 'f': U8(0x6D); U8(8); break;
                default: U8(0xE7); U16(kind[c] == 'm' ? 0xFFFF : 8000); Bytes(Collation); break;
            }
            BVarchar(names[c]);
        }
        foreach (var row in rows)
        {
            U8(0xD1);
            for (int c = 0; c < n; c++)
            {
                object v = row[c];
                switch (kind[c])
                {
                    case 'i': if (v is long l) { U8(8); I64(l); } else U8(0); break;
                    case 'f': if (v is double f) { U8(8); I64(BitConverter.DoubleToInt64Bits(f)); } else U8(0); break;
                    case 's': if (v is string s) { U16(s.Length * 2); Bytes(Encoding.Unicode.GetBytes(s)); } else U16(0xFFFF); break;
                    default: // nvarchar(max) as one PLP chunk
                        if (v is not string t) { I64(-1); break; }
                        I64(t.Length * 2);
                        if (t.Length > 0) { I32(t.Length * 2); Bytes(Encoding.Unicode.GetBytes(t)); }
                        I32(0);
                        break;
                }
            }
        }
    }
}

// An RPC request: ALL_HEADERS, the procedure (by id, 10 = sp_executesql, or by name), option
// flags, then each parameter as name, status, TYPE_INFO and value.
static class Rpc
{
    public static (string Proc, List<KeyValuePair<string, object>> Params) Read(byte[] d)
    {
        int p = BitConverter.ToInt32(d, 0);
        int nameLength = BitConverter.ToUInt16(d, p); p += 2;
        string proc;
        if (nameLength == 0xFFFF)
        {
            int id = BitConverter.ToUInt16(d, p); p += 2;
            proc = id == 10 ? "sp_executesql" : "#" + id;
        }
        else
        {
            proc = Encoding.Unicode.GetString(d, p, nameLength * 2); p += nameLength * 2;
            if (proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase)) proc = "sp_executesql";
        }
        p += 2; // option flags
        var ps = new List<KeyValuePair<string, object>>();
        while (p < d.Length && d[p] != 0xFF && d[p] != 0x80) // 0xFF/0x80: next RPC of a batch (not taken)
        {
            int len = d[p++];
            string name = Encoding.Unicode.GetString(d, p, len * 2); p += len * 2;
            p++; // status flags
            ps.Add(new(name, Value(d, ref p)));
        }
        return (proc, ps);
    }

    static object Value(byte[] d, ref int p)
    {
        int type = d[p++];
        switch (type)
        {
            case 0x26: case 0x68: case 0x6D: case 0x6F: // intN, bitN, floatN, datetimeN
            {
                p++; // max length
                int n = d[p++];
                int at = p;
                p += n;
                if (n == 0) return null;
                if (type == 0x6D) return n == 4 ? BitConverter.ToSingle(d, at) : BitConverter.ToDouble(d, at);
                if (type == 0x6F && n == 8) // days since 1900-01-01, then 1/300 s since midnight
                    return new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d, at))
                        .AddMilliseconds(BitConverter.ToUInt32(d, at + 4) * 10 / 3.0)
                        .ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture);
                if (type == 0x6F) break;
                return n switch
                {
                    1 => (long)d[at],
                    2 => (long)BitConverter.ToInt16(d, at),
                    4 => (long)BitConverter.ToInt32(d, at),
                    _ => BitConverter.ToInt64(d, at),
                };
            }
            case 0x6A: case 0x6C: // decimalN, numericN: max length, precision, scale; sign, then magnitude
            {
                int scale = d[p + 2];
                p += 3;
                int n = d[p++];
                int at = p;
                p += n;
                if (n == 0) return null;
                var magnitude = new BigInteger(d.AsSpan(at + 1, n - 1), isUnsigned: true);
                return (d[at] == 1 ? 1 : -1) * (double)magnitude / Math.Pow(10, scale);
            }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD: // n/var/char, var/binary
            {
                int max = BitConverter.ToUInt16(d, p);
                p += 2;
                if (type is not (0xA5 or 0xAD)) p += 5; // collation
                byte[] raw = null;
                if (max == 0xFFFF) // PLP: total length (all ones = NULL), chunks, zero-length end
                {
                    bool isNull = BitConverter.ToUInt64(d, p) == ulong.MaxValue;
                    p += 8;
                    if (!isNull)
                    {
                        var chunks = new MemoryStream();
                        for (int n; (n = BitConverter.ToInt32(d, p)) != 0; p += 4 + n) chunks.Write(d, p + 4, n);
                        p += 4;
                        raw = chunks.ToArray();
                    }
                }
                else
                {
                    int n = BitConverter.ToUInt16(d, p);
                    p += 2;
                    if (n != 0xFFFF) { raw = d[p..(p + n)]; p += n; }
                }
                if (raw == null) return null;
                return type is 0xE7 or 0xEF ? Encoding.Unicode.GetString(raw)
                    : type is 0xA7 or 0xAF ? Encoding.Latin1.GetString(raw) : raw;
            }
        }
        throw new StandInException($"Parameter type 0x{type:X2} is not taken by this stand-in.");
    }
}
