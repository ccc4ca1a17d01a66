// Stand-in for the ERP database server (Microsoft SQL Server): one client connection — login, batches, RPC calls and transactions.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn
{
    // The database files: one SQLite file per database name; a new one gets the ERP schema.
    sealed class Databases
    {
        public readonly string Folder;
        readonly string schemaPath;
        readonly object gate = new();
        public Databases(string folder, string schema) { Folder = folder; schemaPath = schema; }

        public string PathOf(string db)
        {
            if (!Regex.IsMatch(db, @"^[A-Za-z0-9_\-\$ ]+$")) throw new TdsException($"Cannot open database \"{db}\" requested by the login. The login failed.", 4060);
            return Path.Combine(Folder, db + ".sqlite");
        }

        // Runs the schema script once on a database that has no tables yet.
        public void Prepare(Session s)
        {
            lock (gate)
            {
                using var cmd = s.Db.CreateCommand();
                cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE type IN ('table', 'view') AND substr(name, 1, 2) <> '__'";
                if ((long)cmd.ExecuteScalar() == 0 && File.Exists(schemaPath)) s.RunScript(File.ReadAllText(schemaPath));
            }
        }
    }

    sealed class Var { public TType Type; public object Value; }

    sealed class ReturnSignal : Exception { public long? Value; }

    sealed partial class Session
    {
        public const string Version = "Microsoft SQL Server 2019 - stand-in on SQLite";
        public const string ServerName = "SQLSTANDIN";
        static int spids = 50;

        readonly TcpClient client;
        readonly Databases dbs;
        readonly Tds w = new();
        int packetSize = 4096;
        public readonly int Spid = Interlocked.Increment(ref spids);
        public SqliteConnection Db;
        public string Database;
        string loginDatabase;
        Dictionary<string, Var> vars = new(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, List<Col>> columns = new(StringComparer.OrdinalIgnoreCase);
        readonly HashSet<string> attached = new(StringComparer.OrdinalIgnoreCase);
        bool noCount, fmtOnly, browse;
        int tranCount;
        long rowCount, tranId;

        public Session(TcpClient c, Databases d) { client = c; dbs = d; }

        public void Run()
        {
            try
            {
                using var net = client.GetStream();
                TdsMessage msg;
                while ((msg = TdsPackets.Read(net)) != null)
                {
                    if ((msg.Status & 0x18) != 0) Reset();
                    switch (msg.Type)
                    {
                        case 0x12: PreLogin(); break;
                        case 0x10: Login(msg.Data); break;
                        case 0x01: Batch(msg.Data); break;
                        case 0x03: Rpc(msg.Data); break;
                        case 0x0E: TransactionRequest(msg.Data); break;
                        case 0x06: w.Done(0xFD, Tds.DoneAttn, 0, 0); break;
                        default: Error(new TdsException($"The SQL Server stand-in can't read TDS messages of type {msg.Type}.")); w.Done(0xFD, Tds.DoneError, 0, 0); break;
                    }
                    TdsPackets.Write(net, 4, w.Take(), packetSize);
                }
            }
            catch (IOException) { }
            catch (Exception e) { Console.Error.WriteLine(e); }
            finally { Db?.Dispose(); client.Dispose(); }
        }

        // ---- login ----

        void PreLogin()
        {
            // VERSION, ENCRYPTION = not supported, INSTOPT, THREADID, MARS = off.
            var opts = new (int type, byte[] data)[] { (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, BitConverter.GetBytes(Spid)), (4, new byte[] { 0 }) };
            int off = opts.Length * 5 + 1;
            foreach (var (type, data) in opts) { w.Byte(type); w.Byte(off >> 8); w.Byte(off); w.Byte(data.Length >> 8); w.Byte(data.Length); off += data.Length; }
            w.Byte(0xFF);
            foreach (var (_, data) in opts) w.Bytes(data);
        }

        void Login(byte[] data)
        {
            var r = new TdsReader(data);
            string Field(int at) { r.Pos = at; int o = r.UShort(), n = r.UShort(); r.Pos = o; return r.Unicode(n); }
            r.Pos = 8;
            int size = r.Int();
            var db = Field(68);
            try
            {
                Use(db.Length > 0 ? db : "master");
            }
            catch (Exception e)
            {
                Error(e is TdsException ? e : new TdsException($"Cannot open database \"{db}\" requested by the login. The login failed. {e.Message}", 4060));
                w.Done(0xFD, Tds.DoneError, 0, 0);
                return;
            }
            loginDatabase = Database;
            w.EnvChangeBytes(7, Tds.Collation, Array.Empty<byte>());
            w.EnvChange(2, "us_english", "");
            w.LoginAck();
            int newSize = size == 0 ? 4096 : Math.Clamp(size, 512, 32767);
            w.EnvChange(4, newSize.ToString(), packetSize.ToString());
            w.Done(0xFD, 0, 0, 0);
            packetSize = newSize;
        }

        void Use(string db)
        {
            var path = dbs.PathOf(db);
            if (tranCount > 0) throw new TdsException("The stand-in can't change the database inside a transaction.");
            var old = Database;
            var conn = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, DefaultTimeout = 60, Pooling = false }.ToString());
            conn.Open();
            Functions.Register(conn);
            Db?.Dispose();
            Db = conn;
            Database = db;
            attached.Clear();
            columns.Clear();
            Exec("PRAGMA journal_mode=WAL; CREATE TABLE IF NOT EXISTS __tsql_modules (name TEXT PRIMARY KEY COLLATE TSQL, type TEXT, definition TEXT);" + CatalogSql);
            dbs.Prepare(this);
            w.EnvChange(1, db, old ?? "master");
            w.Message(false, 5701, $"Changed database context to '{db}'.", ServerName, 1);
        }

        public string Attach(string db)
        {
            if (attached.Add(db))
            {
                using var cmd = Db.CreateCommand();
                cmd.CommandText = "ATTACH DATABASE @p AS " + Translator.Quote(db);
                cmd.Parameters.AddWithValue("@p", dbs.PathOf(db));
                cmd.ExecuteNonQuery();
            }
            return db;
        }

        void Reset()
        {
            if (tranCount > 0) { Exec("ROLLBACK"); tranCount = 0; }
            foreach (var t in Strings("SELECT name FROM temp.sqlite_master WHERE type = 'table'")) Exec("DROP TABLE temp." + Translator.Quote(t));
            columns.Clear();
            vars = new(StringComparer.OrdinalIgnoreCase);
            noCount = fmtOnly = browse = false;
            if (loginDatabase != null && !loginDatabase.Equals(Database, StringComparison.OrdinalIgnoreCase)) Use(loginDatabase);
        }

        // ---- catalog ----

        // The catalog views that the programs read, as views over SQLite's own catalog.
        const string CatalogSql = @"
CREATE TEMP VIEW IF NOT EXISTS ""sys.objects"" AS
  SELECT rowid AS object_id, name, CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS type, CASE type WHEN 'table' THEN 'USER_TABLE' ELSE 'VIEW' END AS type_desc, 1 AS schema_id
    FROM main.sqlite_master WHERE type IN ('table', 'view') AND substr(name, 1, 2) <> '__' AND substr(name, 1, 7) <> 'sqlite_'
  UNION ALL SELECT 1000000 + rowid, name, 'P', 'SQL_STORED_PROCEDURE', 1 FROM main.__tsql_modules WHERE type = 'P'
  UNION ALL SELECT -rowid, name, 'U', 'USER_TABLE', 1 FROM temp.sqlite_master WHERE type = 'table';
CREATE TEMP VIEW IF NOT EXISTS ""sys.tables"" AS SELECT object_id, name, type, schema_id FROM ""sys.objects"" WHERE type = 'U';
CREATE TEMP VIEW IF NOT EXISTS ""sys.views"" AS SELECT object_id, name, type, schema_id FROM ""sys.objects"" WHERE type = 'V';
CREATE TEMP VIEW IF NOT EXISTS ""sys.procedures"" AS SELECT object_id, name, type, schema_id FROM ""sys.objects"" WHERE type = 'P';
CREATE TEMP VIEW IF NOT EXISTS ""sys.sql_modules"" AS SELECT o.object_id, m.definition FROM ""sys.objects"" o JOIN main.__tsql_modules m ON m.name = o.name;
CREATE TEMP VIEW IF NOT EXISTS ""sysobjects"" AS SELECT object_id AS id, name, type AS xtype, type FROM ""sys.objects"";
CREATE TEMP VIEW IF NOT EXISTS ""INFORMATION_SCHEMA.TABLES"" AS
  SELECT 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE type WHEN 'U' THEN 'BASE TABLE' ELSE 'VIEW' END AS TABLE_TYPE FROM ""sys.objects"" WHERE type IN ('U', 'V') AND object_id > 0;
CREATE TEMP VIEW IF NOT EXISTS ""INFORMATION_SCHEMA.COLUMNS"" AS
  SELECT 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, CASE p.""notnull"" WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE,
         lower(replace(substr(p.type, 1, instr(p.type || '(', '(') - 1), 'REAL_', '')) AS DATA_TYPE
    FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table', 'view') AND substr(m.name, 1, 2) <> '__';
CREATE TEMP VIEW IF NOT EXISTS ""INFORMATION_SCHEMA.ROUTINES"" AS
  SELECT 'dbo' AS ROUTINE_SCHEMA, name AS SPECIFIC_NAME, name AS ROUTINE_NAME, 'PROCEDURE' AS ROUTINE_TYPE, definition AS ROUTINE_DEFINITION FROM main.__tsql_modules WHERE type = 'P';
CREATE TEMP VIEW IF NOT EXISTS ""INFORMATION_SCHEMA.VIEWS"" AS
  SELECT 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, definition AS VIEW_DEFINITION FROM main.__tsql_modules WHERE type = 'V';";

        public string CatalogView(string name, TSqlFragment at)
        {
            foreach (var v in new[] { "sys.objects", "sys.tables", "sys.views", "sys.procedures", "sys.sql_modules", "sysobjects", "INFORMATION_SCHEMA.TABLES", "INFORMATION_SCHEMA.COLUMNS", "INFORMATION_SCHEMA.ROUTINES", "INFORMATION_SCHEMA.VIEWS" })
                if (v.Equals(name, StringComparison.OrdinalIgnoreCase)) return v;
            throw Translator.No(at, "the catalog view " + name);
        }

        // The columns of a table or view (null when there is none): T-SQL types, and the identity column.
        public List<Col> Columns(string db, string table)
        {
            var key = (db ?? "") + "." + table;
            if (columns.TryGetValue(key, out var c)) return c;
            if (db != null && !db.Equals(Database, StringComparison.OrdinalIgnoreCase)) Attach(db); else db = null;
            var rows = new List<(string name, string type, long pk)>();
            using (var cmd = Db.CreateCommand())
            {
                cmd.CommandText = "PRAGMA " + (db != null ? Translator.Quote(db) + "." : "") + "table_info(" + Translator.Quote(table) + ")";
                using var rd = cmd.ExecuteReader();
                while (rd.Read()) rows.Add((rd.GetString(1), rd.GetString(2), rd.GetInt64(5)));
            }
            if (rows.Count == 0) return null;
            bool onePk = rows.Count(x => x.pk > 0) == 1;
            c = rows.Select(x => x.pk > 0 && onePk && x.type.Equals("INTEGER", StringComparison.OrdinalIgnoreCase)
                ? new Col(x.name, TType.Int, true, x.name, true) : new Col(x.name, TType.Parse(x.type), false, x.name, x.pk > 0)).ToList();
            return columns[key] = c;
        }

        // ---- variables ----

        public TType VarType(string name) => vars.TryGetValue(name, out var v) ? v.Type : null;
        public string VarName(string name) => vars.Keys.FirstOrDefault(k => k.Equals(name, StringComparison.OrdinalIgnoreCase)) ?? name;

        void Declare(string name, TType type, object value)
        {
            if (vars.ContainsKey(name)) throw new TdsException($"The variable name '{name}' has already been declared. Variable names must be unique within a query batch or stored procedure.", 134);
            vars[name] = new Var { Type = type, Value = type.ToStore(value) };
        }

        void Assign(string name, object value)
        {
            if (!vars.TryGetValue(name, out var v)) throw new TdsException($"Must declare the scalar variable \"{name}\".", 137);
            v.Value = v.Type.ToStore(value);
        }

        // ---- SQLite commands ----

        SqliteCommand Command(string sql, IEnumerable<string> used)
        {
            var cmd = Db.CreateCommand();
            cmd.CommandText = sql;
            cmd.CommandTimeout = 0;
            foreach (var n in used ?? Enumerable.Empty<string>())
            {
                object v = n.ToUpperInvariant() switch
                {
                    "@@ROWCOUNT" => rowCount, "@@TRANCOUNT" => (long)tranCount,
                    _ => vars[n].Value,
                };
                var pn = n.ToUpperInvariant() switch { "@@ROWCOUNT" => "@__rowcount", "@@TRANCOUNT" => "@__trancount", _ => n };
                cmd.Parameters.AddWithValue(pn, v ?? DBNull.Value);
            }
            return cmd;
        }

        void Exec(string sql)
        {
            using var cmd = Command(sql, null);
            cmd.ExecuteNonQuery();
        }

        List<string> Strings(string sql)
        {
            using var cmd = Command(sql, null);
            using var rd = cmd.ExecuteReader();
            var l = new List<string>();
            while (rd.Read()) l.Add(rd.GetString(0));
            return l;
        }

        object Scalar(string sql, IEnumerable<string> used)
        {
            using var cmd = Command(sql, used);
            var v = cmd.ExecuteScalar();
            return v is DBNull ? null : v;
        }

        // ---- errors ----

        void Error(Exception e, int line = 1)
        {
            var (number, text) = e switch
            {
                TdsException t => (t.Number, t.Message),
                SqliteException q => Map(q),
                _ => (50000, e.Message),
            };
            w.Message(true, number, text, ServerName, line);
        }

        static (int, string) Map(SqliteException q)
        {
            var m = Regex.Replace(q.Message, @"^SQLite Error \d+: '(.*)'\.?$", "$1", RegexOptions.Singleline);
            Match x;
            if ((x = Regex.Match(m, @"no such table: (?:\w+\.)?(.+)$")).Success) return (208, $"Invalid object name '{x.Groups[1].Value}'.");
            if ((x = Regex.Match(m, @"no such column: (.+)$")).Success) return (207, $"Invalid column name '{x.Groups[1].Value.Split('.').Last()}'.");
            if ((x = Regex.Match(m, @"UNIQUE constraint failed: (.+)$")).Success) return (2627, $"Violation of PRIMARY KEY or UNIQUE constraint. Cannot insert duplicate key ({x.Groups[1].Value}).");
            if ((x = Regex.Match(m, @"NOT NULL constraint failed: (.+)$")).Success) return (515, $"Cannot insert the value NULL into column '{x.Groups[1].Value}'; column does not allow nulls.");
            if ((x = Regex.Match(m, @"table (.+) already exists")).Success) return (2714, $"There is already an object named '{x.Groups[1].Value.Trim('\"')}' in the database.");
            return (50000, m);
        }
    }
}
