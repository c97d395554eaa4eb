namespace Privano.Neo.Schedule.Da
{
    using System;
    using System.IO;
    using System.Reflection;
    using System.Diagnostics;
    using Privano.Neo.Schedule.Da.Resources;

    /// <summary>
    /// ユーティリティクラス
    /// </summary>
    public class Utility
    {
        #region スケジュール情報の定義
        /// <summary>
        /// These names repeat the paths the data classes build themselves, so a change must be made
        /// in both places.
        /// </summary>
        public static string SETTING_PATH_SCHEDULE = @"Settings\schedule";
        public static string FILENAME_SCHEDULE_SETTING = "Setting.xml";
        public static string FILENAME_SCHEDULE_CHANGELIST = "Change.xml";
        public static string FILENAME_SCHEDULE_NEXTLIST = "NextSchedule.xml";
        #endregion


        /// <summary>
        /// リソースストリームを返す
        /// </summary>
        /// <param name="resourceName">リソースファイル名称</param>
        /// <remarks>ネームスペースの一つ上（親ネームスペースからの相対での指定名）</remarks>
        /// <returns>Stream</returns>
        public static Stream GetStreamFromNamespaceResources(string resourceName)
        {
            //呼出し側のクラスフルネームからネームスペースを抜き出して呼出し側フルパスを作成
            StackTrace st = new StackTrace();
            // Frame 1 is the direct caller, so the resource is looked up in the caller's namespace
            // and assembly. For example, "ChangeList.xsd" becomes
            // "Privano.Neo.Schedule.Da.Resources.ChangeList.xsd". Inlining or a wrapper method
            // would change which frame this is.
            string nameSpace = st.GetFrame(1).GetMethod().DeclaringType.Namespace;
            Assembly nowAssembly = st.GetFrame(1).GetMethod().DeclaringType.Assembly;
            string tempFullResourceName = string.Format("{0}.Resources.{1}", nameSpace, resourceName);
            // Returns null when no resource has that name; ReadXmlSchema then fails in the caller.
            Stream stream = nowAssembly.GetManifestResourceStream(tempFullResourceName);
            return stream;
        }

        /// <summary>
        /// Utilityクラスの属する名前空間
        /// </summary>
        /// <returns>string</returns>
        public static string GetNamespace()
        {
            StackTrace st = new StackTrace();
            // Frame 0 is this method itself, so the namespace is always Utility's own.
            string nameSpace = st.GetFrame(0).GetMethod().DeclaringType.Namespace;
            return string.Format("{0}", nameSpace);
        }


        /// <summary>
        /// インデックスリソースからキーに対応する文字列を返す
        /// </summary>
        /// <param name="key">リソースキー</param>
        /// <returns>string</returns>
        public static string GetIndexString(string key)
        {
            string value = string.Empty;
            value = Index.ResourceManager.GetString(key);
            return value;
        }
        /// <summary>
        /// リソースフォルダの名前空間を返す
        /// </summary>
        /// <returns>string</returns>
        public static string GetResourcesFolder()
        {
            return string.Format("{0}.{1}",
                                    Utility.GetNamespace(),
                                    "Resources");
        }

        /// <summary>
        /// キーに対応する埋め込みリソースのストリームを返す
        /// </summary>
        /// <param name="key">リソースキー</param>
        /// <returns>Stream</returns>
        public static Stream GetResourceStream(string key)
        {
            string fileName = GetIndexString(key);
            // The file name comes from the Index resource, and the lookup is always in the
            // assembly that holds Utility, whoever the caller is.
            return Assembly.GetExecutingAssembly().GetManifestResourceStream(string.Format("{0}.{1}",GetResourcesFolder(),fileName));
        }

    }
}
