// Stand-in for SQL Server in this project's tests: the TDS tokens it writes (results,
// DONE, ERROR, ENVCHANGE, LOGINACK) and the RPC request it reads (sp_executesql with
// typed parameters). SQLite, behind Database.cs, does the real work.
using System.Globalization;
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
        var kind = new char[n]; // 'i' bigint, 'f' float, 's' nvarchar(4000)
        for (int c = 0; c < n; c++)
        {
            bool text = rows.Any(r => r[c] is string), real = rows.Any(r => r[c] is double), integer = rows.Any(r => r[c] is long);
            string d = declared[c].ToUpperInvariant();
            kind[c] = text ? 's' : real ? 'f' : integer ? 'i'
                : d.Contains("INT") ? 'i' : d.Contains("REAL") || d.Contains("FLOA") || d.Contains("DOUB") ? 'f' : 's';
            foreach (var row in rows)
                if (kind[c] == 's' && row[c] is long or double) row[c] = Convert.ToString(row[c], CultureInfo.InvariantCulture);
                else if (kind[c] == 'f' && row[c] is long l) row[c] = (double)l;
        }

        U8(0x81); U16(n);
        for (int c = 0; c < n; c++)
        {
            I32(0); U16(0x0001); // user type, flags: nullable
            switch (kind[c])
            {
                case 'i': U8(0x26); U8(8); break;
                case 'f': U8(0x6D); U8(8); break;
                default: U8(0xE7); U16(8000); Bytes(Collation); break;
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
                    default: if (v is string s) { U16(s.Length * 2); Bytes(Encoding.Unicode.GetBytes(s)); } else U16(0xFFFF); break;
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
        if (type is 0x26 or 0x68 or 0x6D) // intN, bitN, floatN: max length, length, value
        {
            p++;
            int n = d[p++], at = p;
            p += n;
            if (n == 0) return null;
            if (type == 0x6D) return n == 4 ? BitConverter.ToSingle(d, at) : BitConverter.ToDouble(d, at);
            return n switch
            {
                1 => (long)d[at],
                2 => (long)BitConverter.ToInt16(d, at),
                4 => (long)BitConverter.ToInt32(d, at),
                _ => BitConverter.ToInt64(d, at),
            };
        }
        if (type == 0xE7) // nvarchar: max length, collation, length (0xFFFF = NULL), UTF-16 text
        {
            p += 7;
            int n = BitConverter.ToUInt16(d, p);
            p += 2;
            if (n == 0xFFFF) return null;
            p += n;
            return Encoding.Unicode.GetString(d, p - n, n);
        }
        throw new StandInException($"Parameter type 0x{type:X2} is not taken by this stand-in.");
    }
}
