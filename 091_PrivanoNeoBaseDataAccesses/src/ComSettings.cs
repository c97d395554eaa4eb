/*
 * Builds and queries communication-settings XML as LINQ to XML documents, on top of XsdAccess.
 * CreateRoot produces a Config root with namespace declarations and a Version element. CreateUser
 * appends User entries under a UserType element that must already exist. The protected query
 * helpers select entries among the children of the root's FileType element by file name, and
 * optionally by element name and by Send or Receive direction; GetFile then picks one direction
 * from such a result. The constructors derive path from the settings name, and Delete removes
 * name.xml from settingDirectory.
 */
namespace Privano.Neo.Base.DataAccesses
{
    using System;
    using System.IO;
    using System.Xml.Serialization;
    using System.Xml.Schema;
    using System.Collections;
    using System.Collections.Generic;
    using System.CodeDom.Compiler;
    using System.Xml.Linq;
    using System.Linq;

    /// <summary>
    /// 通信設定情報を取り扱うためのクラスです。
    /// </summary>
    public class ComSettings : XsdAccess
    {
		/// <summary>
        /// 農協住所コード
        /// </summary>
        public const string IK_NSZC = "NsZc";

        /// <summary>
        /// 農協住所コード
        /// </summary>
        public const string IK_NSZCBASE = "NsZcBase";

        #region 通信設定XMLの要素のローカル名
        /// <summary>
        /// ルート 
        /// </summary>
        public const string XE_ROOT = "Config";
        /// <summary>
        /// バージョン
        /// </summary>
        public const string XE_VERSION = "Version";
        /// <summary>
        /// ユーザ種別
        /// </summary>
        public const string XE_USERTYPE = "UserType";
        /// <summary>
        /// プロトコル（暗号媒体タイプ名）
        /// </summary>
        public const string XE_PROTOCOL = "Protocol";
        /// <summary>
        /// ユーザ
        /// </summary>
        public const string XE_USER = "User";
        /// <summary>
        /// ファイル種別
        /// </summary>
        public const string XE_FILETYPE = "FileType";
        /// <summary>
        /// ファイル
        /// </summary>
        public const string XE_FILE = "File";
        /// <summary>
        /// 送信／受信
        /// </summary>
        public const string XE_SOR = "SendOrReceive";
        /// <summary>
        /// 送信データ・ファイルのパス
        /// </summary>
        public const string XE_SENDDATAFILE = "SendDataFile";
        /// <summary>
        /// 受信データ・ファイルのパス
        /// </summary>
        public const string XE_RECEIVEDATAFILE = "ReceiveDataFile";
        /// <summary>
        /// コメント
        /// </summary>
        public const string XE_COMMENT = "Comment";
        #endregion

        #region インメモリーの要素のローカル名
        /// <summary>
        /// 通信設定
        /// </summary>
        public const string IE_SETTINGS_NAME = "Communication";
        /// <summary>
        /// プロトコル（暗号媒体タイプ名）
        /// </summary>
        public const string IE_PROTOCOL = "Protocol";
        /// <summary>
        /// ユーザ
        /// </summary>
        public const string IE_USER = "User";
        /// <summary>
        /// 名前
        /// </summary>
        public const string IE_NAME = "Name";
        /// <summary>
        /// ファイル
        /// </summary>
        public const string IE_FILE = "File";
        /// <summary>
        /// 送信／受信
        /// </summary>
        public const string IE_SOR = "SendOrReceive";
        /// <summary>
        /// コメント
        /// </summary>
        public const string IE_COMMENT = "Comment";
        #endregion

        /// <summary>
		/// 通信設定フィルタ
		/// </summary>
		public const string SETTINGS_FILTER = "*.xml";

        /// <summary>
        /// 送信または受信を表現するための文字の定義です。
        /// </summary>
        public enum SendOrReceiveValues
        {   /// <summary>
            /// 送信
            /// </summary>
            Send, 
            /// <summary>
            /// 受信
            /// </summary>
            Receive }


        /// <summary>
        /// コンストラクタです。
        /// このクラスのインスタンスを初期化します。
        /// </summary>
        /// <param name="name">通信設定名</param>
        public ComSettings(string name)
            : this(name, false, string.Empty, 0)
        {
            // This runs after the chained four-argument constructor, so path has already been set
            // from name; that chain passes false, an empty string and 0 for the other three
            // arguments.
            Logging.DebugBegan();
            Logging.DebugFinishing();
        }

        /// <summary>
        /// ライセンス初期化付きのコンストラクタ
        /// </summary>
        /// <param name="name">通信設定名</param>
        /// <param name="correctLicense">ライセンス</param>
        /// <param name="installedDay">インストール日・ライセンス認証日</param>
        /// <param name="productMode">製品モード</param>
        public ComSettings(string name, bool correctLicense, string installedDay, int productMode) : base(name)
        {
            Logging.DebugBegan();
            // path comes from createFullName applied to name; the parameterless constructor passes
            // an empty name down this chain.
            this.path = createFullName(name);
            Logging.DebugFinishing();
        }

        /// <summary>
        /// コンストラクタです。
        /// このクラスのインスタンスを初期化します。
        /// </summary>
        public ComSettings() : this(string.Empty) {}

        #region 通信設定ファイルのルート要素の作成
        /// <summary>
        /// 通信設定ファイルのルート要素を作成します。
        /// </summary>
        /// <param name="version">バージョン</param>
        /// <returns>通信設定ファイル</returns>
        public virtual XDocument CreateRoot(string version)
        {
            Logging.DebugBegan();

            // ルート要素の作成
            var setting = XsdAccess.Create(ComSettings.XE_ROOT);
            // Declares the xs, xsi and simple prefixes on the root, taking each namespace URI from
            // the XsdAccess index by its key, so elements and attributes added later in those
            // namespaces are written with these prefixes.
            setting.Root.Add(
                    new XAttribute(XNamespace.Xmlns + "xs", XsdAccess.GetIndexValue(IK_NSXS)),
                    new XAttribute(XNamespace.Xmlns + "xsi", XsdAccess.GetIndexValue(IK_NSXSI)),
                    new XAttribute(XNamespace.Xmlns + "simple", XsdAccess.GetIndexValue(IK_NSSIMPLE)));
            // バージョンの作成
            setting.Root.Add(new XElement(XNamespace.None + ComSettings.XE_VERSION, version));

            // The returned document holds only the namespace declarations and the Version child;
            // it has no UserType or FileType element yet.
            return setting;
        }
        #endregion

        #region ユーザの作成
        /// <summary>
        /// ユーザを作成します。
        /// </summary>
        /// <param name="setting">通信設定ファイルのルート要素</param>
        /// <param name="user">ユーザ</param>

        public virtual void CreateUser(XDocument setting, string user)
        {
            Logging.DebugBegan();

            // Precondition: the root must already have a UserType child, because Element returns
            // null when it is missing and the Add call would then throw NullReferenceException.
            // Each call appends another User element, so calling twice with the same name yields
            // two entries.
            setting.Root.Element(ComSettings.XE_USERTYPE)
                    .Add(new XElement("User", user));
        }
        #endregion

        #region ファイルの作成
        /// <summary>
        /// ファイルを作成します。
        /// </summary>
        /// <param name="setting">通信設定ファイルのユーザ要素</param>
        /// <param name="sendOrReceive">送信か受信か</param>
        public virtual void CreateFile(XDocument setting, string sendOrReceive)
        {
            Logging.DebugBegan();
        }
        #endregion

        #region 通信設定ファイルの削除
        /// <summary>
        /// 通信設定ファイルを削除します。
        /// </summary>
        /// <param name="name">通信設定ファイル名</param>
        /// <returns>true:削除成功</returns>
        public virtual bool Delete(string name)
        {
            Logging.DebugBegan();

            bool ret = false;

            try
            {
                // The target is name plus .xml inside settingDirectory, so Delete("Main") removes
                // Main.xml there; File.Delete does not throw when the file is absent, so a missing
                // file still ends with true.
                File.Delete(Path.Combine(settingDirectory, String.Format("{0}.xml", name)));
                ret = true;
            }
            catch (System.Exception ex) { throw new Exception(ex.Message, ex); }

            // Any failure is rethrown wrapped in a new Exception that carries the original message
            // and inner exception, so this method only ever returns true and callers see errors as
            // exceptions, not as false.
            return ret;
        }
        #endregion

        // ----------------------------------------------------
        // ユーザ
        // ----------------------------------------------------
        #region ユーザを取得するクエリ
        /// <summary>
        /// ユーザを取得するためのクエリを作成します。
        /// </summary>
        /// <param name="user">通信設定ファイルのファイル種別要素</param>
        /// <param name="fileTypeName">ファイル種別の名称</param>
        /// <param name="file">取得したいファイルの名称</param>
        /// <param name="sor">送信／受付</param>
        /// <returns>ユーザを示す通信設定ファイルの要素リスト</returns>
        protected static IEnumerable<XElement> getFileQuery(XDocument user, string fileTypeName, string file, ComSettings.SendOrReceiveValues sor)
        {
            Logging.DebugBegan();
            // The FileType lookup runs when the query is built, so a missing FileType element
            // throws at once; the filter itself is deferred and reads the document each time the
            // result is enumerated. A candidate is a direct child of FileType named fileTypeName
            // whose File text equals file exactly (ordinal, case-sensitive) and whose
            // SendOrReceive text equals the enum name, "Send" or "Receive". A candidate lacking
            // either child makes enumeration throw NullReferenceException.
            return from c in user.Root.Element(ComSettings.XE_FILETYPE).Elements(fileTypeName)
                   where c.Element(ComSettings.XE_FILE).Value.Equals(file) &&
                         c.Element(ComSettings.XE_SOR).Value.Equals(sor.ToString())
                   select c;
        }

        /// <summary>
        /// ファイル種別とファイル名に一致するファイル要素（送受信区分は問いません）のクエリを作成します。
        /// </summary>
        protected static IEnumerable<XElement> getFileQuery(XDocument user, string fileTypeName, string file)
        {
            Logging.DebugBegan();
            // Same as the overload above but without the direction test, so both the Send and the
            // Receive entry for one file match.
            return from c in user.Root.Element(ComSettings.XE_FILETYPE).Elements(fileTypeName)
                   where c.Element(ComSettings.XE_FILE).Value.Equals(file)
                   select c;
        }

        /// <summary>
        /// ユーザを取得するためのクエリを作成します。
        /// ファイル種別の名称が不明な場合に使用します。
        /// </summary>
        /// <param name="user">通信設定ファイルのファイル種別要素</param>
        /// <param name="file">取得したいファイルの名称</param>
        /// <param name="sor">送信／受付</param>
        /// <returns>ユーザを示す通信設定ファイルの要素リスト</returns>
        protected static IEnumerable<XElement> getFileQuery(XDocument user, string file, ComSettings.SendOrReceiveValues sor)
        {
            Logging.DebugBegan();
            // Elements() with no name takes every child of FileType whatever its element name, so
            // this finds the file across all file types.
            return from c in user.Root.Element(ComSettings.XE_FILETYPE).Elements()
                   where c.Element(ComSettings.XE_FILE).Value.Equals(file) &&
                         c.Element(ComSettings.XE_SOR).Value.Equals(sor.ToString())
                   select c;
        }
        #endregion

        #region ユーザ一覧を取得するクエリ
        /// <summary>
        /// ユーザ一覧を取得するためのクエリを作成します。
        /// </summary>
        /// <param name="user">通信設定ファイルのファイル種別要素</param>
        /// <param name="fileTypeName">ファイル種別の名称</param>
        /// <param name="file">取得したいファイルの名称</param>
        /// <returns>ユーザを示す通信設定ファイルの要素リスト</returns>
        protected static IEnumerable<XElement> getFilesQuery(XDocument user, string fileTypeName, string file)
        {
            Logging.DebugBegan();
            // orderby compares the SendOrReceive text with the default string comparer, so with
            // the values Send and Receive the Receive entry comes first.
            return from c in user.Root.Element(ComSettings.XE_FILETYPE).Elements(fileTypeName)
                   where c.Element(ComSettings.XE_FILE).Value.Equals(file)
                   orderby c.Element(ComSettings.XE_SOR).Value
                   select c;
        }

        /// <summary>
        /// ユーザ一覧を取得するためのクエリを作成します。
        /// ファイル種別が不明な場合に使用します。
        /// </summary>
        /// <param name="user">通信設定ファイルのファイル種別要素</param>
        /// <param name="file">取得したいファイルの名称</param>
        /// <returns>ユーザを示す通信設定ファイルの要素リスト</returns>
        protected static IEnumerable<XElement> getFilesQuery(XDocument user, string file)
        {
            Logging.DebugBegan();
            // Like the typed overload above, but over every child of FileType regardless of
            // element name.
            return from c in user.Root.Element(ComSettings.XE_FILETYPE).Elements()
                   where c.Element(ComSettings.XE_FILE).Value.Equals(file)
                   orderby c.Element(ComSettings.XE_SOR).Value
                   select c;
        }


        /// <summary>
        /// 送信または受信のファイルを取得します。
        /// </summary>
        /// <param name="files">ファイル種別のリスト</param>
        /// <param name="sor">送信／受信</param>
        /// <returns>送信または受信のファイル</returns>
        public static XElement GetFile(IEnumerable<XElement> files, ComSettings.SendOrReceiveValues sor)
        {
            Logging.DebugBegan();
            XElement file = null;
            // files is typically one of the queries above; this filter is deferred as well.
            var fs = from c in files
                     where c.Element(ComSettings.XE_SOR).Value.Equals(sor.ToString())
                     select c;

            // Count enumerates the whole sequence and First enumerates it again, so a deferred
            // source query runs twice; the result is the first match in source order, or null when
            // nothing matches.
            if (0 < fs.Count()) { file = fs.First(); }

            return file;
        }
        #endregion
    }
}
