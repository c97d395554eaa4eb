// Part of the Jet OLE DB stand-in: Jet type names of a SQLite column, and the value forms passed
// between the callers and SQLite (dates are kept as "yyyy/MM/dd HH:mm:ss" text).
using System;
using System.Globalization;

internal static class JetTypes
{
    internal const string DateFormat = "yyyy/MM/dd HH:mm:ss";

    private static readonly string[] DateForms =
    {
        "yyyy/MM/dd HH:mm:ss", "yyyy/M/d H:mm:ss", "yyyy/MM/dd H:mm:ss", "yyyy/MM/dd HH:mm", "yyyy/M/d H:mm",
        "yyyy/MM/dd", "yyyy/M/d", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss",
        "yyyy-MM-dd", "yyyyMMddHHmmss", "yyyyMMdd", "M/d/yyyy H:mm:ss", "MM/dd/yyyy HH:mm:ss", "M/d/yyyy",
    };

    internal static OleDbType OleDbTypeOf(string declared)
    {
        string t = declared.ToUpperInvariant();
        int p = t.IndexOf('(');
        if (p >= 0) t = t.Substring(0, p);
        t = t.Trim();
        if (t.Contains("DATE") || t.Contains("TIME")) return OleDbType.Date;
        switch (t)
        {
            case "SMALLINT": case "SHORT": return OleDbType.SmallInt;
            case "INT": case "INTEGER": case "LONG": case "COUNTER": return OleDbType.Integer;
            case "SINGLE": case "REAL": return OleDbType.Single;
            case "DOUBLE": case "FLOAT": return OleDbType.Double;
            case "CURRENCY": case "MONEY": return OleDbType.Currency;
            case "BIT": case "YESNO": case "BOOLEAN": case "LOGICAL": return OleDbType.Boolean;
            case "DECIMAL": case "NUMERIC": return OleDbType.Numeric;
        }
        return OleDbType.WChar;
    }

    internal static object ToSqlite(object value)
    {
        if (value == null) return DBNull.Value;
        if (value is DateTime) return ((DateTime)value).ToString(DateFormat, CultureInfo.InvariantCulture);
        if (value is bool) return (bool)value ? -1 : 0;
        return value;
    }

    internal static DateTime? ToDate(object value)
    {
        if (value is DateTime) return (DateTime)value;
        var s = value as string;
        if (s == null) return null;
        DateTime d;
        if (DateTime.TryParseExact(s.Trim(), DateForms, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
        if (DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) return d;
        return null;
    }
}
