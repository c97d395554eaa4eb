// Stand-in for System.Data.OleDb.OleDbException. A SQLite unique / primary key violation reads as
// Jet's duplicate-key error, which callers look for in the message.
using System;
using System.Data.Common;
using Mono.Data.Sqlite;

public class OleDbException : DbException
{
    public const string DuplicateKeyText = "The changes to the table failed: they would create duplicate values in the index, primary key, or relationship.";

    internal OleDbException(string message, Exception inner) : base(message, inner) { HResult = unchecked((int)0x80004005); }

    internal static OleDbException From(SqliteException ex)
    {
        string msg = ex.Message;
        if (ex.ErrorCode == SQLiteErrorCode.Constraint && (msg.IndexOf("unique", StringComparison.OrdinalIgnoreCase) >= 0 || msg.IndexOf("primary key", StringComparison.OrdinalIgnoreCase) >= 0))
            msg = DuplicateKeyText + " (" + ex.Message.Replace("\r", " ").Replace("\n", " ") + ")";
        return new OleDb.OleDbException(msg, ex);
    }
}
