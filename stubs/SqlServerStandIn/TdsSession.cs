// Stand-in for SQL Server (see Program.cs): one client connection in TDS 7.4, without encryption;
// any login is accepted. Requests: SQL batch, RPC (sp_executesql), transaction manager, attention.
using System.Data.SqlTypes;
using System.Globalization;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

sealed class TdsSession(TcpClient client, Database db, bool log)
{
    // Default collation SQL_Latin1_General_CP1_CI_AS: varchar values travel in code page 1252.
    static readonly byte[] Collation = [0x09, 0x04, 0xD0, 0x00, 0x34];
    static readonly Encoding Ansi = Encoding.GetEncoding(1252);
    const byte Done = 0xFD, DoneProc = 0xFE, DoneInProc = 0xFF;
    readonly NetworkStream net = client.GetStream();
    SqliteConnection? conn;
    int packetSize = 4096;
    long transaction;

    public void Run()
    {
        try
        {
            while (true)
            {
                var (type, reset, msg) = Read();
                // A reset only rolls back an open transaction here; SQL Server also restores
                // session options and drops the previous user's temporary tables.
                if (reset)
                    Rollback();
                var w = new Writer();
                try
                {
                    Handle(type, msg, w);
                }
                catch (Exception e) when (e is not IOException)
                {
                    w.Error(e.Message);
                    w.Done(Done, 2, 0, 0);
                }
                Send(w.ToArray());
            }
        }
        catch (IOException) { } // the client went away
        finally
        {
            conn?.Dispose();
            client.Dispose();
        }
    }

    void Handle(byte type, byte[] msg, Writer w)
    {
        var r = new BinaryReader(new MemoryStream(msg));
        if (type is 0x01 or 0x03 or 0x0E)
            r.ReadBytes(r.ReadInt32() - 4); // ALL_HEADERS
        switch (type)
        {
            case 0x12: // prelogin: VERSION 11.0.2100, ENCRYPTION not supported, INSTOPT, THREADID, MARS off
                w.Write(new byte[] { 0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, 0xFF });
                w.Write(new byte[] { 11, 0, 0x08, 0x34, 0, 0, 2, 0, 0 });
                break;
            case 0x10: // login
                packetSize = BitConverter.ToInt32(msg, 8) is var size and >= 512 and <= 32767 ? size : 4096;
                conn = db.Open();
                // The database requested in the login is not used: the reply always reports a
                // switch from master to AlroRio, and every request of the session runs on this one
                // SQLite connection.
                w.Token(0xE3, t => { t.Write((byte)1); t.BVarChar("AlroRio"); t.BVarChar("master"); });
                w.Token(0xE3, t => { t.Write((byte)7); t.Write((byte)5); t.Write(Collation); t.Write((byte)0); });
                w.Token(0xAD, t =>
                {
                    t.Write((byte)1);
                    t.Write(new byte[] { 0x74, 0, 0, 4 });
                    t.BVarChar("Microsoft SQL Server");
                    t.Write(new byte[] { 11, 0, 0x08, 0x34 });
                });
                w.Token(0xE3, t => { t.Write((byte)4); t.BVarChar(packetSize.ToString()); t.BVarChar("4096"); });
                w.Done(Done, 0, 0, 0);
                break;
            case 0x01: // SQL batch
                Run(Encoding.Unicode.GetString(r.ReadBytes(msg.Length)), [], w, Done);
                w.Done(Done, 0, 0, 0);
                break;
            case 0x03: // RPC
                Rpc(r, w);
                break;
            case 0x0E: // transaction manager: begin, commit, rollback
                var request = r.ReadUInt16();
                // Begin ignores the isolation level and transaction name that follow the request
                // type. Other requests, such as saving a savepoint, throw here instead of being
                // handled as SQL Server does.
                var sql = request switch { 5 => "BEGIN IMMEDIATE", 7 => "COMMIT", 8 => "ROLLBACK", _ => throw new NotSupportedException($"transaction request {request}") };
                if (log)
                    Console.Error.WriteLine(sql);
                Sql(sql);
                if (request == 5)
                    transaction++;
                w.Token(0xE3, t =>
                {
                    // begin: the new descriptor and no old one; commit or rollback: no new one and the old one
                    t.Write((byte)(request == 5 ? 8 : request == 7 ? 9 : 10));
                    if (request != 5)
                        t.Write((byte)0);
                    t.Write((byte)8);
                    t.Write(transaction);
                    if (request == 5)
                        t.Write((byte)0);
                });
                w.Done(Done, 0, 0, 0);
                break;
            case 0x06: // attention
                // Only acknowledges the attention: each request has already run to completion
                // before the next message is read, so unlike SQL Server nothing is cancelled.
                w.Done(Done, 0x20, 0, 0);
                break;
            default:
                throw new NotSupportedException($"TDS message type 0x{type:X2}");
        }
    }

    void Rpc(BinaryReader r, Writer w)
    {
        int nameLength = r.ReadUInt16();
        var proc = nameLength == 0xFFFF ? (r.ReadUInt16() == 10 ? "sp_executesql" : "?") : Encoding.Unicode.GetString(r.ReadBytes(nameLength * 2));
        r.ReadUInt16(); // option flags
        var ps = new List<Param>();
        while (r.BaseStream.Position < r.BaseStream.Length)
        {
            var name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2));
            var output = (r.ReadByte() & 1) != 0;
            var (type, value) = ReadValue(r);
            ps.Add(new Param(name, type, value, output));
        }
        // Only sp_executesql is accepted, by name or by its numeric id, whereas SQL Server runs
        // any stored procedure sent by RPC.
        if (!proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || ps.Count < 1)
            throw new NotSupportedException($"Could not find stored procedure '{proc}'.");
        // The declaration string in the second argument is skipped, so each parameter keeps the
        // type of its TDS value rather than the type declared for it, as SQL Server would use.
        var parameters = ps.Skip(2).ToList();
        bool ok = Run((string)ps[0].Value!, parameters, w, DoneInProc);
        w.Write((byte)0x79); // RETURNSTATUS
        w.Write(ok ? 0 : 1);
        for (int i = 0; i < parameters.Count; i++)
            if (parameters[i].Output)
            {
                w.Write((byte)0xAC); // RETURNVALUE
                w.Write((ushort)(i + 2));
                w.BVarChar(parameters[i].Name);
                w.Write((byte)1);
                w.Write(0);
                w.Write((ushort)1);
                w.TypeInfo(parameters[i].Type);
                w.Value(parameters[i].Type, parameters[i].Value);
            }
        w.Done(DoneProc, ok ? 0 : 2, 0, 0);
    }

    // Runs the statements, writing each one's results and done token; an error ends the batch.
    bool Run(string sql, List<Param> ps, Writer w, byte done)
    {
        if (log)
            Console.Error.WriteLine(string.Join("\n  ", ps.Select(p => $"{p.Name} {p.Type} = {p.Value}".PadRight(80)[..80].TrimEnd()).Prepend(sql)));
        try
        {
            db.Execute(conn!, sql, ps, res =>
            {
                if (res.Names != null)
                {
                    w.Write((byte)0x81); // COLMETADATA
                    w.Write((ushort)res.Names.Length);
                    for (int i = 0; i < res.Names.Length; i++)
                    {
                        w.Write(0);
                        w.Write((ushort)1); // nullable
                        w.TypeInfo(res.Types![i]);
                        w.BVarChar(res.Names[i]);
                    }
                    foreach (var row in res.Rows!)
                    {
                        w.Write((byte)0xD1);
                        for (int i = 0; i < row.Length; i++)
                            w.Value(res.Types![i], row[i]);
                    }
                }
                var command = res.Verb switch { "SELECT" => 0xC1, "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, _ => 0 };
                w.Done(done, 0x11, command, res.Count);
            });
            return true;
        }
        catch (Exception e) when (e is not IOException)
        {
            if (log)
                Console.Error.WriteLine($"  error: {e.Message}");
            w.Error(e.Message);
            w.Done(done, 0x03, 0, 0);
            return false;
        }
    }

    void Sql(string sql)
    {
        using var cmd = conn!.CreateCommand();
        cmd.CommandText = sql;
        cmd.ExecuteNonQuery();
    }

    // After a reset (pooled connection reused), nothing of the previous user's transaction stays.
    void Rollback()
    {
        if (conn != null && SQLitePCL.raw.sqlite3_get_autocommit(conn.Handle) == 0)
            Sql("ROLLBACK");
    }

    static (string Type, object? Value) ReadValue(BinaryReader r)
    {
        byte t = r.ReadByte();
        switch (t)
        {
            case 0x26 or 0x68 or 0x6D or 0x6E: // INTN, BITN, FLTN, MONEYN
                {
                    int max = r.ReadByte(), length = r.ReadByte();
                    var type = t switch { 0x26 => max == 8 ? "bigint" : "int", 0x68 => "bit", 0x6D => "float", _ => "money" };
                    if (length == 0)
                        return (type, null);
                    var b = r.ReadBytes(length);
                    return (type, t switch
                    {
                        0x26 => length switch { 1 => b[0], 2 => BitConverter.ToInt16(b), 4 => BitConverter.ToInt32(b), _ => BitConverter.ToInt64(b) },
                        0x68 => b[0] != 0,
                        0x6D => length == 4 ? BitConverter.ToSingle(b) : BitConverter.ToDouble(b),
                        _ => (length == 4 ? BitConverter.ToInt32(b) : (long)BitConverter.ToInt32(b) << 32 | BitConverter.ToUInt32(b, 4)) / 10000m,
                    });
                }
            case 0x6A or 0x6C: // DECIMALN, NUMERICN
                {
                    r.ReadByte();
                    byte precision = r.ReadByte(), scale = r.ReadByte(), length = r.ReadByte();
                    var type = $"decimal({precision},{scale})";
                    if (length == 0)
                        return (type, null);
                    bool positive = r.ReadByte() == 1;
                    var b = new byte[16];
                    r.ReadBytes(length - 1).CopyTo(b, 0);
                    var bits = Enumerable.Range(0, 4).Select(i => BitConverter.ToInt32(b, i * 4)).ToArray();
                    return (type, new SqlDecimal(precision, scale, positive, bits).Value);
                }
            case 0xA7 or 0xAF or 0xE7 or 0xEF: // varchar, char, nvarchar, nchar
                {
                    int max = r.ReadUInt16();
                    r.ReadBytes(5); // collation
                    bool unicode = t >= 0xE7;
                    var type = (unicode ? "nvarchar" : "varchar") + (max == 0xFFFF ? "(max)" : $"({(unicode ? max / 2 : max)})");
                    byte[]? data;
                    if (max == 0xFFFF)
                    {
                        if (r.ReadUInt64() == ulong.MaxValue)
                            return (type, null);
                        var chunks = new MemoryStream();
                        for (uint n; (n = r.ReadUInt32()) != 0;)
                            chunks.Write(r.ReadBytes((int)n));
                        data = chunks.ToArray();
                    }
                    else
                        data = r.ReadUInt16() is var n and not 0xFFFF ? r.ReadBytes(n) : null;
                    return (type, data == null ? null : (unicode ? Encoding.Unicode : Ansi).GetString(data));
                }
            // Other parameter types, such as date, time, binary and uniqueidentifier values, throw
            // here, though SQL Server accepts them.
            default:
                throw new NotSupportedException($"parameter type 0x{t:X2}");
        }
    }

    (byte Type, bool Reset, byte[] Message) Read()
    {
        var message = new MemoryStream();
        var header = new byte[8];
        byte type = 0;
        bool reset = false;
        for (bool first = true; ; first = false)
        {
            net.ReadExactly(header);
            if (first)
                (type, reset) = (header[0], (header[1] & 0x18) != 0);
            var body = new byte[(header[2] << 8 | header[3]) - 8];
            net.ReadExactly(body);
            message.Write(body);
            if ((header[1] & 1) != 0)
                return (type, reset, message.ToArray());
        }
    }

    void Send(byte[] data)
    {
        var output = new MemoryStream();
        byte id = 1;
        for (int offset = 0; ; offset += packetSize - 8)
        {
            int n = Math.Min(packetSize - 8, data.Length - offset);
            bool last = offset + n >= data.Length;
            output.Write([4, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 51, id++, 0]);
            output.Write(data, offset, n);
            if (last)
                break;
        }
        net.Write(output.ToArray());
    }

    // Token stream writer; types are T-SQL type names such as "varchar(50)", "decimal(18,0)", "money".
    sealed class Writer() : BinaryWriter(new MemoryStream())
    {
        public byte[] ToArray() => ((MemoryStream)OutStream).ToArray();

        public void BVarChar(string s)
        {
            Write((byte)s.Length);
            Write(Encoding.Unicode.GetBytes(s));
        }

        public void Token(byte token, Action<Writer> body)
        {
            var t = new Writer();
            body(t);
            Write(token);
            Write((ushort)t.ToArray().Length);
            Write(t.ToArray());
        }

        public void Done(byte token, int status, int command, long count)
        {
            Write(token);
            Write((ushort)status);
            Write((ushort)command);
            Write(count);
        }

        public void Error(string message) => Token(0xAA, t =>
        {
            t.Write(50000);
            t.Write((byte)1); // state
            t.Write((byte)16); // class
            t.Write((ushort)message.Length);
            t.Write(Encoding.Unicode.GetBytes(message));
            t.BVarChar("SqlServerStandIn");
            t.BVarChar("");
            t.Write(1); // line
        });

        static (string Name, int Size, int Scale) Parse(string type)
        {
            var m = Regex.Match(type, @"^(\w+)(?:\((\d+)(?:,(\d+))?\))?");
            return (m.Groups[1].Value, m.Groups[2].Success ? int.Parse(m.Groups[2].Value) : -1, m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : 0);
        }

        static int DecimalLength(int precision) => precision <= 9 ? 5 : precision <= 19 ? 9 : precision <= 28 ? 13 : 17;

        public void TypeInfo(string type)
        {
            var (name, size, scale) = Parse(type);
            switch (name)
            {
                case "int": Write(new byte[] { 0x26, 4 }); break;
                case "bigint": Write(new byte[] { 0x26, 8 }); break;
                case "bit": Write(new byte[] { 0x68, 1 }); break;
                case "float": Write(new byte[] { 0x6D, 8 }); break;
                case "money": Write(new byte[] { 0x6E, 8 }); break;
                case "decimal" or "numeric":
                    size = size < 0 ? 18 : size;
                    Write(new byte[] { 0x6A, (byte)DecimalLength(size), (byte)size, (byte)scale });
                    break;
                case "varchar" or "char" or "text":
                    Write((byte)0xA7);
                    Write((ushort)(size < 0 ? 0xFFFF : size));
                    Write(Collation);
                    break;
                // Any other type name, such as datetime or uniqueidentifier, is described as
                // nvarchar, so those values reach the client as text where SQL Server would send
                // their own type.
                default:
                    Write((byte)0xE7);
                    Write((ushort)(size < 0 || size > 4000 ? 0xFFFF : size * 2));
                    Write(Collation);
                    break;
            }
        }

        public void Value(string type, object? value)
        {
            var (name, size, scale) = Parse(type);
            var c = CultureInfo.InvariantCulture;
            switch (name)
            {
                case "int" or "bigint" or "bit" or "float" or "money" or "decimal" or "numeric" when value == null:
                    Write((byte)0);
                    break;
                case "int": Write((byte)4); Write(Convert.ToInt32(value, c)); break;
                case "bigint": Write((byte)8); Write(Convert.ToInt64(value, c)); break;
                case "bit": Write((byte)1); Write(Convert.ToBoolean(value, c)); break;
                case "float": Write((byte)8); Write(Convert.ToDouble(value, c)); break;
                case "money":
                    var money = (long)(Convert.ToDecimal(value, c) * 10000);
                    Write((byte)8);
                    Write((int)(money >> 32));
                    Write((uint)money);
                    break;
                case "decimal" or "numeric":
                    size = size < 0 ? 18 : size;
                    var d = SqlDecimal.ConvertToPrecScale(new SqlDecimal(Convert.ToDecimal(value, c)), size, scale);
                    Write((byte)DecimalLength(size));
                    Write((byte)(d.IsPositive ? 1 : 0));
                    Write(d.Data.SelectMany(i => BitConverter.GetBytes(i)).Take(DecimalLength(size) - 1).ToArray());
                    break;
                default:
                    bool ansi = name is "varchar" or "char" or "text";
                    var bytes = value == null ? null : (ansi ? Ansi : Encoding.Unicode).GetBytes(Convert.ToString(value, c)!);
                    if (size >= 0 && (ansi || size <= 4000))
                    {
                        Write((ushort)(bytes?.Length ?? 0xFFFF));
                        Write(bytes ?? []);
                    }
                    else if (bytes == null)
                        Write(ulong.MaxValue);
                    else
                    {
                        Write((ulong)bytes.Length); // PLP: total length, one chunk, terminator
                        if (bytes.Length > 0)
                        {
                            Write(bytes.Length);
                            Write(bytes);
                        }
                        Write(0);
                    }
                    break;
            }
        }
    }
}
