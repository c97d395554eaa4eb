// Stand-in for System.Data.OleDb.OleDbDataReader over a SQLite reader. Columns declared as a date
// type come back as DateTime however the text was written (Jet stores dates, SQLite text), and a number
// written to one as the date it stands for, as Jet reads it.
using System;
using System.Collections;
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

public class OleDbDataReader : DbDataReader
{
    private readonly SqliteDataReader _inner;
    private readonly SqliteCommand _cmd;
    private readonly OleDbConnection _closeWith;

    internal OleDbDataReader(SqliteDataReader inner, SqliteCommand cmd, OleDbConnection closeWith)
    {
        _inner = inner; _cmd = cmd; _closeWith = closeWith;
    }

    public override int Depth { get { return 0; } }
    public override int FieldCount { get { return _inner.FieldCount; } }
    public override bool HasRows { get { return _inner.HasRows; } }
    public override bool IsClosed { get { return _inner.IsClosed; } }
    public override int RecordsAffected { get { return _inner.RecordsAffected; } }
    public override object this[int ordinal] { get { return GetValue(ordinal); } }
    public override object this[string name] { get { return GetValue(GetOrdinal(name)); } }

    public override void Close()
    {
        if (_inner.IsClosed) return;
        _inner.Close();
        _cmd.Dispose();
        if (_closeWith != null) _closeWith.Close();
    }

    public override bool Read() { return _inner.Read(); }
    public override bool NextResult() { return _inner.NextResult(); }
    public override string GetName(int ordinal) { return _inner.GetName(ordinal); }
    public override int GetOrdinal(string name) { return _inner.GetOrdinal(name); }
    /// <summary>
    /// Gives the type name SQLite has for the column, where the library's reader names OLE DB types
    /// such as DBTYPE_I4.
    /// </summary>
    public override string GetDataTypeName(int ordinal) { return _inner.GetDataTypeName(ordinal); }
    public override DataTable GetSchemaTable() { return _inner.GetSchemaTable(); }
    public override IEnumerator GetEnumerator() { return new DbEnumerator(this); }
    public override bool IsDBNull(int ordinal) { return _inner.IsDBNull(ordinal); }

    private bool IsDateColumn(int ordinal)
    {
        return JetTypes.OleDbTypeOf(_inner.GetDataTypeName(ordinal) ?? "") == OleDbType.Date;
    }

    public override Type GetFieldType(int ordinal)
    {
        return IsDateColumn(ordinal) ? typeof(DateTime) : _inner.GetFieldType(ordinal);
    }

    public override object GetValue(int ordinal)
    {
        if (_inner.IsDBNull(ordinal)) return DBNull.Value;
        if (IsDateColumn(ordinal))
        {
            string text;
            try { text = _inner.GetString(ordinal); }
            catch (InvalidCastException) { return DateTime.FromOADate(_inner.GetDouble(ordinal)); } // a number: Jet's days since 1899/12/30
            // Text that does not read as a date comes back as the string, where the library's
            // reader gives DateTime for every date column.
            return JetTypes.ToDate(text) ?? (object)text;
        }
        return _inner.GetValue(ordinal);
    }

    public override int GetValues(object[] values)
    {
        int n = Math.Min(values.Length, FieldCount);
        for (int i = 0; i < n; i++) values[i] = GetValue(i);
        return n;
    }

    /// <summary>
    /// The typed getters convert whatever GetValue returns, so a NULL reads as an empty string
    /// here; the library's getters throw when the value is not of the asked type.
    /// </summary>
    public override string GetString(int ordinal) { return Convert.ToString(GetValue(ordinal)); }
    public override bool GetBoolean(int ordinal) { return Convert.ToBoolean(GetValue(ordinal)); }
    public override byte GetByte(int ordinal) { return Convert.ToByte(GetValue(ordinal)); }
    public override char GetChar(int ordinal) { return Convert.ToChar(GetValue(ordinal)); }
    public override DateTime GetDateTime(int ordinal) { return Convert.ToDateTime(GetValue(ordinal)); }
    public override decimal GetDecimal(int ordinal) { return Convert.ToDecimal(GetValue(ordinal)); }
    public override double GetDouble(int ordinal) { return Convert.ToDouble(GetValue(ordinal)); }
    public override float GetFloat(int ordinal) { return Convert.ToSingle(GetValue(ordinal)); }
    public override Guid GetGuid(int ordinal) { return new Guid(GetString(ordinal)); }
    public override short GetInt16(int ordinal) { return Convert.ToInt16(GetValue(ordinal)); }
    public override int GetInt32(int ordinal) { return Convert.ToInt32(GetValue(ordinal)); }
    public override long GetInt64(int ordinal) { return Convert.ToInt64(GetValue(ordinal)); }
    public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) { return _inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length); }
    public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length) { return _inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length); }
}
