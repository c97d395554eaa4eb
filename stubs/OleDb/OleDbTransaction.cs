// Stand-in for System.Data.OleDb.OleDbTransaction over a SQLite transaction (or, when another connection
// to the same file has one open, a savepoint inside it).
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

public class OleDbTransaction : DbTransaction
{
    private readonly OleDbConnection _connection;
    internal SqliteTransaction Inner;
    internal readonly string Savepoint;
    private bool _done;

    internal OleDbTransaction(OleDbConnection connection, SqliteTransaction inner, string savepoint) { _connection = connection; Inner = inner; Savepoint = savepoint; }

    public new OleDbConnection Connection { get { return _done ? null : _connection; } }
    protected override DbConnection DbConnection { get { return Connection; } }
    /// <summary>
    /// Always ReadCommitted in this stub; the library reports the level the transaction was begun
    /// with.
    /// </summary>
    public override IsolationLevel IsolationLevel { get { return IsolationLevel.ReadCommitted; } }

    public override void Commit() { End(true); }
    public override void Rollback() { End(false); }

    private void End(bool commit)
    {
        if (_done) throw new System.InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.");
        _done = true;
        _connection.EndTransaction(this, commit);
    }
}
