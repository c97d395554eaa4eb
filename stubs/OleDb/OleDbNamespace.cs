// Stand-in types reached as "OleDb.OleDbConnection" etc. (files that import System.Data and write
// OleDb.X): the same classes under the name OleDb, derived from the global ones. Every object the
// stand-in creates itself is of these derived types, so it fits variables of either form.
using System;
using System.Data;

namespace OleDb
{
    public class OleDbConnection : global::OleDbConnection
    {
        public OleDbConnection() { }
        public OleDbConnection(string connectionString) : base(connectionString) { }
    }

    public class OleDbCommand : global::OleDbCommand
    {
        internal OleDbCommand(string cmdText, global::OleDbConnection connection) : base(cmdText, connection) { }
    }

    public class OleDbDataReader : global::OleDbDataReader
    {
        internal OleDbDataReader(Mono.Data.Sqlite.SqliteDataReader inner, Mono.Data.Sqlite.SqliteCommand cmd, global::OleDbConnection closeWith)
            : base(inner, cmd, closeWith) { }
    }

    public class OleDbTransaction : global::OleDbTransaction
    {
        internal OleDbTransaction(global::OleDbConnection connection, Mono.Data.Sqlite.SqliteTransaction inner, string savepoint) : base(connection, inner, savepoint) { }
    }

    public class OleDbDataAdapter : global::OleDbDataAdapter
    {
        public OleDbDataAdapter(string selectCommandText, global::OleDbConnection selectConnection) : base(selectCommandText, selectConnection) { }
        public OleDbDataAdapter(string selectCommandText, string selectConnectionString) : base(selectCommandText, selectConnectionString) { }
    }

    public class OleDbCommandBuilder : global::OleDbCommandBuilder
    {
        public OleDbCommandBuilder(global::OleDbDataAdapter adapter) : base(adapter) { }
    }

    public class OleDbException : global::OleDbException
    {
        internal OleDbException(string message, Exception inner) : base(message, inner) { }
    }

    public class OleDbSchemaGuid : global::OleDbSchemaGuid { }
}
