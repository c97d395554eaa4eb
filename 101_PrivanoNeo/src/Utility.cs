/*
 * Static helpers for building DataTable filter expressions with single quotes doubled, turning
 * paths into file URIs, reading embedded resources and statement strings, and starting and
 * stopping a child process. The process helpers share the static _process field.
 * GetProcessStartInfo must run before ExecuteProcess, and each new call replaces the process that
 * ExecuteProcess, GetProcess and RequestAbort act on.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Privano.Neo
{
    /// <summary>
    /// NEO 共通の補助（呼び出し側は Privano.Neo.Utility.* で使う）。
    /// 絞り込み式の組み立て、名前空間に置いたリソースの取得など。
    /// </summary>
    public static class Utility
    {
        /// <summary>値の ' を '' にしてから書式に埋め、DataTable.Select / RowFilter の式にします。</summary>
        public static string QualifyWhereCondition(string format, params string[] values)
        {
            // Every value, with null treated as empty, has each ' doubled before string.Format
            // inserts it. For example, the format Name = '{0}' with it's gives Name = 'it''s'. The
            // format string itself is not escaped.
            return string.Format(format, (values ?? new string[0]).Select(v => (object)(v ?? string.Empty).Replace("'", "''")).ToArray());
        }

        /// <summary>空でない条件を AND でつなぎます。</summary>
        public static string ConnectConditions(params string[] conditions)
        {
            // Null or empty conditions are skipped and each kept one is wrapped in parentheses, so
            // A=1, an empty string and B=2 give (A=1) AND (B=2). If every condition is empty, the
            // result is an empty string.
            return string.Join(" AND ", (conditions ?? new string[0]).Where(c => !string.IsNullOrEmpty(c)).Select(c => "(" + c + ")"));
        }

        /// <summary>column IN ('a', 'b') の条件を作ります。</summary>
        public static string CreateInCondition(string column, params string[] values)
        {
            // Values are quoted with ' doubled, but the column is inserted exactly as given. An
            // empty or null values list yields column IN ().
            return string.Format("{0} IN ({1})", column,
                string.Join(", ", (values ?? new string[0]).Select(v => "'" + (v ?? string.Empty).Replace("'", "''") + "'")));
        }

        /// <summary>column NOT IN ('a', 'b') の条件を作ります。</summary>
        public static string CreateNotInCondition(string column, params string[] values)
        {
            // This is built the same way as CreateInCondition, including the bare column and the
            // empty () when no values are given.
            return string.Format("{0} NOT IN ({1})", column,
                string.Join(", ", (values ?? new string[0]).Select(v => "'" + (v ?? string.Empty).Replace("'", "''") + "'")));
        }

        /// <summary>ファイルパスを file: の URI（エスケープ済み）にします。</summary>
        public static string EscapeFileUri(string path)
        {
            // new Uri needs an absolute path here and throws UriFormatException for a relative
            // one.
            return new Uri(path).AbsoluteUri;
        }

        public static void DoEvents()
        {
            Application.DoEvents();
        }

        /// <summary>呼び出し元の名前空間 + ".Resources." + 名前 のリソースを呼び出し元のアセンブリから返します（無いときは null）。</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Stream GetStreamFromNamespaceResources(string resourceName)
        {
            // Frame 1 is the method that called this one. NoInlining keeps this method as its own
            // frame 0, so that frame 1 really is the caller.
            Type caller = new StackTrace().GetFrame(1).GetMethod().DeclaringType;
            // GetManifestResourceStream returns null when no resource has that name, and that null
            // is passed straight back.
            return caller.Assembly.GetManifestResourceStream(string.Format("{0}.Resources.{1}", caller.Namespace, resourceName));
        }

        /// <summary>NEO の設置フォルダ。</summary>
        public static string GetRootAssemblyPath()
        {
            return Common.GetNeoRoot();
        }

        /// <summary>Privano.Neo.Resources.Statements の文字列。</summary>
        public static string GetValueOfStatements(string key)
        {
            return Resources.Statements.ResourceManager.GetString(key);
        }

        /// <summary>このアセンブリに埋め込んだ Privano.Neo.&lt;folder&gt;.&lt;name&gt; のリソース（099 の SOAP テンプレートなど）。</summary>
        public static Stream GetSchemaStream(string folder, string name)
        {
            string resource = string.Format("{0}.{1}.{2}", typeof(Utility).Namespace, folder, name);
            Stream stream = typeof(Utility).Assembly.GetManifestResourceStream(resource);
            // Unlike GetStreamFromNamespaceResources, a missing resource here throws
            // FileNotFoundException carrying the full resource name instead of returning null.
            if (stream == null) throw new FileNotFoundException(resource);
            return stream;
        }

        #region 子プロセス（099 Receive の解凍プログラム）
        private static Process _process;

        /// <summary>次に起動する子プロセスを用意します（画面なし、作業フォルダは NEO の設置フォルダ）。</summary>
        public static ProcessStartInfo GetProcessStartInfo(string fileName, string arguments)
        {
            // Each call replaces _process with a new, unstarted process. UseShellExecute is false,
            // which CreateNoWindow needs in order to take effect.
            _process = new Process();
            _process.StartInfo = new ProcessStartInfo(fileName, arguments)
            {
                UseShellExecute = false,
                CreateNoWindow = true,
                WorkingDirectory = Common.GetNeoRoot()
            };
            return _process.StartInfo;
        }

        public static Process ExecuteProcess()
        {
            // GetProcessStartInfo must have been called first; otherwise _process is null and this
            // throws NullReferenceException.
            _process.Start();
            return _process;
        }

        public static Process GetProcess() { return _process; }

        /// <summary>動いている子プロセスを止めます。</summary>
        public static void RequestAbort()
        {
            try
            {
                // HasExited throws if the process was never started, and Kill can throw if the
                // process exits after the check. Both cases end in the catch, which logs the
                // exception and does not rethrow it.
                if (_process != null && !_process.HasExited) _process.Kill();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
        #endregion
    }
}
