/*
 * Supplies the relative folder and file name of the file monitor settings, plus helpers that open
 * resources embedded in an assembly. GetStreamFromNamespaceResources builds its resource name from
 * the calling method's namespace and loads it from the caller's assembly. GetResourceStream
 * instead looks up a file name in the Index resources and loads it from this assembly, under the
 * namespace that GetNamespace derives.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;

namespace Privano.Neo.FileMonitor.Da
{
    /// <summary>
    /// FileMonitorのユーティリティクラスです。
    /// </summary>
    public class Utility
    {
        /// <summary>
        /// Relative folder that the Setting constructor appends to the assembly directory.
        /// </summary>
        public static string SETTING_PATH_FILEMONITOR = "Settings\\FileMonitor";

        public static string FILENAME_FILEMONITOR_SETTING = "Setting.xml";


        /// <summary>
        /// 呼び出し元のメソッドオブジェクトのnamespaceよりリソースのストリーム情報を取得する。
        /// </summary>
        /// <param name="resourceName">ファイル名</param>
        /// <returns>Stream</returns>
        public static Stream GetStreamFromNamespaceResources(string resourceName)
        {
            // 呼び出し元メソッド
            StackTrace stack = new StackTrace();
            // Frame 1 is the calling method, so both the namespace and the assembly come from the
            // caller, not from Utility.
            string spaceName = stack.GetFrame(1).GetMethod().DeclaringType.Namespace;
            Assembly ass = stack.GetFrame(1).GetMethod().DeclaringType.Assembly;

            // ファイル
            string filename = string.Format("{0}.Resources.{1}", spaceName, resourceName);

            // GetManifestResourceStream returns null when no resource has that name.
            return ass.GetManifestResourceStream(filename);
        }

        /// <summary>
        /// 指定キーの文字列をリソースから返す
        /// </summary>
        /// <param name="key">ReourceのIndexファイルに登録するキー</param>
        /// <returns>ReourceのIndexファイルに登録キーに対して登録されている文字列</returns>
        public static string GetIndexString(string key)
        {
            // ResourceManager.GetString returns null when the key is not in the Index resources.
            return Resources.Index.ResourceManager.GetString(key);
        }

        /// <summary>
        /// 呼出元名前空間を返す
        /// </summary>
        /// <returns>呼出元名前空間</returns>
        public static string GetNamespace()
        {
            StackTrace stack = new StackTrace();
            // Frame 0 is GetNamespace itself, so the result is Utility's own namespace,
            // Privano.Neo.FileMonitor.Da.
            string spaceName = stack.GetFrame(0).GetMethod().DeclaringType.Namespace;

            return string.Format("{0}", spaceName);
        }

        /// <summary>
        /// Resourceフォルダの名前空間を返す
        /// </summary>
        /// <returns>Resourceフォルダの名前空間</returns>
        public static string GetResourcesFolder()
        {
            return string.Format("{0}.{1}", GetNamespace(), "Resources");
        }

        /// <summary>
        /// リソース情報ファイルに登録されたキーよりストリーム情報を返す
        /// </summary>
        /// <param name="key">リソース情報ファイル(Index)に追加したキー</param>
        /// <returns>ストリーム</returns>
        public static Stream GetResourceStream(string key)
        {
            // The key is first mapped through the Index resources to an embedded file name.
            string value = GetIndexString(key);
            // With the namespace "Privano.Neo.FileMonitor.Da" and an Index value "a.xsd", the
            // lookup name is "Privano.Neo.FileMonitor.Da.Resources.a.xsd".
            return Assembly.GetExecutingAssembly().GetManifestResourceStream(string.Format("{0}.{1}", GetResourcesFolder(), value));
        }
    }
}
