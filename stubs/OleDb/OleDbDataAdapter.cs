// Stand-in for System.Data.OleDb.OleDbDataAdapter and OleDbCommandBuilder on the
// System.Data.Common base classes (Fill through the stand-in's reader, Update through its commands).
using System;
using System.Data;
using System.Data.Common;

public class OleDbDataAdapter : DbDataAdapter
{
    public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection)
    {
        SelectCommand = new OleDb.OleDbCommand(selectCommandText, selectConnection);
    }
    public OleDbDataAdapter(string selectCommandText, string selectConnectionString)
        : this(selectCommandText, new OleDb.OleDbConnection(selectConnectionString)) { }

    /// <summary>
    /// Passes the base RowUpdatingEventArgs, where the library's event passes
    /// OleDbRowUpdatingEventArgs.
    /// </summary>
    public event EventHandler<RowUpdatingEventArgs> RowUpdating;

    protected override void OnRowUpdating(RowUpdatingEventArgs value)
    {
        RowUpdating?.Invoke(this, value);
    }
}

public class OleDbCommandBuilder : DbCommandBuilder
{
    public OleDbCommandBuilder() : this(null) { }

    public OleDbCommandBuilder(OleDbDataAdapter adapter)
    {
        QuotePrefix = "[";
        QuoteSuffix = "]";
        DataAdapter = adapter;
    }

    /// <summary>
    /// Does nothing in this stub; the library's builder sets each parameter's OleDbType, precision
    /// and scale from the schema row.
    /// </summary>
    protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause) { }
    protected override string GetParameterName(int parameterOrdinal) { return "p" + parameterOrdinal; }
    protected override string GetParameterName(string parameterName) { return parameterName; }
    protected override string GetParameterPlaceholder(int parameterOrdinal) { return "?"; }

    protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
    {
        var a = (OleDbDataAdapter)adapter;
        if (a == DataAdapter) a.RowUpdating -= Handler; else a.RowUpdating += Handler;
    }

    private void Handler(object sender, RowUpdatingEventArgs e) { RowUpdatingHandler(e); }
}
