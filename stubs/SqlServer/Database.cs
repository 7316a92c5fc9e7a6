// Stand-in for SQL Server in this project's tests: the one in-memory SQLite database
// (Microsoft.Data.Sqlite) that does the real work, and the little T-SQL -> SQLite
// translation that the library's statements need; the TDS side is in Program.cs/Tds.cs.
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

sealed class Database
{
    readonly SqliteConnection conn;
    readonly string name;
    long? scopeIdentity; // row id of the running batch's last INSERT

    public Database(string name, string schema)
    {
        this.name = name;
        conn = new SqliteConnection("Data Source=:memory:");
        conn.Open();
        // SCOPE_IDENTITY() here gives the SQLite row id of the last INSERT in the running batch
        // that affected a row, and null before one; SQL Server gives the last identity value
        // inserted in the current scope.
        conn.CreateFunction("SCOPE_IDENTITY", () => scopeIdentity, isDeterministic: false);
        using var cmd = conn.CreateCommand();
        cmd.CommandText = schema;
        cmd.ExecuteNonQuery();
    }

    // Runs one batch (rpc: the statement of an sp_executesql RPC) and writes its tokens to w.
    public void Run(TdsWriter w, string tsql, List<KeyValuePair<string, object>> ps, bool rpc)
    {
        lock (conn)
        {
            scopeIdentity = null;
            try
            {
                Batch(w, tsql, ps, rpc ? 0xFF : 0xFD);
                if (rpc)
                {
                    w.U8(0x79); w.I32(0); // RETURNSTATUS
                    w.Done(0xFE, 0, 0, 0);
                }
                else w.EndBatch();
            }
            catch (Exception e)
            {
                // Only three SQLite messages map to SQL Server numbers (208 object, 207 column,
                // 102 syntax); any other failure is reported as 50000, always at severity 16 and
                // with SQLite's own message text, where SQL Server sends its own number, severity
                // and wording.
                int number = e is StandInException s ? s.Number
                    : e.Message.Contains("no such table") ? 208
                    : e.Message.Contains("no such column") ? 207
                    : e.Message.Contains("syntax error") ? 102 : 50000;
                w.Error(number, 16, e.Message);
                w.Done(rpc ? 0xFE : 0xFD, 0x02, 0, 0);
            }
        }
    }

    void Batch(TdsWriter w, string tsql, List<KeyValuePair<string, object>> ps, int doneToken)
    {
        foreach (var raw in Split(tsql, ';'))
        {
            if (string.IsNullOrWhiteSpace(raw)) continue;
            var words = Regex.Match(raw, @"^\s*(\w+)(?:\s+\[?(?:sys\]?\.\[?)?(\w+)\]?)?");
            string first = words.Groups[1].Value.ToUpperInvariant();
            if (first == "SET") { w.Done(doneToken, 0x01, 0, 0); continue; } // session options: taken, no effect
            if (first is "EXEC" or "EXECUTE" && words.Groups[2].Value.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                ExecuteSql(w, raw[words.Length..], doneToken);
                continue;
            }
            Statement(w, Translate(raw), ps, first, doneToken);
        }
    }

    // exec sp_executesql N'statement', N'@P1 int, ...', value, @P2 = value ...
    // Each value is an expression that SQLite evaluates (so an unknown word fails as it would there).
    void ExecuteSql(TdsWriter w, string rest, int doneToken)
    {
        var args = Split(rest, ',').Select(a => a.Trim()).ToList();
        var values = new List<KeyValuePair<string, object>>();
        foreach (var a in args.Skip(2))
        {
            var named = Regex.Match(a, @"^(@\w+)\s*=\s*(.*)$", RegexOptions.Singleline);
            using var cmd = conn.CreateCommand();
            // Values are evaluated as SQLite expressions, so an argument such as 1+1 is accepted
            // here, whereas SQL Server takes only constants or variables as procedure arguments.
            cmd.CommandText = "SELECT " + Translate(named.Success ? named.Groups[2].Value : a);
            var v = cmd.ExecuteScalar();
            values.Add(new(named.Success ? named.Groups[1].Value : "", v is DBNull ? null : v));
        }
        Batch(w, Literal(args[0]), NameParams(args.Count > 1 ? Literal(args[1]) : "", values), doneToken);
    }

    // Gives positional parameter values the names declared for them ("@P1 int, @P2 nvarchar(10)").
    public static List<KeyValuePair<string, object>> NameParams(string declared, List<KeyValuePair<string, object>> values)
    {
        var names = Split(declared ?? "", ',').Select(d => d.Trim().Split(' ', '\t', '\r', '\n')[0]).ToList();
        return values.Select((v, i) => v.Key != "" || i >= names.Count ? v : new(names[i], v.Value)).ToList();
    }

    static string Literal(string arg)
    {
        var m = Regex.Match(arg, @"^[Nn]?'(.*)'$", RegexOptions.Singleline);
        if (!m.Success) throw new StandInException("sp_executesql takes only string literals for its statement and parameter list here.");
        return m.Groups[1].Value.Replace("''", "'");
    }

    void Statement(TdsWriter w, string sql, List<KeyValuePair<string, object>> ps, string first, int doneToken)
    {
        int curCmd = first switch { "SELECT" => 0xC1, "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, _ => 0 };
        using var cmd = conn.CreateCommand();
        cmd.CommandText = sql;
        foreach (var p in ps.Where(p => p.Key != "")) cmd.Parameters.AddWithValue(p.Key, p.Value ?? DBNull.Value);
        using var r = cmd.ExecuteReader();
        bool results = false;
        do
        {
            if (r.FieldCount == 0) continue;
            results = true;
            var names = new string[r.FieldCount];
            var declared = new string[r.FieldCount];
            for (int i = 0; i < names.Length; i++)
            {
                names[i] = r.GetName(i);
                try { declared[i] = r.GetDataTypeName(i); } catch (InvalidOperationException) { declared[i] = ""; }
            }
            var rows = new List<object[]>();
            while (r.Read())
            {
                var row = new object[names.Length];
                r.GetValues(row);
                for (int i = 0; i < row.Length; i++) if (row[i] is DBNull) row[i] = null;
                rows.Add(row);
            }
            w.Result(names, declared, rows);
            w.Done(doneToken, 0x11, 0xC1, rows.Count);
        } while (r.NextResult());
        if (curCmd is 0xC3 or 0xC4 or 0xC5)
        {
            w.Done(doneToken, 0x11, curCmd, Math.Max(r.RecordsAffected, 0));
            if (curCmd == 0xC3 && r.RecordsAffected > 0) scopeIdentity = SQLitePCL.raw.sqlite3_last_insert_rowid(conn.Handle);
        }
        else if (!results) w.Done(doneToken, 0x01, 0, 0);
    }

    // T-SQL -> SQLite, only what the callers need: N'...' is plain '...', and
    // [db].[dbo].[t], db.dbo.t, db..t and dbo.t name the served database's table t.
    string Translate(string s)
    {
        var o = new StringBuilder();
        for (int i = 0; i < s.Length;)
        {
            char c = s[i];
            bool afterWord = i > 0 && IsWord(s[i - 1]);
            if (c is 'N' or 'n' && i + 1 < s.Length && s[i + 1] == '\'' && !afterWord) { i++; continue; }
            if ((char.IsLetter(c) || c == '_' || c == '[') && !afterWord)
            {
                var parts = new List<string>();
                int j = i, last;
                while (true)
                {
                    last = j;
                    int k = j;
                    if (k < s.Length && s[k] == '[') k = End(s, k);
                    else while (k < s.Length && IsWord(s[k])) k++;
                    parts.Add(s[j..k].Trim('[', ']'));
                    if (k < s.Length && s[k] == '.') j = k + 1;
                    else { j = k; break; }
                }
                // A three-part name is cut to its table whatever its middle part, so db.other.t
                // reads table t here, where SQL Server would look in schema other.
                bool ours = parts.Count == 3 && parts[0].Equals(name, StringComparison.OrdinalIgnoreCase)
                    || parts.Count == 2 && parts[0].Equals("dbo", StringComparison.OrdinalIgnoreCase);
                o.Append(s, ours ? last : i, j - (ours ? last : i));
                i = j;
                continue;
            }
            int e = End(s, i);
            o.Append(s, i, e - i);
            i = e;
        }
        return o.ToString();
    }

    static bool IsWord(char c) => char.IsLetterOrDigit(c) || c is '_' or '@' or '#' or '$';

    // Splits on sep outside quotes, brackets, comments and parentheses.
    static List<string> Split(string s, char sep)
    {
        var parts = new List<string>();
        int depth = 0, start = 0;
        for (int i = 0; i < s.Length; i = End(s, i))
        {
            if (s[i] == '(') depth++;
            else if (s[i] == ')') depth--;
            else if (s[i] == sep && depth == 0) { parts.Add(s[start..i]); start = i + 1; }
        }
        parts.Add(s[start..]);
        return parts;
    }

    // End of the lexical unit at i: a quoted string or name, a comment, or else one character.
    static int End(string s, int i)
    {
        char c = s[i];
        if (c is '\'' or '"' or '[')
        {
            char close = c == '[' ? ']' : c;
            for (int j = i + 1; j < s.Length; j++)
                if (s[j] == close)
                {
                    if (j + 1 < s.Length && s[j + 1] == close) j++;
                    else return j + 1;
                }
            return s.Length;
        }
        if (c == '-' && i + 1 < s.Length && s[i + 1] == '-')
        {
            int j = s.IndexOf('\n', i);
            return j < 0 ? s.Length : j;
        }
        if (c == '/' && i + 1 < s.Length && s[i + 1] == '*')
        {
            int j = s.IndexOf("*/", i + 2, StringComparison.Ordinal);
            return j < 0 ? s.Length : j + 2;
        }
        return i + 1;
    }
}
