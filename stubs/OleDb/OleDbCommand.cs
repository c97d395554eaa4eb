// Stand-in for System.Data.OleDb.OleDbCommand: the Jet SQL is translated (JetSql) and run on the
// connection's SQLite database. Parameters are positional (? or @name markers), as in OLE DB.
using System;
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

public class OleDbCommand : DbCommand
{
    private OleDbConnection _connection;
    private OleDbTransaction _transaction;
    private readonly OleDbParameterCollection _parameters = new OleDbParameterCollection();

    internal OleDbCommand(string cmdText, OleDbConnection connection) { CommandText = cmdText; _connection = connection; }

    public override string CommandText { get; set; }
    /// <summary>
    /// The timeout is never handed to SQLite, so it has no effect here, whereas OleDbCommand passes
    /// it to the provider.
    /// </summary>
    public override int CommandTimeout { get; set; } = 30;
    /// <summary>
    /// The command type is never read and the text always runs as SQL, whereas OleDbCommand handles
    /// StoredProcedure and TableDirect itself.
    /// </summary>
    public override CommandType CommandType { get; set; } = CommandType.Text;
    public override bool DesignTimeVisible { get; set; }
    public override UpdateRowSource UpdatedRowSource { get; set; }

    public new OleDbConnection Connection { get { return _connection; } set { _connection = value; } }
    protected override DbConnection DbConnection { get { return _connection; } set { _connection = (OleDbConnection)value; } }
    public new OleDbTransaction Transaction { get { return _transaction; } set { _transaction = value; } }
    protected override DbTransaction DbTransaction { get { return _transaction; } set { _transaction = (OleDbTransaction)value; } }
    public new OleDbParameterCollection Parameters { get { return _parameters; } }
    protected override DbParameterCollection DbParameterCollection { get { return _parameters; } }

    /// <summary>
    /// Both do nothing here, whereas OleDbCommand asks the provider to cancel or prepare the
    /// command.
    /// </summary>
    public override void Cancel() { }
    public override void Prepare() { }
    protected override DbParameter CreateDbParameter() { return new OleDbParameter(); }

    private SqliteCommand Build()
    {
        if (_connection == null) throw new InvalidOperationException("ExecuteReader: Connection property has not been initialized.");
        var con = _connection.OpenInner();
        // As in OLE DB, a command must carry the connection's pending transaction.
        if (_connection.CurrentTransaction != null && _transaction != _connection.CurrentTransaction)
            throw new InvalidOperationException("Execute requires the command to have a transaction object when the connection assigned to the command is in a pending local transaction.");
        int markers;
        string sql = JetSql.Translate(CommandText, out markers);
        if (markers > _parameters.Count) throw new OleDb.OleDbException("No value given for one or more required parameters.", null);
        var cmd = new SqliteCommand(sql, con);
        if (_connection.CurrentTransaction != null) cmd.Transaction = _connection.CurrentTransaction.Inner;
        for (int i = 0; i < markers; i++)
            cmd.Parameters.Add(new SqliteParameter("@p" + i, JetTypes.ToSqlite(_parameters.Item(i).Value)));
        return cmd;
    }

    public override int ExecuteNonQuery()
    {
        using (var cmd = Build())
        {
            try { return cmd.ExecuteNonQuery(); }
            catch (SqliteException ex) { throw OleDb.OleDbException.From(ex); }
        }
    }

    public override object ExecuteScalar()
    {
        using (var r = ExecuteReader())
            return r.Read() && r.FieldCount > 0 ? r.GetValue(0) : null;
    }

    public new OleDbDataReader ExecuteReader() { return (OleDbDataReader)ExecuteDbDataReader(CommandBehavior.Default); }

    protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
    {
        var cmd = Build();
        try
        {
            return new OleDb.OleDbDataReader(cmd.ExecuteReader(behavior & ~CommandBehavior.CloseConnection), cmd,
                (behavior & CommandBehavior.CloseConnection) != 0 ? _connection : null);
        }
        catch (SqliteException ex) { cmd.Dispose(); throw OleDb.OleDbException.From(ex); }
    }
}
