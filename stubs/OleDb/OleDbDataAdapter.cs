// Stand-in for System.Data.OleDb.OleDbDataAdapter and OleDbCommandBuilder on the
// System.Data.Common base classes (Fill through the stand-in's reader, Update through its commands).
using System;
using System.Data;
using System.Data.Common;

public class OleDbDataAdapter : DbDataAdapter
{
    public OleDbDataAdapter() { }
    public OleDbDataAdapter(OleDbCommand selectCommand) { SelectCommand = selectCommand; }
    public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection)
    {
        SelectCommand = new OleDb.OleDbCommand(selectCommandText, selectConnection);
    }
    public OleDbDataAdapter(string selectCommandText, string selectConnectionString)
        : this(selectCommandText, new OleDb.OleDbConnection(selectConnectionString)) { }

    public new OleDbCommand SelectCommand { get { return (OleDbCommand)base.SelectCommand; } set { base.SelectCommand = value; } }
    public new OleDbCommand InsertCommand { get { return (OleDbCommand)base.InsertCommand; } set { base.InsertCommand = value; } }
    public new OleDbCommand UpdateCommand { get { return (OleDbCommand)base.UpdateCommand; } set { base.UpdateCommand = value; } }
    public new OleDbCommand DeleteCommand { get { return (OleDbCommand)base.DeleteCommand; } set { base.DeleteCommand = value; } }

    public event EventHandler<RowUpdatingEventArgs> RowUpdating;

    protected override void OnRowUpdating(RowUpdatingEventArgs value)
    {
        RowUpdating?.Invoke(this, value);
    }
}

public class OleDbCommandBuilder : DbCommandBuilder
{
    public OleDbCommandBuilder() { QuotePrefix = "["; QuoteSuffix = "]"; }
    public OleDbCommandBuilder(OleDbDataAdapter adapter) : this() { DataAdapter = adapter; }

    public new OleDbCommand GetInsertCommand() { return (OleDbCommand)base.GetInsertCommand(); }
    public new OleDbCommand GetUpdateCommand() { return (OleDbCommand)base.GetUpdateCommand(); }
    public new OleDbCommand GetDeleteCommand() { return (OleDbCommand)base.GetDeleteCommand(); }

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
