// Stand-in for System.Data.OleDb.OleDbParameter / OleDbParameterCollection / OleDbType: the values
// are bound by position, as OLE DB does.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;

// The codes are also the DATA_TYPE of GetOleDbSchemaTable(Columns).
public enum OleDbType
{
    SmallInt = 2, Integer = 3, Single = 4, Double = 5, Currency = 6, Date = 7, Boolean = 11, WChar = 130, Numeric = 131, VarWChar = 202,
}

public class OleDbParameter : DbParameter
{
    internal OleDbParameter() { }
    internal OleDbParameter(string name, object value) { ParameterName = name; Value = value; }
    internal OleDbParameter(string name, OleDbType dataType) { ParameterName = name; OleDbType = dataType; }

    /// <summary>
    /// OleDbType and DbType are kept apart in this stub; the library changes each one when the
    /// other is set.
    /// </summary>
    public OleDbType OleDbType { get; set; }
    public override DbType DbType { get; set; } = DbType.String;
    public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
    public override bool IsNullable { get; set; }
    public override string ParameterName { get; set; } = "";
    public override int Size { get; set; }
    public override string SourceColumn { get; set; } = "";
    public override bool SourceColumnNullMapping { get; set; }
    public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;
    public override object Value { get; set; }
    public override void ResetDbType() { DbType = DbType.String; }
}

public class OleDbParameterCollection : DbParameterCollection
{
    private readonly List<OleDbParameter> _items = new List<OleDbParameter>();

    public OleDbParameter Add(string parameterName, OleDbType oleDbType)
    {
        return Add(new OleDbParameter(parameterName, oleDbType));
    }
    private OleDbParameter Add(OleDbParameter value) { _items.Add(value); return value; }
    public OleDbParameter AddWithValue(string parameterName, object value) { return Add(new OleDbParameter(parameterName, value)); }
    internal OleDbParameter Item(int index) { return _items[index]; }

    public override int Count { get { return _items.Count; } }
    public override object SyncRoot { get { return _items; } }
    /// <summary>
    /// Adds the parameter as given, where the library's collection refuses a parameter already held
    /// by a collection and names an unnamed one "Parameter" plus its index.
    /// </summary>
    public override int Add(object value) { _items.Add((OleDbParameter)value); return _items.Count - 1; }
    public override void AddRange(Array values) { foreach (var v in values) Add(v); }
    public override void Clear() { _items.Clear(); }
    public override bool Contains(object value) { return _items.Contains(value as OleDbParameter); }
    public override bool Contains(string value) { return IndexOf(value) >= 0; }
    public override void CopyTo(Array array, int index) { ((ICollection)_items).CopyTo(array, index); }
    public override IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
    public override int IndexOf(object value) { return _items.IndexOf(value as OleDbParameter); }
    public override int IndexOf(string parameterName) { return _items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase)); }
    public override void Insert(int index, object value) { _items.Insert(index, (OleDbParameter)value); }
    public override void Remove(object value) { _items.Remove(value as OleDbParameter); }
    public override void RemoveAt(int index) { _items.RemoveAt(index); }
    public override void RemoveAt(string parameterName) { _items.RemoveAt(IndexOf(parameterName)); }
    protected override DbParameter GetParameter(int index) { return _items[index]; }
    protected override DbParameter GetParameter(string parameterName) { return _items[IndexOf(parameterName)]; }
    protected override void SetParameter(int index, DbParameter value) { _items[index] = (OleDbParameter)value; }
    protected override void SetParameter(string parameterName, DbParameter value) { _items[IndexOf(parameterName)] = (OleDbParameter)value; }
}
