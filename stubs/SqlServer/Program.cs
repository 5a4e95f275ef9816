// Stand-in for SQL Server: a TDS 7.4 listener on 127.0.0.1 that answers what Mono's
// System.Data.SqlClient sends (PRELOGIN without encryption, LOGIN7 checked against the login and
// password of the command line, SQL batches) and keeps each database as a SQLite file
// <name>.db in the data folder ("master" is a database of no file).
//   dotnet SqlServer.dll PORT LOGIN PASSWORD DATAFOLDER
// The statements run on SQLite after these mappings: EXEC sp_databases lists the data folder
// (DATABASE_NAME), CREATE DATABASE makes a new file, sys.Tables and INFORMATION_SCHEMA.COLUMNS
// read SQLite's catalog, SELECT TOP n becomes LIMIT n, PRINT sends a message. Every column goes
// back as text (NVARCHAR), failures as TDS error tokens.
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

class Program
{
    static string login, password, dataFolder;

    static void Main(string[] args)
    {
        if (args.Length < 4) { Console.WriteLine("usage: SqlServer PORT LOGIN PASSWORD DATAFOLDER"); return; }
        login = args[1]; password = args[2]; dataFolder = Path.GetFullPath(args[3]);
        Directory.CreateDirectory(dataFolder);
        var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
        listener.Start();
        Console.WriteLine("listening on 127.0.0.1:" + args[0] + ", data in " + dataFolder);
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => { try { new Session(client.GetStream()).Run(); } catch (Exception) { } finally { client.Close(); } }) { IsBackground = true }.Start();
        }
    }

    class Session
    {
        readonly Stream net;
        SqliteConnection db;
        string dbName = "master";

        public Session(Stream net) { this.net = net; }

        public void Run()
        {
            while (true)
            {
                var (type, payload) = ReadMessage();
                if (payload == null) return;
                switch (type)
                {
                    case 0x12: Send(PreloginReply()); break;
                    case 0x10: if (!Login(payload)) return; break;
                    case 0x01: Send(Batch(payload)); break;
                    case 0x06: Send(Done(0x0020, 0)); break;
                    default: Send(Concat(Error(0, 16, "Richiesta TDS non gestita: " + type), Done(0x0002, 0))); break;
                }
            }
        }

        // ---------- packets ----------

        (int, byte[]) ReadMessage()
        {
            var body = new MemoryStream();
            int type = 0;
            while (true)
            {
                var head = ReadExact(8);
                if (head == null) return (0, null);
                type = head[0];
                int len = head[2] << 8 | head[3];
                var part = ReadExact(len - 8);
                if (part == null) return (0, null);
                body.Write(part);
                if ((head[1] & 1) != 0) return (type, body.ToArray());
            }
        }

        byte[] ReadExact(int n)
        {
            var buf = new byte[n];
            for (int got = 0; got < n;)
            {
                int r = net.Read(buf, got, n - got);
                if (r <= 0) return null;
                got += r;
            }
            return buf;
        }

        void Send(byte[] payload)
        {
            const int max = 4096 - 8;
            byte id = 1;
            for (int at = 0; at < payload.Length || at == 0; at += max)
            {
                int n = Math.Min(max, payload.Length - at);
                bool last = at + n >= payload.Length;
                var head = new byte[] { 0x04, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 0, id++, 0 };
                net.Write(head);
                net.Write(payload, at, n);
                if (last) break;
            }
            net.Flush();
        }

        static byte[] Concat(params byte[][] parts) => parts.SelectMany(p => p).ToArray();

        // ---------- PRELOGIN and LOGIN7 ----------

        static byte[] PreloginReply()
        {
            // VERSION, ENCRYPTION (ENCRYPT_NOT_SUP), INSTOPT, THREADID, MARS, terminator
            var data = new byte[] { 15, 0, 0x07, 0xD0, 0, 0, 2, 0, 0, 0, 0, 0, 0 };
            int[] lengths = { 6, 1, 1, 4, 1 };
            var o = new MemoryStream();
            int offset = 5 * 5 + 1, at = 0;
            for (int i = 0; i < 5; i++)
            {
                o.WriteByte((byte)i); o.WriteByte((byte)(offset >> 8)); o.WriteByte((byte)offset);
                o.WriteByte(0); o.WriteByte((byte)lengths[i]);
                offset += lengths[i];
            }
            o.WriteByte(0xFF);
            foreach (var n in lengths) { o.Write(data, at, n); at += n; }
            return o.ToArray();
        }

        static string Field(byte[] p, int pos, bool password = false)
        {
            int off = BitConverter.ToUInt16(p, pos), chars = BitConverter.ToUInt16(p, pos + 2);
            var bytes = p.Skip(off).Take(chars * 2).ToArray();
            if (password)
                for (int i = 0; i < bytes.Length; i++) { int b = bytes[i] ^ 0xA5; bytes[i] = (byte)((b & 0x0F) << 4 | b >> 4); }
            return Encoding.Unicode.GetString(bytes);
        }

        bool Login(byte[] p)
        {
            string user = Field(p, 40), pwd = Field(p, 44, true), database = Field(p, 68);
            if (user != login || pwd != password)
            {
                Send(Concat(Error(18456, 14, "Login failed for user '" + user + "'."), Done(0x0002, 0)));
                return false;
            }
            if (database != "" && !database.Equals("master", StringComparison.OrdinalIgnoreCase) && !File.Exists(DbFile(database)))
            {
                Send(Concat(Error(4060, 11, "Cannot open database \"" + database + "\" requested by the login. The login failed."), Done(0x0002, 0)));
                return false;
            }
            Open(database == "" ? "master" : database);
            var ack = new MemoryStream();
            ack.WriteByte(1);
            ack.Write(new byte[] { 0x74, 0, 0, 4 });
            ack.Write(BVarChar("Microsoft SQL Server"));
            ack.Write(new byte[] { 15, 0, 0x07, 0xD0 });
            Send(Concat(EnvChange(1, dbName, "master"), EnvChange(2, "us_english", ""), EnvChange(4, "4096", "4096"),
                Token(0xE3, Concat(new byte[] { 7, 5 }, Collation, new byte[] { 0 })), Token(0xAD, ack.ToArray()), Done(0, 0)));
            return true;
        }

        void Open(string name)
        {
            db?.Dispose();
            dbName = name;
            db = new SqliteConnection("Data Source=" + (name.Equals("master", StringComparison.OrdinalIgnoreCase) ? ":memory:" : DbFile(name)));
            db.Open();
        }

        static string DbFile(string name) => Path.Combine(dataFolder, name + ".db");

        // ---------- tokens ----------

        static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

        static byte[] BVarChar(string s) => Concat(new[] { (byte)s.Length }, Encoding.Unicode.GetBytes(s));

        static byte[] USVarChar(string s) => Concat(BitConverter.GetBytes((ushort)s.Length), Encoding.Unicode.GetBytes(s));

        static byte[] Token(byte token, byte[] body) => Concat(new[] { token }, BitConverter.GetBytes((ushort)body.Length), body);

        static byte[] EnvChange(byte type, string now, string old) => Token(0xE3, Concat(new[] { type }, BVarChar(now), BVarChar(old)));

        static byte[] Message(byte token, int number, byte severity, string text) =>
            Token(token, Concat(BitConverter.GetBytes(number), new byte[] { 1, severity }, USVarChar(text), BVarChar("SQLSTANDIN"), BVarChar(""), BitConverter.GetBytes(1)));

        static byte[] Error(int number, byte severity, string text) => Message(0xAA, number, severity, text);

        // CurCmd 0xC1 (SELECT) after rows, so that only the other statements count as rows affected.
        static byte[] Done(ushort status, long rows, byte curCmd = 0) => Concat(new byte[] { 0xFD }, BitConverter.GetBytes(status), new byte[] { curCmd, 0 }, BitConverter.GetBytes(rows));

        static byte[] Rows(List<string> names, List<string[]> rows, ushort doneStatus = 0x0010)
        {
            var o = new MemoryStream();
            o.WriteByte(0x81);
            o.Write(BitConverter.GetBytes((ushort)names.Count));
            foreach (var name in names)
            {
                o.Write(new byte[] { 0, 0, 0, 0, 0x01, 0x00, 0xE7, 0x40, 0x1F });
                o.Write(Collation);
                o.Write(BVarChar(name));
            }
            foreach (var row in rows)
            {
                o.WriteByte(0xD1);
                foreach (var v in row)
                    o.Write(v == null ? new byte[] { 0xFF, 0xFF } : Concat(BitConverter.GetBytes((ushort)(v.Length * 2)), Encoding.Unicode.GetBytes(v)));
            }
            o.Write(Done(doneStatus, rows.Count, 0xC1));
            return o.ToArray();
        }

        // ---------- SQL batches ----------

        byte[] Batch(byte[] p)
        {
            int headers = BitConverter.ToInt32(p, 0);
            string sql = Encoding.Unicode.GetString(p, headers, p.Length - headers);
            var o = new MemoryStream();
            foreach (Match m in Regex.Matches(sql, @"\bPRINT\s+N?'((?:[^']|'')*)'\s*;?", RegexOptions.IgnoreCase))
                o.Write(Message(0xAB, 0, 0, m.Groups[1].Value.Replace("''", "'")));
            sql = Regex.Replace(sql, @"\bPRINT\s+N?'((?:[^']|'')*)'\s*;?", "", RegexOptions.IgnoreCase).Trim();
            try
            {
                if (sql == "") { o.Write(Done(0, 0)); return o.ToArray(); }
                var special = Special(sql);
                if (special != null) { o.Write(special); return o.ToArray(); }
                using var cmd = db.CreateCommand();
                cmd.CommandText = Translate(sql);
                using var reader = cmd.ExecuteReader();
                do
                {
                    if (reader.FieldCount == 0) continue;
                    var names = Enumerable.Range(0, reader.FieldCount).Select(reader.GetName).ToList();
                    var rows = new List<string[]>();
                    while (reader.Read())
                        rows.Add(Enumerable.Range(0, reader.FieldCount).Select(i => reader.IsDBNull(i) ? null : Convert.ToString(reader.GetValue(i), System.Globalization.CultureInfo.InvariantCulture)).ToArray());
                    o.Write(Rows(names, rows, 0x0011));     // DONE_MORE | DONE_COUNT: the final DONE follows
                } while (reader.NextResult());
                reader.Close();
                o.Write(Done(reader.RecordsAffected >= 0 ? (ushort)0x0010 : (ushort)0, Math.Max(reader.RecordsAffected, 0)));
            }
            catch (Exception e) when (e is SqliteException || e is InvalidOperationException)
            {
                o.Write(Error(50000, 16, e.Message));
                o.Write(Done(0x0002, 0));
            }
            return o.ToArray();
        }

        /// <summary>The statements that are not SQLite's: the database list and CREATE DATABASE.</summary>
        byte[] Special(string sql)
        {
            if (Regex.IsMatch(sql, @"^EXEC(UTE)?\s+sp_databases\s*;?$", RegexOptions.IgnoreCase))
                return Rows(new List<string> { "DATABASE_NAME" }, Directory.GetFiles(dataFolder, "*.db").Select(f => new[] { Path.GetFileNameWithoutExtension(f) }).OrderBy(r => r[0]).ToList());
            var create = Regex.Match(sql, @"^CREATE\s+DATABASE\s+\[?(\w+)\]?\s*;?$", RegexOptions.IgnoreCase);
            if (create.Success)
            {
                if (File.Exists(DbFile(create.Groups[1].Value)))
                    return Concat(Error(1801, 16, "Database '" + create.Groups[1].Value + "' already exists."), Done(0x0002, 0));
                new SqliteConnection("Data Source=" + DbFile(create.Groups[1].Value)).Open();
                SqliteConnection.ClearAllPools();
                return Done(0, 0);
            }
            return null;
        }

        static string Translate(string sql)
        {
            sql = Regex.Replace(sql, @"\bsys\.tables\b", "(SELECT name FROM sqlite_master WHERE type = 'table')", RegexOptions.IgnoreCase);
            sql = Regex.Replace(sql, @"\bINFORMATION_SCHEMA\.COLUMNS\b",
                "(SELECT m.name AS TABLE_NAME, c.name AS COLUMN_NAME, lower(CASE WHEN instr(c.type, '(') > 0 THEN substr(c.type, 1, instr(c.type, '(') - 1) ELSE c.type END) AS DATA_TYPE " +
                "FROM sqlite_master m JOIN pragma_table_info(m.name) c WHERE m.type = 'table')", RegexOptions.IgnoreCase);
            var top = Regex.Match(sql, @"\bSELECT\s+TOP\s+(\d+)\s+", RegexOptions.IgnoreCase);
            if (top.Success)
                sql = sql.Remove(top.Index, top.Length).Insert(top.Index, "SELECT ").TrimEnd().TrimEnd(';') + " LIMIT " + top.Groups[1].Value;
            return sql;
        }
    }
}
