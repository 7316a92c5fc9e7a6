// Stand-in for SQL Server in this project's tests: a TDS 7.4 front end on 127.0.0.1
// (PRELOGIN without encryption, LOGIN7, SQL batches, RPC sp_executesql) that hands
// the SQL it receives to SQLite (Microsoft.Data.Sqlite), which does the real work.
// Usage: SqlServer <port> <database> <user> <password>
using System.Net;
using System.Net.Sockets;
using System.Text;

static class Program
{
    static int Main(string[] args)
    {
        if (args.Length != 4 || !int.TryParse(args[0], out int port))
        {
            Console.Error.WriteLine("usage: SqlServer <port> <database> <user> <password>");
            return 2;
        }
        var schema = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "schema.sql"));
        var db = new Database(args[1], schema);
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"listening on 127.0.0.1:{port}");
        int spid = 50;
        while (true)
        {
            var client = listener.AcceptTcpClient();
            var session = new Session(client, db, args[1], args[2], args[3], ++spid);
            new Thread(session.Run) { IsBackground = true }.Start();
        }
    }
}

// One client connection: reads TDS messages, answers each with one tabular-result message.
sealed class Session(TcpClient client, Database db, string database, string user, string password, int spid)
{
    NetworkStream stream;
    int packetSize = 4096;
    byte packetId = 1;

    public void Run()
    {
        try
        {
            using (client)
            {
                stream = client.GetStream();
                while (ReadMessage(out int type, out int status, out byte[] data) && Handle(type, status, data)) { }
            }
        }
        catch (Exception e) when (e is IOException or SocketException or ObjectDisposedException) { }
        catch (Exception e) { Console.Error.WriteLine($"connection {spid} dropped: {e}"); }
    }

    // A message may span several packets; the last has the end-of-message bit (0x01) set.
    bool ReadMessage(out int type, out int status, out byte[] data)
    {
        var body = new MemoryStream();
        var header = new byte[8];
        type = status = -1;
        while (true)
        {
            if (!ReadExact(header)) { data = null; return false; }
            if (type < 0) { type = header[0]; status = header[1]; }
            var part = new byte[(header[2] << 8 | header[3]) - 8];
            if (!ReadExact(part)) { data = null; return false; }
            body.Write(part);
            if ((header[1] & 0x01) != 0) { data = body.ToArray(); return true; }
        }
    }

    bool ReadExact(byte[] buffer)
    {
        for (int n = 0, r; n < buffer.Length; n += r)
            if ((r = stream.Read(buffer, n, buffer.Length - n)) == 0) return false;
        return true;
    }

    bool Handle(int type, int status, byte[] data)
    {
        var w = new TdsWriter();
        if ((status & 0x18) != 0) w.EnvChange(18, []); // reset-connection request (pooling): acknowledge
        switch (type)
        {
            case 0x12: // PRELOGIN
                Send(Prelogin());
                return true;
            case 0x10: // LOGIN7
                bool ok = Login(data, w);
                Send(w.ToArray());
                return ok;
            case 0x01: // SQL batch: ALL_HEADERS, then the text in UTF-16
                int h = BitConverter.ToInt32(data, 0);
                db.Run(w, Encoding.Unicode.GetString(data, h, data.Length - h), [], rpc: false);
                break;
            case 0x03: // RPC
                try
                {
                    var (proc, ps) = Rpc.Read(data);
                    if (proc != "sp_executesql" || ps.Count == 0 || ps[0].Value is not string stmt)
                        throw new StandInException($"Could not find stored procedure '{proc}'.", 2812);
                    db.Run(w, stmt, Database.NameParams(ps.Count > 1 ? ps[1].Value as string : "", ps.Skip(2).ToList()), rpc: true);
                }
                catch (StandInException e) { w.Error(e.Number, 16, e.Message); w.Done(0xFE, 0x02, 0, 0); }
                break;
            case 0x06: // attention: the request has already been answered in full
                w.Done(0xFD, 0x20, 0, 0);
                break;
            default:
                w.Error(50000, 16, $"TDS message type {type} is not taken by this stand-in.");
                w.Done(0xFD, 0x02, 0, 0);
                break;
        }
        Send(w.ToArray());
        return true;
    }

    // Options: VERSION, ENCRYPTION = 2 (not supported, so no TLS at all), INSTOPT, THREADID, MARS = off.
    static byte[] Prelogin()
    {
        byte[][] values = [[16, 0, 0x03, 0xE8, 0, 0], [2], [0], [0, 0, 0, 0], [0]];
        var w = new TdsWriter();
        int offset = values.Length * 5 + 1;
        for (int i = 0; i < values.Length; i++)
        {
            w.U8(i); w.U16BE(offset); w.U16BE(values[i].Length);
            offset += values[i].Length;
        }
        w.U8(0xFF);
        foreach (var v in values) w.Bytes(v);
        return w.ToArray();
    }

    bool Login(byte[] d, TdsWriter w)
    {
        string Field(int at) => Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, at), BitConverter.ToUInt16(d, at + 2) * 2);
        int requested = BitConverter.ToInt32(d, 8);
        // The password is scrambled: each byte had its nibbles swapped and was XORed with 0xA5.
        var pw = new byte[BitConverter.ToUInt16(d, 46) * 2];
        for (int i = 0, o = BitConverter.ToUInt16(d, 44); i < pw.Length; i++)
        {
            int b = d[o + i] ^ 0xA5;
            pw[i] = (byte)((b << 4 | b >> 4) & 0xFF);
        }
        string login = Field(40), dbName = Field(68);
        if (!login.Equals(user, StringComparison.OrdinalIgnoreCase) || Encoding.Unicode.GetString(pw) != password)
        {
            w.Error(18456, 14, $"Login failed for user '{login}'.");
            w.Done(0xFD, 0x02, 0, 0);
            return false;
        }
        if (dbName.Length > 0 && !dbName.Equals(database, StringComparison.OrdinalIgnoreCase))
        {
            w.Error(4060, 11, $"Cannot open database \"{dbName}\" requested by the login. The login failed.");
            w.Done(0xFD, 0x02, 0, 0);
            return false;
        }
        packetSize = requested is >= 512 and <= 32767 ? requested : 4096;
        w.EnvChange(1, database, "master");
        w.EnvChange(7, TdsWriter.Collation);
        w.EnvChange(4, packetSize.ToString(), "4096");
        w.Token(0xAD, () => // LOGINACK: SQL interface, TDS 7.4, program name and version
        {
            w.U8(1); w.Bytes([0x74, 0, 0, 4]); w.BVarchar("SQLite stand-in"); w.Bytes([16, 0, 0x03, 0xE8]);
        });
        w.Done(0xFD, 0, 0, 0);
        return true;
    }

    void Send(byte[] payload)
    {
        int max = packetSize - 8, off = 0;
        do
        {
            int n = Math.Min(max, payload.Length - off);
            bool last = off + n == payload.Length;
            stream.Write([4, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), (byte)(spid >> 8), (byte)spid, packetId++, 0]);
            stream.Write(payload, off, n);
            off += n;
        } while (off < payload.Length);
    }
}

// A failure that the stand-in itself reports, with the number SQL Server would give it.
sealed class StandInException(string message, int number = 50000) : Exception(message)
{
    public int Number { get; } = number;
}
