// Part of the Jet OLE DB stand-in: turns the Jet SQL that the project sends into SQLite SQL.
// Only what the project's SQL uses and SQLite lacks: "&" and string "+" (JETCAT / JETADD),
// IsNull() / Right() (keywords of SQLite), Now, DELETE t.* FROM ..., UPDATE t SET t.col / over inner
// joins, [T.COL], [SELECT ...]. AS x, #date# and "text" literals,
// True/False (-1/0), integers past 64 bits (Jet Decimal), and the ? / @name
// parameter markers (bound by position). The Jet functions themselves are in JetFunctions.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

internal static class JetSql
{
    private class Node
    {
        public char Kind;          // w space, s string, n number, i identifier, b [name], p parameter, o operator, g (group)
        public string Text;
        public List<Node> Children; // group contents, without the parentheses
    }

    private static readonly HashSet<string> Keywords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
    {
        "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "AS", "ON", "SET", "VALUES", "IN", "IS", "LIKE", "BETWEEN",
        "ORDER", "GROUP", "BY", "HAVING", "WHEN", "THEN", "ELSE", "END", "CASE", "DISTINCT", "ASC", "DESC", "UNION",
        "ALL", "INTO", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "INSERT", "UPDATE", "DELETE", "EXISTS", "ESCAPE",
    };

    internal static string Translate(string sql, out int markers)
    {
        int pos = 0, count = 0;
        var nodes = Parse(Tokenize(sql.TrimEnd(' ', '\t', '\r', '\n', ';'), ref count), ref pos);
        markers = count;
        Rewrite(nodes);
        UpdateJoin(nodes);
        return DeleteJoin(Flatten(nodes));
    }

    private static List<Node> Tokenize(string sql, ref int markers)
    {
        var list = new List<Node>();
        int i = 0, n = sql.Length;
        while (i < n)
        {
            char c = sql[i];
            int start = i;
            if (char.IsWhiteSpace(c))
            {
                while (i < n && char.IsWhiteSpace(sql[i])) i++;
                list.Add(new Node { Kind = 'w', Text = sql.Substring(start, i - start) });
            }
            else if (c == '\'' || c == '"')
            {
                var sb = new StringBuilder();
                i++;
                while (i < n)
                {
                    if (sql[i] == c) { if (i + 1 < n && sql[i + 1] == c) { sb.Append(c); i += 2; continue; } i++; break; }
                    sb.Append(sql[i++]);
                }
                list.Add(new Node { Kind = 's', Text = "'" + sb.ToString().Replace("'", "''") + "'" });
            }
            else if (c == '[' && DerivedTable(sql, i, out int close))
            {
                // Jet's "[SELECT ...]. AS x" is the subquery "(SELECT ...) AS x".
                list.Add(new Node { Kind = 'o', Text = "(" });
                list.AddRange(Tokenize(sql.Substring(i + 1, close - i - 1), ref markers));
                list.Add(new Node { Kind = 'o', Text = ")" });
                i = close + 2;
            }
            else if (c == '[')
            {
                while (i < n && sql[i] != ']') i++;
                i = Math.Min(i + 1, n);
                // Jet reads [T.COL] as column COL of table T.
                string name = sql.Substring(start, i - start);
                if (name.IndexOf('.') > 0 && name.IndexOf(' ') < 0) name = name.Replace(".", "].[");
                list.Add(new Node { Kind = 'b', Text = name });
            }
            else if (c == '#' && sql.IndexOf('#', i + 1) > i)
            {
                int end = sql.IndexOf('#', i + 1);
                string lit = sql.Substring(i + 1, end - i - 1);
                var d = JetTypes.ToDate(lit);
                string text = d == null ? lit : d.Value.ToString(JetTypes.DateFormat, CultureInfo.InvariantCulture);
                list.Add(new Node { Kind = 's', Text = "'" + text + "'" });
                i = end + 1;
            }
            else if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(sql[i + 1])))
            {
                while (i < n && (char.IsDigit(sql[i]) || sql[i] == '.')) i++;
                if (i + 1 < n && (sql[i] == 'E' || sql[i] == 'e') && (char.IsDigit(sql[i + 1]) || (i + 2 < n && (sql[i + 1] == '+' || sql[i + 1] == '-') && char.IsDigit(sql[i + 2]))))
                    for (i += 2; i < n && char.IsDigit(sql[i]); ) i++;
                string num = sql.Substring(start, i - start);
                // An integer too long for SQLite's 64 bits is a Jet Decimal: kept as its digits (JETADD adds them).
                if (num.Length > 18 && num.All(char.IsDigit)) num = "'" + num + "'";
                list.Add(new Node { Kind = 'n', Text = num });
                // Jet ends a number at a letter ("20240106AND" is 20240106 AND); SQLite needs the space.
                if (i < n && (char.IsLetter(sql[i]) || sql[i] == '_')) list.Add(new Node { Kind = 'w', Text = " " });
            }
            else if (c == '?' || (c == '@' && i + 1 < n && (char.IsLetter(sql[i + 1]) || sql[i + 1] == '_')))
            {
                i++;
                if (c == '@') while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_')) i++;
                list.Add(new Node { Kind = 'p', Text = "@p" + markers++ });
            }
            else if (char.IsLetter(c) || c == '_')
            {
                while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '$')) i++;
                string word = sql.Substring(start, i - start);
                if (word.Equals("TRUE", StringComparison.OrdinalIgnoreCase)) list.Add(new Node { Kind = 'n', Text = "-1" });
                else if (word.Equals("FALSE", StringComparison.OrdinalIgnoreCase)) list.Add(new Node { Kind = 'n', Text = "0" });
                else list.Add(new Node { Kind = 'i', Text = word });
            }
            else
            {
                string two = i + 1 < n ? sql.Substring(i, 2) : "";
                i += two == "<=" || two == ">=" || two == "<>" || two == "!=" || two == "||" ? 2 : 1;
                list.Add(new Node { Kind = 'o', Text = sql.Substring(start, i - start) });
            }
        }
        return list;
    }

    private static bool DerivedTable(string sql, int open, out int close)
    {
        close = -1;
        if (string.Compare(sql, open + 1, "SELECT ", 0, 7, StringComparison.OrdinalIgnoreCase) != 0) return false;
        int depth = 0;
        char quote = '\0';
        for (int i = open; i < sql.Length; i++)
        {
            char c = sql[i];
            if (quote != '\0') { if (c == quote) quote = '\0'; continue; }
            if (c == '\'' || c == '"') quote = c;
            else if (c == '[') depth++;
            else if (c == ']' && --depth == 0) { close = i; break; }
        }
        return close > 0 && close + 1 < sql.Length && sql[close + 1] == '.';
    }

    private static List<Node> Parse(List<Node> tokens, ref int pos)
    {
        var list = new List<Node>();
        while (pos < tokens.Count)
        {
            var t = tokens[pos++];
            if (t.Kind == 'o' && t.Text == "(") list.Add(new Node { Kind = 'g', Children = Parse(tokens, ref pos) });
            else if (t.Kind == 'o' && t.Text == ")") return list;
            else list.Add(t);
        }
        return list;
    }

    private static string Flatten(List<Node> nodes)
    {
        var sb = new StringBuilder();
        foreach (var x in nodes) sb.Append(x.Kind == 'g' ? "(" + Flatten(x.Children) + ")" : x.Text);
        return sb.ToString();
    }

    private static Node NextSolid(List<Node> nodes, int i)
    {
        for (int j = i + 1; j < nodes.Count; j++) if (nodes[j].Kind != 'w') return nodes[j];
        return null;
    }

    private static bool IsBoundary(List<Node> nodes, int i)
    {
        var x = nodes[i];
        switch (x.Kind)
        {
            case 'w': case 's': case 'n': case 'b': case 'p': case 'g': return false;
            case 'i':
                if (!Keywords.Contains(x.Text)) return false;
                var next = NextSolid(nodes, i);
                return !((x.Text.Equals("RIGHT", StringComparison.OrdinalIgnoreCase) || x.Text.Equals("LEFT", StringComparison.OrdinalIgnoreCase)) && next != null && next.Kind == 'g');
            default:
                return !(x.Text == "." || x.Text == "*" || x.Text == "/" || x.Text == "+" || x.Text == "-" || x.Text == "&");
        }
    }

    private static void Rewrite(List<Node> nodes)
    {
        for (int i = 0; i < nodes.Count; i++)
        {
            if (nodes[i].Kind == 'g') Rewrite(nodes[i].Children);
            // Function names that are keywords of SQLite.
            if ((Is(nodes[i], "IsNull") || Is(nodes[i], "Right")) && NextSolid(nodes, i)?.Kind == 'g')
                nodes[i].Text = "JET_" + nodes[i].Text.ToUpperInvariant();
            // Now, with or without parentheses (VBA allows both), as SQLite's own local time in the stand-in's date form:
            // a zero-argument SqliteFunction can't be called under Mono (its callback fails on an empty argument list).
            if (Is(nodes[i], "Now") && (i == 0 || nodes[i - 1].Text != "."))
            {
                var next = NextSolid(nodes, i);
                if (next == null || next.Kind != 'g' || next.Children.TrueForAll(c => c.Kind == 'w'))
                {
                    if (next != null && next.Kind == 'g') { next.Kind = 'w'; next.Text = ""; }
                    nodes[i].Text = "strftime('%Y/%m/%d %H:%M:%S','now','localtime')";
                }
            }
        }
        int at = 0, runStart = 0;
        while (at <= nodes.Count)
        {
            if (at < nodes.Count && !IsBoundary(nodes, at)) { at++; continue; }
            if (at > runStart) at = runStart + RewriteRun(nodes, runStart, at);
            runStart = ++at;
        }
    }

    // Rewrites one run of operands and + - & operators; returns the new node count of the run.
    private static int RewriteRun(List<Node> nodes, int start, int end)
    {
        var terms = new List<StringBuilder> { new StringBuilder() };
        var ops = new List<string>();
        bool afterOperand = false, concat = false;
        for (int i = start; i < end; i++)
        {
            var x = nodes[i];
            if (x.Kind == 'o' && (x.Text == "+" || x.Text == "-" || x.Text == "&") && afterOperand)
            {
                ops.Add(x.Text);
                concat |= x.Text != "-";
                terms.Add(new StringBuilder());
                afterOperand = false;
                continue;
            }
            terms[terms.Count - 1].Append(x.Kind == 'g' ? "(" + Flatten(x.Children) + ")" : x.Text);
            if (x.Kind != 'w') afterOperand = x.Kind != 'o' || x.Text == ")";
        }
        if (!concat) return end - start;
        string first = terms[0].ToString();
        string lead = first.Substring(0, first.Length - first.TrimStart().Length);
        string last = terms[terms.Count - 1].ToString();
        string trail = last.Substring(last.TrimEnd().Length);
        // "&" binds more loosely than "+" and "-" in Jet: a & b + c is a & (b + c).
        string acc = null, sum = first.Trim();
        for (int k = 0; k <= ops.Count; k++)
        {
            if (k == ops.Count || ops[k] == "&")
            {
                acc = acc == null ? sum : "JETCAT(" + acc + ", " + sum + ")";
                if (k < ops.Count) sum = terms[k + 1].ToString().Trim();
                continue;
            }
            string term = terms[k + 1].ToString().Trim();
            sum = ops[k] == "+" ? "JETADD(" + sum + ", " + term + ")" : "(" + sum + " - " + term + ")";
        }
        nodes.RemoveRange(start, end - start);
        nodes.Insert(start, new Node { Kind = 'n', Text = lead + acc + trail });
        return 1;
    }

    private static bool Is(Node x, string word)
    {
        return x != null && x.Kind == 'i' && x.Text.Equals(word, StringComparison.OrdinalIgnoreCase);
    }

    // Jet "UPDATE t SET t.a = 1" becomes "UPDATE t SET a = 1". Over joins:
    // "UPDATE (t INNER JOIN u ON c1) LEFT JOIN v ON c2 SET t.a = 1 WHERE w" becomes
    // "UPDATE t SET a = 1 WHERE rowid IN (SELECT t.rowid FROM (t INNER JOIN u ON c1) LEFT JOIN v ON c2 WHERE w)",
    // and when the new values come from the other tables (inner joins only)
    // "UPDATE t SET a = u.b WHERE ..." becomes "UPDATE t SET a = u.b FROM u, v WHERE (c1) AND (c2) AND (w)".
    private static void UpdateJoin(List<Node> nodes)
    {
        int first = nodes.FindIndex(x => x.Kind != 'w');
        if (first < 0 || !Is(nodes[first], "UPDATE")) return;
        int set = nodes.FindIndex(first, x => Is(x, "SET"));
        if (set < 0) return;
        var tables = new List<string>();
        var conds = new List<string>();
        var join = nodes.GetRange(first + 1, set - first - 1);
        bool outer = !JoinParts(join, tables, conds);
        if (tables.Count < 1) return;
        int where = nodes.FindIndex(set, x => Is(x, "WHERE"));
        var setPart = nodes.GetRange(set + 1, (where < 0 ? nodes.Count : where) - set - 1);
        string target = tables[0];
        int setLen = setPart.Count;
        bool lhs = true;
        for (int i = 0; i < setPart.Count; i++)
        {
            var x = setPart[i];
            if (x.Kind == 'w') continue;
            if (lhs && x.Kind == 'i' && x.Text.Equals(target, StringComparison.OrdinalIgnoreCase) && NextSolid(setPart, i)?.Text == ".")
            {
                int dot = setPart.IndexOf(NextSolid(setPart, i), i);
                setPart.RemoveRange(i, dot - i + 1);
                i--;
                continue;
            }
            lhs = x.Kind == 'o' && x.Text == ",";
        }
        if (tables.Count == 1)
        {
            nodes.RemoveRange(set + 1, setLen);
            nodes.InsertRange(set + 1, setPart);
            return;
        }
        string setText = Flatten(setPart);
        string whereText = where < 0 ? "" : Flatten(nodes.GetRange(where + 1, nodes.Count - where - 1));
        bool others = tables.Skip(1).Any(t => Refers(setPart, t));
        string sql;
        if (!others)
            sql = "UPDATE " + target + " SET" + setText + " WHERE rowid IN (SELECT " + target + ".rowid FROM " + Flatten(join) +
                  (where < 0 ? "" : " WHERE " + whereText) + ")";
        else if (!outer)
            sql = "UPDATE " + target + " SET" + setText + " FROM " + string.Join(", ", tables.GetRange(1, tables.Count - 1)) +
                  " WHERE (" + string.Join(") AND (", conds) + ")" + (where < 0 ? "" : " AND (" + whereText + ")");
        else return;
        nodes.Clear();
        nodes.Add(new Node { Kind = 'n', Text = sql });
    }

    private static bool Refers(List<Node> part, string table)
    {
        for (int i = 0; i < part.Count; i++)
        {
            if (part[i].Kind == 'g' && Refers(part[i].Children, table)) return true;
            if (Is(part[i], table) && NextSolid(part, i)?.Text == ".") return true;
        }
        return false;
    }

    // Tables and ON conditions of a join; false when it holds an outer join.
    private static bool JoinParts(List<Node> part, List<string> tables, List<string> conds)
    {
        List<Node> cond = null;
        bool inner = true;
        foreach (var x in part)
        {
            if (x.Kind == 'g' && cond == null) { inner &= JoinParts(x.Children, tables, conds); continue; }
            if (Is(x, "LEFT") || Is(x, "RIGHT") || Is(x, "OUTER")) inner = false;
            if (Is(x, "INNER") || Is(x, "JOIN") || Is(x, "LEFT") || Is(x, "RIGHT") || Is(x, "OUTER"))
            {
                if (cond != null) { conds.Add(Flatten(cond).Trim()); cond = null; }
                continue;
            }
            if (Is(x, "ON")) { cond = new List<Node>(); continue; }
            if (cond != null) cond.Add(x);
            else if ((x.Kind == 'i' || x.Kind == 'b') && !tables.Contains(x.Text, StringComparer.OrdinalIgnoreCase)) tables.Add(x.Text); // "T T" (alias = name) is one table
        }
        if (cond != null) conds.Add(Flatten(cond).Trim());
        return inner;
    }

    // Jet "DELETE * FROM t ..." and "DELETE t.* FROM t [JOIN ...] WHERE ..."
    private static string DeleteJoin(string sql)
    {
        var m = System.Text.RegularExpressions.Regex.Match(sql, @"^\s*DELETE\s+(?:(\*)|(\[[^\]]+\]|\w+)\s*\.\s*\*)\s+FROM\s+(.*)$",
            System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
        if (!m.Success) return sql;
        if (m.Groups[1].Success) return "DELETE FROM " + m.Groups[3].Value;
        string t = m.Groups[2].Value;
        return "DELETE FROM " + t + " WHERE rowid IN (SELECT " + t + ".rowid FROM " + m.Groups[3].Value + ")";
    }
}
