// Stand-in for SQL Server: a TDS listener (port 1433, or the SQLSERVER_PORT setting) that hands
// each statement to SQLite. Each seed/NAME.sql is loaded fresh at start as the database NAME.
using System.Globalization;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

var port = int.Parse(Environment.GetEnvironmentVariable("SQLSERVER_PORT") ?? "1433");
var dataDir = Directory.CreateTempSubdirectory("sqlserver").FullName;
var databases = new List<string>();
foreach (var script in Directory.GetFiles(Path.Combine(AppContext.BaseDirectory, "seed"), "*.sql"))
{
    var name = Path.GetFileNameWithoutExtension(script);
    using var seed = new SqliteConnection("Data Source=" + Path.Combine(dataDir, name + ".db"));
    seed.Open();
    using var command = seed.CreateCommand();
    command.CommandText = File.ReadAllText(script);
    command.ExecuteNonQuery();
    databases.Add(name);
}
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" + port);
while (true)
{
    var client = await listener.AcceptTcpClientAsync();
    _ = Task.Run(() => new Session(client.GetStream(), dataDir, databases).Run());
}

class Session(Stream stream, string dataDir, List<string> databases)
{
    const int PacketSize = 4096;
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    SqliteConnection connection;

    public void Run()
    {
        using (stream)
        {
            try
            {
                // Only prelogin, login, SQL batch and RPC packets are acted on here; any other
                // packet type, such as an attention or a transaction manager request, gets only a
                // bare DONE token, whereas SQL Server cancels the running batch or begins, commits
                // or rolls back a transaction.
                while (Receive(out var type) is byte[] payload)
                    Send(type switch
                    {
                        0x12 => Prelogin(),
                        0x10 => Login(payload),
                        0x01 => Execute(Text(payload, Headers(payload), payload.Length - Headers(payload)), [], false),
                        0x03 => Rpc(payload),
                        _ => Tokens(w => Done(w, 0xFD, 0, 0)),
                    });
            }
            catch (IOException) { }
            finally { connection?.Dispose(); }
        }
    }

    byte[] Receive(out byte type)
    {
        var message = new MemoryStream();
        var header = new byte[8];
        type = 0;
        do
        {
            if (!Fill(header)) return null;
            type = header[0];
            var body = new byte[(header[2] << 8 | header[3]) - 8];
            if (!Fill(body)) return null;
            message.Write(body);
        } while ((header[1] & 1) == 0);
        return message.ToArray();
    }

    bool Fill(byte[] buffer)
    {
        for (int read = 0, n; read < buffer.Length; read += n)
            if ((n = stream.Read(buffer, read, buffer.Length - read)) == 0) return false;
        return true;
    }

    void Send(byte[] message)
    {
        byte id = 1;
        for (int offset = 0; ; offset += PacketSize - 8)
        {
            var size = Math.Min(PacketSize - 8, message.Length - offset);
            var last = offset + size >= message.Length;
            stream.Write([0x04, (byte)(last ? 1 : 0), (byte)((size + 8) >> 8), (byte)(size + 8), 0, 0, id++, 0]);
            stream.Write(message, offset, size);
            if (last) break;
        }
    }

    static byte[] Tokens(Action<BinaryWriter> write)
    {
        var buffer = new MemoryStream();
        write(new BinaryWriter(buffer, Encoding.Unicode));
        return buffer.ToArray();
    }

    static byte[] Prelogin() =>
        // VERSION, ENCRYPTION (not supported), INSTOPT, MARS; then their data.
        [0x00, 0, 21, 0, 6, 0x01, 0, 27, 0, 1, 0x02, 0, 28, 0, 1, 0x04, 0, 29, 0, 1, 0xFF,
         11, 0, 0x0C, 0x38, 0, 0, 0x02, 0x00, 0x00];

    byte[] Login(byte[] login)
    {
        // Only the database name is read from the login record; the user name and password are
        // ignored, so any credentials are accepted here, unlike SQL Server, which checks them and
        // refuses a failed login.
        var database = Text(login, BitConverter.ToUInt16(login, 68), BitConverter.ToUInt16(login, 70) * 2);
        connection = new SqliteConnection("Data Source=:memory:");
        connection.Open();
        // The login's database is attached first, so that unqualified names find its tables first;
        // the others are reached by their names, as in pubs.dbo.authors.
        foreach (var name in databases.OrderBy(name => !name.Equals(database, StringComparison.OrdinalIgnoreCase)))
            Run("ATTACH DATABASE '" + Path.Combine(dataDir, name + ".db") + "' AS " + name);
        Run("PRAGMA foreign_keys = ON");
        return Tokens(w =>
        {
            EnvChange(w, 1, B(database), B("master"));
            EnvChange(w, 7, [5, .. Collation], [0]);
            EnvChange(w, 4, B(PacketSize.ToString()), B(PacketSize.ToString()));
            var program = B("SQL Server stand-in");
            w.Write((byte)0xAD);
            w.Write((ushort)(1 + 4 + program.Length + 4));
            w.Write([1, 0x74, 0, 0, 4]);
            w.Write(program);
            w.Write(new byte[] { 11, 0, 0x0C, 0x38 });
            Done(w, 0xFD, 0, 0);
        });
    }

    void Run(string sql)
    {
        using var command = connection.CreateCommand();
        command.CommandText = sql;
        command.ExecuteNonQuery();
    }

    static void EnvChange(BinaryWriter w, byte type, byte[] newValue, byte[] oldValue)
    {
        w.Write((byte)0xE3);
        w.Write((ushort)(1 + newValue.Length + oldValue.Length));
        w.Write(type);
        w.Write(newValue);
        w.Write(oldValue);
    }

    static byte[] B(string s) => [(byte)s.Length, .. Encoding.Unicode.GetBytes(s)];

    static string Text(byte[] data, int offset, int length) => Encoding.Unicode.GetString(data, offset, length);

    static int Headers(byte[] payload) => BitConverter.ToInt32(payload, 0);

    // sp_executesql: the statement, the parameter declarations, then the parameters.
    byte[] Rpc(byte[] payload)
    {
        var reader = new BinaryReader(new MemoryStream(payload, Headers(payload), payload.Length - Headers(payload)));
        // Any procedure given by id is run as sp_executesql whatever the id is, and one given by
        // name throws NotSupportedException, while SQL Server runs whichever procedure the id or
        // name denotes.
        if (reader.ReadUInt16() == 0xFFFF) reader.ReadUInt16(); else throw new NotSupportedException("named procedures");
        reader.ReadUInt16();
        var values = new List<(string Name, object Value)>();
        while (reader.BaseStream.Position < reader.BaseStream.Length)
        {
            var name = Encoding.Unicode.GetString(reader.ReadBytes(reader.ReadByte() * 2));
            reader.ReadByte();
            values.Add((name, Value(reader)));
        }
        return Execute((string)values[0].Value, values.Skip(2).ToList(), true);
    }

    static object Value(BinaryReader r)
    {
        var type = r.ReadByte();
        if (type is 0xE7 or 0xEF or 0xA7 or 0xAF)
        {
            var max = r.ReadUInt16();
            r.ReadBytes(5);
            var encoding = type is 0xE7 or 0xEF ? Encoding.Unicode : Encoding.Latin1;
            if (max != 0xFFFF)
            {
                var length = r.ReadUInt16();
                return length == 0xFFFF ? DBNull.Value : encoding.GetString(r.ReadBytes(length));
            }
            if (r.ReadUInt64() == ulong.MaxValue) return DBNull.Value;
            var text = new MemoryStream();
            for (int chunk; (chunk = r.ReadInt32()) != 0;) text.Write(r.ReadBytes(chunk));
            return encoding.GetString(text.ToArray());
        }
        r.ReadByte();
        var size = r.ReadByte();
        if (size == 0) return DBNull.Value;
        return type switch
        {
            0x26 => size switch { 1 => r.ReadByte(), 2 => r.ReadInt16(), 4 => r.ReadInt32(), _ => r.ReadInt64() },
            0x68 => r.ReadByte(),
            0x6D => size == 4 ? r.ReadSingle() : r.ReadDouble(),
            0x6F => Date(r.ReadInt32(), r.ReadUInt32()).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture),
            _ => throw new NotSupportedException("parameter type 0x" + type.ToString("X2")),
        };
    }

    static readonly DateTime Epoch = new(1900, 1, 1);

    static DateTime Date(int days, uint ticks) => Epoch.AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3));

    byte[] Execute(string sql, List<(string Name, object Value)> parameters, bool procedure)
    {
        byte done = procedure ? (byte)0xFF : (byte)0xFD;
        return Tokens(w =>
        {
            try
            {
                using var command = connection.CreateCommand();
                // Statements go to SQLite unchanged apart from dropping dbo. prefixes, so T-SQL
                // syntax or functions that SQLite lacks fail here where SQL Server would run them.
                command.CommandText = Regex.Replace(sql, @"\bdbo\.", "", RegexOptions.IgnoreCase);
                foreach (var (name, value) in parameters) command.Parameters.AddWithValue(name, value);
                using var reader = command.ExecuteReader();
                var results = 0;
                do
                {
                    if (reader.FieldCount > 0) { Rows(w, reader, done); results++; }
                } while (reader.NextResult());
                if (results == 0) Done(w, done, 0x11, reader.RecordsAffected);
            }
            catch (SqliteException e)
            {
                var message = Encoding.Unicode.GetBytes(e.Message);
                w.Write((byte)0xAA);
                w.Write((ushort)(4 + 1 + 1 + 2 + message.Length + 1 + 1 + 4));
                // Every SQLite failure is reported as error 50000, state 1, severity 16 with
                // SQLite's message text, whereas SQL Server reports each error under its own
                // number and state.
                w.Write(50000);
                w.Write((byte)1);
                w.Write((byte)16);
                w.Write((ushort)(message.Length / 2));
                w.Write(message);
                w.Write((ushort)0);
                w.Write(1);
                Done(w, done, 0x03, 0);
            }
            if (procedure)
            {
                w.Write((byte)0x79);
                w.Write(0);
                Done(w, 0xFE, 0, 0);
            }
            else Done(w, 0xFD, 0, 0);
        });
    }

    // Each column's SQL Server type follows from its declared type, else from the first row's value.
    static void Rows(BinaryWriter w, SqliteDataReader reader, byte done)
    {
        var hasRow = reader.Read();
        var kinds = new char[reader.FieldCount];
        w.Write((byte)0x81);
        w.Write((ushort)kinds.Length);
        for (var i = 0; i < kinds.Length; i++)
        {
            var declared = reader.GetDataTypeName(i).ToUpperInvariant();
            kinds[i] = declared.Contains("INT") ? 'i' : declared.Contains("BIT") ? 'b'
                : declared.Contains("DATE") ? 'd' : declared.Contains("REAL") || declared.Contains("FLOA") ? 'f' : 's';
            w.Write(0);
            w.Write((ushort)1);
            switch (kinds[i])
            {
                case 'i': w.Write([0x26, 4]); break;
                case 'b': w.Write([0x68, 1]); break;
                case 'f': w.Write([0x6D, 8]); break;
                case 'd': w.Write([0x6F, 8]); break;
                default: w.Write((byte)0xE7); w.Write((ushort)8000); w.Write(Collation); break;
            }
            w.Write(B(reader.GetName(i)));
        }
        long count = 0;
        for (; hasRow; hasRow = reader.Read(), count++)
        {
            w.Write((byte)0xD1);
            for (var i = 0; i < kinds.Length; i++)
            {
                var value = reader.GetValue(i);
                if (value is DBNull)
                {
                    if (kinds[i] == 's') w.Write((ushort)0xFFFF); else w.Write((byte)0);
                    continue;
                }
                switch (kinds[i])
                {
                    case 'i': w.Write((byte)4); w.Write(Convert.ToInt32(value)); break;
                    case 'b': w.Write((byte)1); w.Write(Convert.ToBoolean(value)); break;
                    case 'f': w.Write((byte)8); w.Write(Convert.ToDouble(value)); break;
                    case 'd':
                        var date = Convert.ToDateTime(value, CultureInfo.InvariantCulture);
                        w.Write((byte)8);
                        w.Write((date.Date - Epoch).Days);
                        w.Write((uint)Math.Round(date.TimeOfDay.TotalMilliseconds * 0.3));
                        break;
                    default:
                        var bytes = Encoding.Unicode.GetBytes(Convert.ToString(value, CultureInfo.InvariantCulture));
                        w.Write((ushort)Math.Min(bytes.Length, 8000));
                        w.Write(bytes, 0, Math.Min(bytes.Length, 8000));
                        break;
                }
            }
        }
        Done(w, done, 0x11, count);
    }

    static void Done(BinaryWriter w, byte token, ushort status, long rows)
    {
        w.Write(token);
        w.Write(status);
        w.Write((ushort)0);
        w.Write(rows);
    }
}
