// Stand-in for System.Data.OleDb.OleDbConnection (the Jet / SQL Server OLE DB providers are not
// here). Declared in the global namespace so that files with "Imports System.Data.OleDb" bind to it.
// Each .mdb path is one SQLite database file; a database without tables gets the schema file
// <name>.sql that lies beside it. "Provider=SQLOLEDB..." opens the file named by the
// OLEDB_SQLSERVER_FILE environment variable.
// Jet lets the connections of one program write one .mdb side by side (the IT1 parts write through two
// sessions on one file inside a transaction); SQLite has one writer per file. So the connections to one
// file in a process share one SQLite connection, and a transaction begun while another connection's is
// open is a savepoint inside it.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.IO;
using System.Linq;
using Mono.Data.Sqlite;

public class OleDbConnection : DbConnection
{
    public const string SqlServerSetting = "OLEDB_SQLSERVER_FILE";

    private string _connectionString = "";
    internal SqliteConnection Inner;
    internal OleDbTransaction CurrentTransaction;
    private string _file = "";
    private sealed class SharedFile { public SqliteConnection Con; public int Refs; public int Open; }
    private static readonly Dictionary<string, SharedFile> Files = new Dictionary<string, SharedFile>();
    private static int _savepoints;
    private SharedFile _shared;

    static OleDbConnection() { JetFunctions.Register(); }

    public OleDbConnection() { }
    public OleDbConnection(string connectionString) { _connectionString = connectionString ?? ""; }

    public override string ConnectionString
    {
        get { return _connectionString; }
        set { _connectionString = value ?? ""; }
    }

    public override string Database { get { return Path.GetFileNameWithoutExtension(_file); } }
    public override string DataSource { get { return GetKey("Data Source") ?? ""; } }
    /// <summary>
    /// This is a fixed value here, whereas OleDbConnection reports the version that the provider
    /// gives.
    /// </summary>
    public override string ServerVersion { get { return "04.00.0000"; } }
    public override ConnectionState State
    {
        get { return Inner != null && Inner.State == ConnectionState.Open ? ConnectionState.Open : ConnectionState.Closed; }
    }

    public override void ChangeDatabase(string databaseName) { throw new NotSupportedException(); }

    private string GetKey(string key)
    {
        foreach (var part in _connectionString.Split(';'))
        {
            int eq = part.IndexOf('=');
            if (eq > 0 && string.Equals(part.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase))
                return part.Substring(eq + 1).Trim().Trim('"');
        }
        return null;
    }

    public override void Open()
    {
        if (State == ConnectionState.Open) throw new InvalidOperationException("The connection is already open.");
        string provider = GetKey("Provider") ?? "";
        string path;
        if (provider.StartsWith("SQLOLEDB", StringComparison.OrdinalIgnoreCase))
        {
            path = Environment.GetEnvironmentVariable(SqlServerSetting);
            if (string.IsNullOrEmpty(path))
                throw new OleDb.OleDbException("SQL Server does not exist on this machine: set " + SqlServerSetting + " to a database file.", null);
        }
        else
        {
            path = GetKey("Data Source");
            // Jet also takes a bare path as the connection string.
            if (path == null && _connectionString.IndexOf('=') < 0) path = _connectionString.Trim();
            if (string.IsNullOrEmpty(path)) throw new OleDb.OleDbException("No database file is given in the connection string.", null);
        }
        _file = ResolvePath(path);
        string schema = ResolvePath(Path.Combine(Path.GetDirectoryName(_file), Path.GetFileNameWithoutExtension(_file) + ".sql"));
        bool hasSchema = File.Exists(schema);
        if (!File.Exists(_file) && !hasSchema)
            throw new OleDb.OleDbException("Could not find file '" + _file + "'.", null);
        lock (Files)
        {
            // A later connection to an open file takes the shared SQLite connection as it is. It
            // skips the schema and trigger setup and sees that connection's transaction state,
            // whereas a real OleDbConnection opens its own session.
            if (Files.TryGetValue(_file, out _shared))
            {
                _shared.Refs++;
                Inner = _shared.Con;
                OnStateChange(new StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open));
                return;
            }
        }
        try
        {
            var con = new SqliteConnection("Data Source=" + _file + ";Version=3;Default Timeout=5;Journal Mode=WAL");
            con.Open();
            Inner = con;
            using (var cmd = con.CreateCommand())
            {
                cmd.CommandText = "SELECT COUNT(*) FROM sqlite_master WHERE type = 'table'";
                if (Convert.ToInt64(cmd.ExecuteScalar()) == 0 && hasSchema)
                {
                    cmd.CommandText = File.ReadAllText(schema);
                    cmd.ExecuteNonQuery();
                }
            }
            AddDateTriggers(con);
            lock (Files) Files[_file] = _shared = new SharedFile { Con = con, Refs = 1 };
        }
        catch (SqliteException ex)
        {
            if (Inner != null) Inner.Dispose();
            Inner = null;
            throw OleDb.OleDbException.From(ex);
        }
        OnStateChange(new StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open));
    }

    // Jet turns the text written into a date column into a date; here the text is rewritten as
    // "yyyy/MM/dd HH:mm:ss" after each insert / update (connection-local triggers), so dates
    // compare and sort as dates whatever culture wrote them.
    private static void AddDateTriggers(SqliteConnection con)
    {
        var tables = new List<string>();
        using (var cmd = con.CreateCommand())
        {
            cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%'";
            using (var r = cmd.ExecuteReader()) while (r.Read()) tables.Add(r.GetString(0));
            foreach (var t in tables)
            {
                var cols = new List<string>();
                cmd.CommandText = "PRAGMA table_info(" + Quote(t) + ")";
                using (var r = cmd.ExecuteReader())
                    while (r.Read())
                        if (!r.IsDBNull(2) && JetTypes.OleDbTypeOf(r.GetString(2)) == OleDbType.Date) cols.Add(Quote(r.GetString(1)));
                if (cols.Count == 0) continue;
                string body = " BEGIN UPDATE " + Quote(t) + " SET " + string.Join(", ", cols.Select(c => c + " = JETDATE(" + c + ")")) +
                              " WHERE rowid = NEW.rowid; END";
                cmd.CommandText = "CREATE TEMP TRIGGER IF NOT EXISTS " + Quote("jetdate_i_" + t) + " AFTER INSERT ON main." + Quote(t) + body + ";" +
                                  "CREATE TEMP TRIGGER IF NOT EXISTS " + Quote("jetdate_u_" + t) + " AFTER UPDATE OF " + string.Join(", ", cols) +
                                  " ON main." + Quote(t) + body;
                cmd.ExecuteNonQuery();
            }
        }
    }

    private static string Quote(string name) { return "\"" + name.Replace("\"", "\"\"") + "\""; }

    // Backslashes become slashes, a relative path is taken from the current folder, and each
    // part of the path is matched without regard to case (quateRen.mdb / quateren.mdb).
    internal static string ResolvePath(string path)
    {
        path = path.Replace('\\', Path.DirectorySeparatorChar);
        path = Path.GetFullPath(path);
        string root = Path.GetPathRoot(path);
        string cur = root;
        foreach (var part in path.Substring(root.Length).Split(new[] { Path.DirectorySeparatorChar }, StringSplitOptions.RemoveEmptyEntries))
        {
            string next = Path.Combine(cur, part);
            if (!File.Exists(next) && !Directory.Exists(next) && Directory.Exists(cur))
            {
                string found = Directory.EnumerateFileSystemEntries(cur)
                    .FirstOrDefault(e => string.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase));
                if (found != null) next = found;
            }
            cur = next;
        }
        return cur;
    }

    public override void Close()
    {
        if (Inner == null) return;
        if (CurrentTransaction != null) CurrentTransaction.Rollback();
        lock (Files)
        {
            // The shared SQLite connection is disposed only when the last connection to the file
            // closes. An earlier Close just lowers the count.
            if (--_shared.Refs == 0)
            {
                Files.Remove(_file);
                Inner.Dispose();
            }
        }
        Inner = null;
        CurrentTransaction = null;
        OnStateChange(new StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed));
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing) Close();
        base.Dispose(disposing);
    }

    public new OleDbTransaction BeginTransaction() { return (OleDbTransaction)BeginDbTransaction(IsolationLevel.Unspecified); }

    /// <summary>
    /// The isolation level is ignored here, whereas OleDbConnection hands it to the provider.
    /// </summary>
    protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
    {
        if (Inner == null) throw new InvalidOperationException("The connection is closed.");
        if (CurrentTransaction != null) throw new InvalidOperationException("OleDbConnection does not support parallel transactions.");
        // Jet のように、書くまでは他の接続の書き込みを止めない (BEGIN DEFERRED)
        if (_shared.Open == 0)
            CurrentTransaction = new OleDb.OleDbTransaction(this, Inner.BeginTransaction(true), null);
        else
        {
            // While another connection to the file holds a transaction, this one becomes a
            // savepoint inside it. Commands from any connection to the file that have no
            // transaction also run inside that transaction, unlike separate Jet sessions.
            string savepoint = "jet" + System.Threading.Interlocked.Increment(ref _savepoints);
            Exec("SAVEPOINT " + savepoint);
            CurrentTransaction = new OleDb.OleDbTransaction(this, null, savepoint);
        }
        _shared.Open++;
        return CurrentTransaction;
    }

    // The end of a transaction of this connection (the whole transaction, or its savepoint inside another's).
    internal void EndTransaction(OleDbTransaction t, bool commit)
    {
        if (CurrentTransaction == t) CurrentTransaction = null;
        if (_shared.Open > 0) _shared.Open--;
        // A released savepoint's writes merge into the outer transaction, so a rollback by the
        // connection that began first also undoes them, whereas Jet sessions commit apart. Ending
        // the outer transaction resets the open count to zero.
        if (t.Savepoint == null)
        {
            if (commit) t.Inner.Commit(); else t.Inner.Rollback();
            _shared.Open = 0;
        }
        else
        {
            // A savepoint ended after the transaction it sat in (Jet commits them apart) is gone already.
            try { Exec(commit ? "RELEASE " + t.Savepoint : "ROLLBACK TO " + t.Savepoint + "; RELEASE " + t.Savepoint); }
            catch (SqliteException) { }
        }
    }

    private void Exec(string sql)
    {
        using (var cmd = Inner.CreateCommand()) { cmd.CommandText = sql; cmd.ExecuteNonQuery(); }
    }

    public new OleDbCommand CreateCommand() { return new OleDb.OleDbCommand("", this); }
    protected override DbCommand CreateDbCommand() { return CreateCommand(); }

    internal SqliteConnection OpenInner()
    {
        if (Inner == null) throw new InvalidOperationException("The connection is not open.");
        return Inner;
    }

    // Tables: TABLE_NAME, TABLE_TYPE (restriction 4 = type). Columns: TABLE_NAME, COLUMN_NAME,
    // ORDINAL_POSITION, DATA_TYPE (OleDbType code), CHARACTER_MAXIMUM_LENGTH, DESCRIPTION (the
    // "--" comment on the column's line in the schema) (restriction 3 = table name).
    public DataTable GetOleDbSchemaTable(Guid schema, object[] restrictions)
    {
        var con = OpenInner();
        var tables = new List<string[]>();
        using (var cmd = con.CreateCommand())
        {
            cmd.CommandText = "SELECT name, type, sql FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite_%' ORDER BY name";
            using (var r = cmd.ExecuteReader())
                while (r.Read()) tables.Add(new[] { r.GetString(0), r.GetString(1), r.IsDBNull(2) ? "" : r.GetString(2) });
        }
        string Restriction(int i) => restrictions != null && restrictions.Length > i && restrictions[i] != null && !(restrictions[i] is DBNull) ? restrictions[i].ToString() : null;
        var dt = new DataTable(schema == OleDbSchemaGuid.Columns ? "Columns" : "Tables");
        dt.Locale = System.Globalization.CultureInfo.InvariantCulture;
        // Only the Tables and Columns schemas are served here, and other schema Guids throw
        // NotSupportedException, whereas OleDbConnection serves whatever the provider supports.
        if (schema == OleDbSchemaGuid.Tables)
        {
            // Only five of the OLE DB TABLES rowset's columns are built, and TABLE_GUID,
            // TABLE_PROPID, DATE_CREATED and DATE_MODIFIED are absent. Catalog, schema and
            // description stay null, catalog and schema restrictions are ignored, and the type is
            // only TABLE or VIEW.
            foreach (var c in new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE", "DESCRIPTION" }) dt.Columns.Add(c, typeof(string));
            foreach (var t in tables)
            {
                string type = t[1] == "view" ? "VIEW" : "TABLE";
                if (Restriction(2) != null && !string.Equals(Restriction(2), t[0], StringComparison.OrdinalIgnoreCase)) continue;
                if (Restriction(3) != null && Restriction(3) != type) continue;
                dt.Rows.Add(null, null, t[0], type, null);
            }
        }
        else if (schema == OleDbSchemaGuid.Columns)
        {
            // Only eight of the OLE DB COLUMNS rowset's columns are built, so IS_NULLABLE,
            // COLUMN_DEFAULT, NUMERIC_PRECISION and the others are absent. DATA_TYPE comes only
            // from the declared type name.
            dt.Columns.Add("TABLE_CATALOG", typeof(string));
            dt.Columns.Add("TABLE_SCHEMA", typeof(string));
            dt.Columns.Add("TABLE_NAME", typeof(string));
            dt.Columns.Add("COLUMN_NAME", typeof(string));
            dt.Columns.Add("ORDINAL_POSITION", typeof(long));
            dt.Columns.Add("DATA_TYPE", typeof(int));
            dt.Columns.Add("CHARACTER_MAXIMUM_LENGTH", typeof(long));
            dt.Columns.Add("DESCRIPTION", typeof(string));
            foreach (var t in tables)
            {
                if (Restriction(2) != null && !string.Equals(Restriction(2), t[0], StringComparison.OrdinalIgnoreCase)) continue;
                var descriptions = ColumnDescriptions(t[2]);
                using (var cmd = con.CreateCommand())
                {
                    cmd.CommandText = "PRAGMA table_info(" + Quote(t[0]) + ")";
                    using (var r = cmd.ExecuteReader())
                        while (r.Read())
                        {
                            string name = r.GetString(1);
                            string decl = r.IsDBNull(2) ? "" : r.GetString(2);
                            if (Restriction(3) != null && !string.Equals(Restriction(3), name, StringComparison.OrdinalIgnoreCase)) continue;
                            string desc;
                            descriptions.TryGetValue(name, out desc);
                            long? len = DeclaredLength(decl);
                            dt.Rows.Add(null, null, t[0], name, Convert.ToInt64(r.GetValue(0)) + 1, (int)JetTypes.OleDbTypeOf(decl),
                                len.HasValue ? (object)len.Value : DBNull.Value, (object)desc ?? DBNull.Value);
                        }
                }
            }
        }
        else throw new NotSupportedException("Schema " + schema + " is not served by the stand-in.");
        return dt;
    }

    private static long? DeclaredLength(string decl)
    {
        int p = decl.IndexOf('(');
        long n;
        if (JetTypes.OleDbTypeOf(decl) == OleDbType.WChar)
            return p > 0 && long.TryParse(decl.Substring(p + 1).TrimEnd(')', ' '), out n) ? n : 255;
        return null;
    }

    // "NAME TYPE, -- description" lines of the CREATE TABLE text kept by SQLite.
    private static Dictionary<string, string> ColumnDescriptions(string createSql)
    {
        var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        foreach (var line in createSql.Split('\n'))
        {
            int c = line.IndexOf("--", StringComparison.Ordinal);
            if (c < 0) continue;
            string def = line.Substring(0, c).Trim().TrimStart('(', ',').Trim();
            if (def.StartsWith("CREATE", StringComparison.OrdinalIgnoreCase) || def.Length == 0) continue;
            string name = def.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries)[0].Trim('[', ']', '"');
            d[name] = line.Substring(c + 2).Trim();
        }
        return d;
    }
}
