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
    /// NEO 共通の補助（初版に無かったため呼び出し側 Privano.Neo.Utility.* から書き起こし）。
    /// 絞り込み式の組み立て、名前空間に置いたリソースの取得など。
    /// </summary>
    public static class Utility
    {
        /// <summary>値の ' を '' にしてから書式に埋め、DataTable.Select / RowFilter の式にします。</summary>
        public static string QualifyWhereCondition(string format, params string[] values)
        {
            return string.Format(format, (values ?? new string[0]).Select(v => (object)(v ?? string.Empty).Replace("'", "''")).ToArray());
        }

        /// <summary>空でない条件を AND でつなぎます。</summary>
        public static string ConnectConditions(params string[] conditions)
        {
            return string.Join(" AND ", (conditions ?? new string[0]).Where(c => !string.IsNullOrEmpty(c)).Select(c => "(" + c + ")"));
        }

        /// <summary>column IN ('a', 'b') の条件を作ります。</summary>
        public static string CreateInCondition(string column, params string[] values)
        {
            return string.Format("{0} IN ({1})", column,
                string.Join(", ", (values ?? new string[0]).Select(v => "'" + (v ?? string.Empty).Replace("'", "''") + "'")));
        }

        /// <summary>ファイルパスを file: の URI（エスケープ済み）にします。</summary>
        public static string EscapeFileUri(string path)
        {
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
            Type caller = new StackTrace().GetFrame(1).GetMethod().DeclaringType;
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
    }
}
