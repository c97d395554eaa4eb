// Part of the Jet OLE DB stand-in: the Jet / VBA functions that the project's SQL calls and SQLite
// lacks, registered as SQLite functions (Format, Mid, Right, CStr, CDate, Fix, Int, Round, Sgn, Switch,
// IsNull, JETDATE for the date columns, and the "+" / "&" of Jet as JETADD / JETCAT).
using System;
using System.Globalization;
using System.Linq;
using System.Text;
using Mono.Data.Sqlite;

internal static class JetFunctions
{
    private static bool _registered;

    internal static void Register()
    {
        if (_registered) return;
        _registered = true;
        foreach (var t in typeof(JetFunctions).GetNestedTypes(System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public))
            if (typeof(SqliteFunction).IsAssignableFrom(t)) SqliteFunction.RegisterFunction(t);
    }

    private static bool IsNull(object v) { return v == null || v is DBNull; }

    internal static string Text(object v)
    {
        if (v is double) return ((double)v).ToString("G15", CultureInfo.InvariantCulture);
        if (v is byte[]) return Encoding.UTF8.GetString((byte[])v);
        return Convert.ToString(v, CultureInfo.InvariantCulture);
    }

    private static bool TryNumber(object v, out double d)
    {
        if (v is long || v is int || v is double) { d = Convert.ToDouble(v, CultureInfo.InvariantCulture); return true; }
        return double.TryParse(Text(v), NumberStyles.Float, CultureInfo.InvariantCulture, out d);
    }

    private static bool IsInteger(object v)
    {
        if (v is long || v is int) return true;
        var s = v as string;
        return s != null && s.Length > 0 && s.Length < 29 && s.TrimStart('-').Length > 0 && s.TrimStart('-').All(char.IsDigit);
    }

    private static object Number(double d)
    {
        if (d == Math.Floor(d) && Math.Abs(d) < 9e18) return (long)d;
        return d;
    }

    private static bool Truth(object v)
    {
        double d;
        return !IsNull(v) && TryNumber(v, out d) && d != 0;
    }

    [SqliteFunction(Name = "JETADD", Arguments = 2, FuncType = FunctionType.Scalar)]
    private class JetAdd : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            if (IsNull(a[0]) || IsNull(a[1])) return null;
            if (a[0] is string && a[1] is string && !(IsInteger(a[0]) && IsInteger(a[1]) && (((string)a[0]).Length > 18 || ((string)a[1]).Length > 18)))
                return (string)a[0] + (string)a[1];
            decimal p, q;
            if (IsInteger(a[0]) && IsInteger(a[1]) && decimal.TryParse(Text(a[0]), NumberStyles.Integer, CultureInfo.InvariantCulture, out p)
                && decimal.TryParse(Text(a[1]), NumberStyles.Integer, CultureInfo.InvariantCulture, out q))
            {
                decimal r = p + q;
                return r >= long.MinValue && r <= long.MaxValue ? (object)(long)r : r.ToString(CultureInfo.InvariantCulture);
            }
            double x, y;
            if (TryNumber(a[0], out x) && TryNumber(a[1], out y)) return Number(x + y);
            return Text(a[0]) + Text(a[1]);
        }
    }

    [SqliteFunction(Name = "JETCAT", Arguments = 2, FuncType = FunctionType.Scalar)]
    private class JetCat : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            if (IsNull(a[0]) && IsNull(a[1])) return null;
            return (IsNull(a[0]) ? "" : Text(a[0])) + (IsNull(a[1]) ? "" : Text(a[1]));
        }
    }

    [SqliteFunction(Name = "JET_ISNULL", Arguments = 1, FuncType = FunctionType.Scalar)]
    private class JetIsNull : SqliteFunction
    {
        public override object Invoke(object[] a) { return IsNull(a[0]) ? -1L : 0L; }
    }

    [SqliteFunction(Name = "MID", Arguments = -1, FuncType = FunctionType.Scalar)]
    private class Mid : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            if (IsNull(a[0])) return null;
            string s = Text(a[0]);
            int start = Convert.ToInt32(a[1]) - 1;
            if (start >= s.Length) return "";
            int len = a.Length > 2 ? Convert.ToInt32(a[2]) : s.Length;
            return s.Substring(start, Math.Min(len, s.Length - start));
        }
    }

    [SqliteFunction(Name = "JET_RIGHT", Arguments = 2, FuncType = FunctionType.Scalar)]
    private class Right : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            if (IsNull(a[0])) return null;
            string s = Text(a[0]);
            int n = Convert.ToInt32(a[1]);
            return n >= s.Length ? s : s.Substring(s.Length - n);
        }
    }

    [SqliteFunction(Name = "CSTR", Arguments = 1, FuncType = FunctionType.Scalar)]
    private class CStr : SqliteFunction
    {
        public override object Invoke(object[] a) { return IsNull(a[0]) ? null : Text(a[0]); }
    }

    [SqliteFunction(Name = "CDATE", Arguments = 1, FuncType = FunctionType.Scalar)]
    private class CDate : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            var d = IsNull(a[0]) ? null : JetTypes.ToDate(Text(a[0]));
            if (d == null) throw new FormatException("Data type mismatch in criteria expression.");
            return d.Value.ToString(JetTypes.DateFormat, CultureInfo.InvariantCulture);
        }
    }

    [SqliteFunction(Name = "JETDATE", Arguments = 1, FuncType = FunctionType.Scalar)]
    private class JetDate : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            var d = a[0] is string ? JetTypes.ToDate((string)a[0]) : null;
            return d == null ? a[0] : d.Value.ToString(JetTypes.DateFormat, CultureInfo.InvariantCulture);
        }
    }

    [SqliteFunction(Name = "FIX", Arguments = 1, FuncType = FunctionType.Scalar)]
    private class Fix : SqliteFunction
    {
        public override object Invoke(object[] a) { double d; return IsNull(a[0]) || !TryNumber(a[0], out d) ? null : Number(Math.Truncate(d)); }
    }

    [SqliteFunction(Name = "INT", Arguments = 1, FuncType = FunctionType.Scalar)]
    private class Int : SqliteFunction
    {
        public override object Invoke(object[] a) { double d; return IsNull(a[0]) || !TryNumber(a[0], out d) ? null : Number(Math.Floor(d)); }
    }

    // VBA Round rounds halves to even.
    [SqliteFunction(Name = "ROUND", Arguments = -1, FuncType = FunctionType.Scalar)]
    private class Round : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            double d;
            if (IsNull(a[0]) || !TryNumber(a[0], out d)) return null;
            double r = Math.Round(d, a.Length > 1 ? Convert.ToInt32(a[1]) : 0, MidpointRounding.ToEven);
            return a.Length > 1 ? (object)r : Number(r);
        }
    }

    [SqliteFunction(Name = "SGN", Arguments = 1, FuncType = FunctionType.Scalar)]
    private class Sgn : SqliteFunction
    {
        public override object Invoke(object[] a) { double d; return IsNull(a[0]) || !TryNumber(a[0], out d) ? null : (object)(long)Math.Sign(d); }
    }

    [SqliteFunction(Name = "SWITCH", Arguments = -1, FuncType = FunctionType.Scalar)]
    private class Switch : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            for (int i = 0; i + 1 < a.Length; i += 2) if (Truth(a[i])) return a[i + 1];
            return null;
        }
    }

    [SqliteFunction(Name = "FORMAT", Arguments = 2, FuncType = FunctionType.Scalar)]
    private class Format : SqliteFunction
    {
        public override object Invoke(object[] a) { return IsNull(a[0]) ? null : FormatValue(a[0], Text(a[1])); }
    }

    // VBA Format: date patterns (y m d h n s, any case; m after h or before s is minutes) or
    // number patterns (0 # , . and literal characters).
    internal static string FormatValue(object v, string pattern)
    {
        // VBA's named formats such as "Short Date" or "Percent" get no meaning here: any pattern
        // holding one of these letters is read as a date pattern, and other letters become
        // literals.
        bool datePattern = pattern.IndexOfAny("yYdDhHnNsSmM".ToCharArray()) >= 0;
        if (datePattern)
        {
            DateTime? d = v is string ? JetTypes.ToDate((string)v) : null;
            double oa;
            if (d == null && TryNumber(v, out oa)) d = DateTime.FromOADate(oa);
            return d == null ? Text(v) : d.Value.ToString(DotNetDatePattern(pattern), CultureInfo.InvariantCulture);
        }
        double n;
        if (!TryNumber(v, out n)) return Text(v);
        return n.ToString(pattern, CultureInfo.InvariantCulture);
    }

    private static string DotNetDatePattern(string p)
    {
        var sb = new StringBuilder();
        char prevToken = ' ';
        for (int i = 0; i < p.Length;)
        {
            char c = char.ToLowerInvariant(p[i]);
            int j = i;
            while (j < p.Length && char.ToLowerInvariant(p[j]) == c) j++;
            int len = j - i;
            switch (c)
            {
                // A single y is the day of the year in VBA, but this stub turns it into a
                // two-digit year.
                case 'y': sb.Append(len >= 3 ? "yyyy" : "yy"); break;
                // VBA reads ddddd and dddddd as the short and long date, but this stub caps the
                // run at dddd, the day name.
                case 'd': sb.Append('d', Math.Min(len, 4)); break;
                case 'h': sb.Append('H', Math.Min(len, 2)); break;
                case 'n': sb.Append('m', Math.Min(len, 2)); break;
                case 's': sb.Append('s', Math.Min(len, 2)); break;
                case 'm':
                    bool minute = prevToken == 'h' || NextToken(p, j) == 's';
                    sb.Append(minute ? 'm' : 'M', Math.Min(len, minute ? 2 : 4));
                    break;
                default:
                    // Letters with no case above are quoted as literals, so q, w and ww come out
                    // as those letters instead of the quarter, weekday and week VBA gives.
                    sb.Append(char.IsLetter(c) ? "'" + p.Substring(i, len) + "'" : p.Substring(i, len).Replace("\\", "\\\\"));
                    break;
            }
            if ("ydhnsm".IndexOf(c) >= 0) prevToken = c;
            i = j;
        }
        return sb.ToString();
    }

    private static char NextToken(string p, int from)
    {
        for (int i = from; i < p.Length; i++)
        {
            char c = char.ToLowerInvariant(p[i]);
            if ("ydhnsm".IndexOf(c) >= 0) return c;
        }
        return ' ';
    }
}
