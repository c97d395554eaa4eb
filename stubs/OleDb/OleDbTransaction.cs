// Stand-in for System.Data.OleDb.OleDbTransaction over a SQLite transaction.
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

public class OleDbTransaction : DbTransaction
{
    private readonly OleDbConnection _connection;
    internal SqliteTransaction Inner;

    internal OleDbTransaction(OleDbConnection connection, SqliteTransaction inner) { _connection = connection; Inner = inner; }

    public new OleDbConnection Connection { get { return Inner == null ? null : _connection; } }
    protected override DbConnection DbConnection { get { return Connection; } }
    public override IsolationLevel IsolationLevel { get { return IsolationLevel.ReadCommitted; } }

    public override void Commit() { End().Commit(); }
    public override void Rollback() { End().Rollback(); }

    private SqliteTransaction End()
    {
        if (Inner == null) throw new System.InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.");
        var t = Inner;
        Inner = null;
        if (_connection.CurrentTransaction == this) _connection.CurrentTransaction = null;
        return t;
    }
}
