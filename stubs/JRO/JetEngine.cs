// JRO.JetEngine の代替 (stand-in for the COM interop of msjro.dll, "Microsoft Jet and Replication Objects").
// OleDb の代替の下では .mdb は SQLite のファイル: CompactDatabase は元ファイルを先へコピーし、先を VACUUM する。
using System;
using System.IO;
using System.Runtime.InteropServices;
using Mono.Data.Sqlite;

namespace JRO
{
    [ProgId("JRO.JetEngine")]
    public class JetEngine
    {
        /// <summary>SourceConnection のデータベースを最適化して Destconnection に作る (先が既にあればエラー)。</summary>
        public void CompactDatabase(string SourceConnection, string Destconnection)
        {
            string src = DataSource(SourceConnection);
            string dst = DataSource(Destconnection);
            if (!File.Exists(src))
                throw new COMException("Could not find file '" + src + "'.");
            if (File.Exists(dst))
                throw new COMException("Database '" + dst + "' already exists.");
            File.Copy(src, dst);
            using (var con = new SqliteConnection("Data Source=" + dst))
            {
                con.Open();
                using (var cmd = con.CreateCommand())
                {
                    cmd.CommandText = "VACUUM";
                    cmd.ExecuteNonQuery();
                }
            }
        }

        /// <summary>接続文字列の Data Source の値 (ファイルパス)。</summary>
        private static string DataSource(string connection)
        {
            foreach (string part in (connection ?? "").Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq > 0 && part.Substring(0, eq).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase))
                    return part.Substring(eq + 1).Trim().Trim('"');
            }
            throw new COMException("Data Source is missing in '" + connection + "'.");
        }
    }

    /// <summary>相互運用の JetEngineClass (JetEngine を実装するクラス)。</summary>
    public class JetEngineClass : JetEngine
    {
    }
}
