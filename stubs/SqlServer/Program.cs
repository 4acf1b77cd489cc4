// Stand-in for SQL Server, which cannot run here. It speaks the TDS protocol that the site's
// SqlClient uses, on 127.0.0.1 only, and hands the SQL to SQLite: one database file per database
// name. Settings: SQLSTUB_PORT (default 1433) and SQLSTUB_DATA (the folder of the files).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    public static class Program
    {
        public static void Main()
        {
            int port = int.Parse(Environment.GetEnvironmentVariable("SQLSTUB_PORT") ?? "1433");
            string folder = Path.GetFullPath(Environment.GetEnvironmentVariable("SQLSTUB_DATA") ?? "data");
            Directory.CreateDirectory(folder);
            TcpListener listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine("SQL Server stand-in on 127.0.0.1," + port + ", databases in " + folder);
            while (true)
            {
                TcpClient client = listener.AcceptTcpClient();
                Session session = new Session(client, folder);
                new Thread(session.Run) { IsBackground = true }.Start();
            }
        }
    }

    internal class Session
    {
        const byte PacketResult = 0x04;
        const ushort DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttention = 0x20;
        internal static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

        readonly TcpClient _client;
        readonly NetworkStream _stream;
        readonly string _folder;
        SqliteConnection _db;

        public Session(TcpClient client, string folder)
        {
            _client = client;
            _stream = client.GetStream();
            _folder = folder;
        }

        public void Run()
        {
            try
            {
                byte type;
                byte[] message;
                while (ReadMessage(out type, out message))
                {
                    switch (type)
                    {
                        case 0x12: PreLogin(); break;
                        case 0x10: Login(message); break;
                        case 0x01: Batch(message); break;
                        case 0x03: Rpc(message); break;
                        case 0x06: Send(Done(0xFD, DoneAttention, 0, 0)); break;
                    }
                }
            }
            catch (IOException) { }
            catch (ObjectDisposedException) { }
            finally
            {
                if (_db != null) _db.Dispose();
                _client.Close();
            }
        }

        // A message is one or more packets; the last one has bit 0 of its status set.
        bool ReadMessage(out byte type, out byte[] message)
        {
            MemoryStream body = new MemoryStream();
            byte[] header = new byte[8];
            type = 0;
            message = null;
            while (true)
            {
                if (!ReadFully(header, 8)) return false;
                type = header[0];
                int length = (header[2] << 8) | header[3];
                byte[] data = new byte[length - 8];
                if (!ReadFully(data, data.Length)) return false;
                body.Write(data, 0, data.Length);
                if ((header[1] & 0x01) != 0) break;
            }
            message = body.ToArray();
            return true;
        }

        bool ReadFully(byte[] buffer, int count)
        {
            int read = 0;
            while (read < count)
            {
                int n = _stream.Read(buffer, read, count - read);
                if (n <= 0) return false;
                read += n;
            }
            return true;
        }

        void Send(byte[] payload)
        {
            const int max = 4096 - 8;
            int offset = 0;
            byte packetId = 1;
            do
            {
                int size = Math.Min(max, payload.Length - offset);
                bool last = offset + size >= payload.Length;
                byte[] packet = new byte[size + 8];
                packet[0] = PacketResult;
                packet[1] = (byte)(last ? 0x01 : 0x00);
                packet[2] = (byte)((size + 8) >> 8);
                packet[3] = (byte)(size + 8);
                packet[6] = packetId++;
                Buffer.BlockCopy(payload, offset, packet, 8, size);
                _stream.Write(packet, 0, packet.Length);
                offset += size;
            } while (offset < payload.Length);
        }

        void PreLogin()
        {
            // VERSION, ENCRYPTION (not supported, so nothing is encrypted), INSTOPT, THREADID, MARS.
            byte[][] options =
            {
                new byte[] { 16, 0, 0x10, 0x00, 0, 0 },
                new byte[] { 0x02 },
                new byte[] { 0x00 },
                new byte[] { 0, 0, 0, 0 },
                new byte[] { 0x00 },
            };
            MemoryStream ms = new MemoryStream();
            int offset = options.Length * 5 + 1;
            for (int i = 0; i < options.Length; i++)
            {
                ms.WriteByte((byte)i);
                ms.WriteByte((byte)(offset >> 8)); ms.WriteByte((byte)offset);
                ms.WriteByte((byte)(options[i].Length >> 8)); ms.WriteByte((byte)options[i].Length);
                offset += options[i].Length;
            }
            ms.WriteByte(0xFF);
            foreach (byte[] option in options) ms.Write(option, 0, option.Length);
            Send(ms.ToArray());
        }

        void Login(byte[] login)
        {
            // Any user and password get in; the database name picks the file.
            int offset = BitConverter.ToUInt16(login, 68);
            int chars = BitConverter.ToUInt16(login, 70);
            string database = Encoding.Unicode.GetString(login, offset, chars * 2);
            // An empty name opens a file named master, whereas SQL Server would use the login's
            // default database.
            if (database == "") database = "master";
            _db = new SqliteConnection("Data Source=" + Path.Combine(_folder, Path.GetFileName(database) + ".db"));
            _db.Open();

            TokenWriter w = new TokenWriter();
            w.EnvChange(1, database, "master");
            w.EnvChange(7, Collation, new byte[0]);
            // LOGINACK: interface, TDS 7.4, program name, version.
            TokenWriter ack = new TokenWriter();
            ack.Byte(1);
            ack.Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 });
            ack.BVarChar("SQL Server stand-in");
            ack.Bytes(new byte[] { 16, 0, 0, 0 });
            w.Byte(0xAD);
            w.UShort((ushort)ack.Length);
            w.Bytes(ack.ToArray());
            w.Bytes(Done(0xFD, 0, 0, 0));
            Send(w.ToArray());
        }

        void Batch(byte[] message)
        {
            int headers = BitConverter.ToInt32(message, 0);
            string sql = Encoding.Unicode.GetString(message, headers, message.Length - headers);
            Send(Execute(sql, new Dictionary<string, object>(), false));
        }

        // RPC: only sp_executesql (procedure id 10 or its name) is used, with its statement, the
        // declarations, then the parameter values.
        void Rpc(byte[] message)
        {
            RpcReader r = new RpcReader(message, BitConverter.ToInt32(message, 0));
            ushort nameLength = r.UShort();
            // The procedure id or name is skipped unchecked and always run as sp_executesql,
            // unlike SQL Server, which runs the procedure named; the option flags read next are
            // ignored too.
            if (nameLength == 0xFFFF) r.UShort();
            else r.SkipChars(nameLength);
            r.UShort();
            List<KeyValuePair<string, object>> values = new List<KeyValuePair<string, object>>();
            while (!r.AtEnd)
                values.Add(r.Parameter());
            Dictionary<string, object> parameters = new Dictionary<string, object>();
            // Index 0 is the statement and index 1 the declaration string, which this stub skips:
            // types come only from each value's TDS type, whereas SQL Server types and checks
            // parameters against those declarations.
            for (int i = 2; i < values.Count; i++)
                parameters[values[i].Key] = values[i].Value;
            Send(Execute(Convert.ToString(values[0].Value), parameters, true));
        }

        byte[] Execute(string sql, Dictionary<string, object> parameters, bool rpc)
        {
            TokenWriter w = new TokenWriter();
            byte doneToken = rpc ? (byte)0xFF : (byte)0xFD;
            try
            {
                // Each statement runs as its own SQLite command; the first failure skips the rest
                // and sends one error with SQLite's message, not SQL Server's text.
                foreach (string statement in SqlText.Split(sql))
                {
                    using (SqliteCommand cmd = _db.CreateCommand())
                    {
                        cmd.CommandText = SqlText.Translate(statement);
                        foreach (KeyValuePair<string, object> p in parameters)
                            if (cmd.CommandText.IndexOf(p.Key, StringComparison.OrdinalIgnoreCase) >= 0)
                                cmd.Parameters.AddWithValue(p.Key, p.Value ?? DBNull.Value);
                        using (SqliteDataReader reader = cmd.ExecuteReader())
                        {
                            if (reader.FieldCount > 0)
                            {
                                int rows = w.ResultSet(reader);
                                w.Bytes(Done(doneToken, DoneMore | DoneCount, 0xC1, rows));
                            }
                            else
                            {
                                reader.Read();
                                int changed = reader.RecordsAffected;
                                w.Bytes(Done(doneToken, (ushort)(DoneMore | (changed >= 0 ? DoneCount : 0)), 0xC3, Math.Max(changed, 0)));
                            }
                        }
                    }
                }
            }
            catch (SqliteException ex)
            {
                w.Error(ex.Message);
                w.Bytes(Done(doneToken, DoneMore | DoneError, 0, 0));
            }
            if (rpc)
            {
                w.Byte(0x79);
                w.Int(0);
                w.Bytes(Done(0xFE, 0, 0, 0));
            }
            else
            {
                w.Bytes(Done(0xFD, 0, 0, 0));
            }
            return w.ToArray();
        }

        static byte[] Done(byte token, ushort status, ushort command, long rows)
        {
            TokenWriter w = new TokenWriter();
            w.Byte(token);
            w.UShort(status);
            w.UShort(command);
            w.Bytes(BitConverter.GetBytes(rows));
            return w.ToArray();
        }
    }

    // The parameters of an RPC request: name, status, type and value.
    internal class RpcReader
    {
        readonly byte[] _data;
        int _pos;

        public RpcReader(byte[] data, int start) { _data = data; _pos = start; }

        public bool AtEnd { get { return _pos >= _data.Length; } }

        public void SkipChars(int chars) { _pos += chars * 2; }

        public byte Byte() { return _data[_pos++]; }

        public ushort UShort() { ushort v = BitConverter.ToUInt16(_data, _pos); _pos += 2; return v; }

        byte[] Take(int count) { byte[] b = new byte[count]; Buffer.BlockCopy(_data, _pos, b, 0, count); _pos += count; return b; }

        public KeyValuePair<string, object> Parameter()
        {
            int nameLength = Byte();
            string name = Encoding.Unicode.GetString(Take(nameLength * 2));
            Byte();
            byte type = Byte();
            object value;
            switch (type)
            {
                case 0xE7: case 0xEF: case 0xA7: case 0xAF:
                    ushort max = UShort();
                    Take(5);
                    byte[] bytes = max == 0xFFFF ? Plp() : Short();
                    Encoding enc = type == 0xE7 || type == 0xEF ? Encoding.Unicode : Encoding.Latin1;
                    value = bytes == null ? null : enc.GetString(bytes);
                    break;
                case 0x26: case 0x68: case 0x6D:
                    Byte();
                    byte[] v = Take(Byte());
                    if (v.Length == 0) value = null;
                    else if (type == 0x6D) value = v.Length == 4 ? BitConverter.ToSingle(v, 0) : BitConverter.ToDouble(v, 0);
                    else { byte[] b8 = new byte[8]; Buffer.BlockCopy(v, 0, b8, 0, v.Length); value = BitConverter.ToInt64(b8, 0); }
                    break;
                default:
                    throw new IOException("Unsupported parameter type 0x" + type.ToString("X2"));
            }
            return new KeyValuePair<string, object>(name, value);
        }

        byte[] Short()
        {
            ushort length = UShort();
            return length == 0xFFFF ? null : Take(length);
        }

        // A PLP value: total length (all ones for NULL), then chunks up to a zero-length one.
        byte[] Plp()
        {
            ulong total = BitConverter.ToUInt64(_data, _pos);
            _pos += 8;
            if (total == ulong.MaxValue) return null;
            MemoryStream ms = new MemoryStream();
            while (true)
            {
                int chunk = BitConverter.ToInt32(_data, _pos);
                _pos += 4;
                if (chunk == 0) break;
                ms.Write(Take(chunk), 0, chunk);
            }
            return ms.ToArray();
        }
    }

    internal class TokenWriter
    {
        readonly MemoryStream _ms = new MemoryStream();

        public int Length { get { return (int)_ms.Length; } }
        public byte[] ToArray() { return _ms.ToArray(); }
        public void Byte(byte b) { _ms.WriteByte(b); }
        public void Bytes(byte[] b) { _ms.Write(b, 0, b.Length); }
        public void UShort(ushort v) { Bytes(BitConverter.GetBytes(v)); }
        public void Int(int v) { Bytes(BitConverter.GetBytes(v)); }

        public void BVarChar(string s) { Byte((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
        public void UsVarChar(string s) { UShort((ushort)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

        public void EnvChange(byte type, string newValue, string oldValue)
        {
            TokenWriter w = new TokenWriter();
            w.Byte(type);
            w.BVarChar(newValue);
            w.BVarChar(oldValue);
            Byte(0xE3); UShort((ushort)w.Length); Bytes(w.ToArray());
        }

        public void EnvChange(byte type, byte[] newValue, byte[] oldValue)
        {
            Byte(0xE3); UShort((ushort)(3 + newValue.Length + oldValue.Length));
            Byte(type);
            Byte((byte)newValue.Length); Bytes(newValue);
            Byte((byte)oldValue.Length); Bytes(oldValue);
        }

        public void Error(string message)
        {
            TokenWriter w = new TokenWriter();
            w.Int(50000);
            w.Byte(1);
            w.Byte(16);
            w.UsVarChar(message);
            w.BVarChar("stand-in");
            w.BVarChar("");
            w.Int(1);
            Byte(0xAA); UShort((ushort)w.Length); Bytes(w.ToArray());
        }

        // Columns are typed from their values: all integers gives bigint, integers and reals give
        // float, anything else nvarchar(max). Returns the number of rows.
        public int ResultSet(SqliteDataReader reader)
        {
            List<object[]> rows = new List<object[]>();
            while (reader.Read())
            {
                object[] row = new object[reader.FieldCount];
                reader.GetValues(row);
                rows.Add(row);
            }
            int count = reader.FieldCount;
            byte[] types = new byte[count];
            for (int c = 0; c < count; c++)
            {
                bool integer = true, number = true;
                foreach (object[] row in rows)
                {
                    if (row[c] is DBNull) continue;
                    integer &= row[c] is long;
                    number &= row[c] is long || row[c] is double;
                }
                // Example: values 3 and NULL give bigint; 3 and 2.5 give float, so 3 arrives as
                // 3.0; an all-NULL column or an empty result gives nvarchar(max), where SQL Server
                // sends each column's declared type.
                types[c] = integer && rows.Exists(r => !(r[c] is DBNull)) ? (byte)0x26 : number && rows.Exists(r => !(r[c] is DBNull)) ? (byte)0x6D : (byte)0xE7;
            }
            Byte(0x81); UShort((ushort)count);
            for (int c = 0; c < count; c++)
            {
                Int(0); UShort(0x0001);
                Byte(types[c]);
                if (types[c] == 0xE7) { UShort(0xFFFF); Bytes(Session.Collation); }
                else Byte(8);
                BVarChar(reader.GetName(c));
            }
            foreach (object[] row in rows)
            {
                Byte(0xD1);
                for (int c = 0; c < count; c++)
                {
                    object v = row[c];
                    if (types[c] == 0xE7)
                    {
                        if (v is DBNull) { Bytes(BitConverter.GetBytes(ulong.MaxValue)); continue; }
                        byte[] text = Encoding.Unicode.GetBytes(v is byte[] ? Encoding.UTF8.GetString((byte[])v) : Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture));
                        Bytes(BitConverter.GetBytes((ulong)text.Length));
                        if (text.Length > 0) { Int(text.Length); Bytes(text); }
                        Int(0);
                    }
                    else if (v is DBNull) Byte(0);
                    else
                    {
                        Byte(8);
                        Bytes(types[c] == 0x26 ? BitConverter.GetBytes((long)v) : BitConverter.GetBytes(Convert.ToDouble(v)));
                    }
                }
            }
            return rows.Count;
        }
    }

    // The T-SQL that the site sends, made fit for SQLite.
    internal static class SqlText
    {
        // Splits on ";" outside quotes, brackets and comments.
        public static List<string> Split(string sql)
        {
            List<string> statements = new List<string>();
            StringBuilder current = new StringBuilder();
            for (int i = 0; i < sql.Length; i++)
            {
                char c = sql[i];
                if (c == '\'' || c == '"' || c == '[')
                {
                    char close = c == '[' ? ']' : c;
                    int end = i + 1;
                    while (end < sql.Length)
                    {
                        if (sql[end] == close && end + 1 < sql.Length && sql[end + 1] == close) end += 2;
                        else if (sql[end] == close) break;
                        else end++;
                    }
                    current.Append(sql, i, Math.Min(end + 1, sql.Length) - i);
                    i = end;
                }
                else if (c == '-' && i + 1 < sql.Length && sql[i + 1] == '-')
                {
                    while (i < sql.Length && sql[i] != '\n') i++;
                }
                else if (c == ';')
                {
                    Add(statements, current);
                }
                else current.Append(c);
            }
            Add(statements, current);
            return statements;
        }

        static void Add(List<string> statements, StringBuilder current)
        {
            if (current.ToString().Trim().Length > 0) statements.Add(current.ToString().Trim());
            current.Clear();
        }

        // Table definitions get SQLite's types; text compares case-insensitively, as SQL Server's
        // default collation does, and IDENTITY columns number the inserted rows.
        public static string Translate(string statement)
        {
            // Other statements reach SQLite unchanged, so T-SQL it lacks, such as TOP or
            // GETDATE(), fails here though SQL Server accepts it.
            if (!Regex.IsMatch(statement, @"^\s*CREATE\s+TABLE", RegexOptions.IgnoreCase)) return statement;
            string s = Regex.Replace(statement, @"\bINT\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)(\s+NOT\s+NULL)?(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase);
            // SQLite's NOCASE folds only ASCII letters, so é and É still differ, unlike SQL
            // Server's default collation.
            s = Regex.Replace(s, @"\b(N?VARCHAR|N?CHAR|N?TEXT)\s*(\(\s*(\d+|MAX)\s*\))?", "TEXT COLLATE NOCASE", RegexOptions.IgnoreCase);
            s = Regex.Replace(s, @"\b(MONEY|FLOAT|REAL|DECIMAL\s*\(\s*\d+\s*,\s*\d+\s*\))", "REAL", RegexOptions.IgnoreCase);
            // BIT becomes INTEGER, so a bit column comes back as bigint rather than bit.
            return Regex.Replace(s, @"\b(BIT|BIGINT|SMALLINT|INT)\b", "INTEGER", RegexOptions.IgnoreCase);
        }
    }
}
