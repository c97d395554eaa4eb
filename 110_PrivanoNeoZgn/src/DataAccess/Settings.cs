/*
 * Reads, creates and checks per-user XML settings files kept in a ZGN subfolder of the base
 * settings directory, and builds an index of them. Settings extends ComSettings: the constructors
 * fix the folder and compile three XSD schemas, and the license state they store is later checked
 * by validateLicense. CreateRoot, CreateUser and CreateFile build a new document in that order,
 * because each fills a container the one before it made. Load adds any SSL and proxy blocks
 * missing from older files and then trims values. CreateIndex validates every file in the folder
 * and writes user and file entries both into the returned index document and into the DataTable
 * inside DsZgnTree.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml.Linq;
using System.Xml.Schema;

using System.Linq;
using System.Data;

using Privano.Neo.Base;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Zgn.Resx;

using System.Text.RegularExpressions;

namespace Privano.Neo.Zgn.DataAccess
{
    /// <summary>
    /// ホームディレクトリ下の\.Neo以下に存在する.xmlファイルからXElementを読込ます。
    /// 保存先ディレクトリは変更できません。
    /// </summary>
    public class Settings : ComSettings
    {
        /// <summary>
        /// 行保持クラス
        /// </summary>
        private DataSet _DsZgnTree;

        /// <summary>
        /// ライセンスが有効かどうかを保持します。
        /// </summary>
        private Boolean _isLicenseCorrect;

        /// <summary>
        /// ライセンスのインストール日を保持します。
        /// </summary>
        private String _installedDate;

        /// <summary>
        /// 製品モードを保持します。
        /// </summary>
        private Int32 _productMode;

        /// <summary>
        /// 電文種別タグの定数
        /// </summary>
        public const String XE_ZCT = "ZenginClientType";
        /// <summary>
        /// ユーザーコード（委託者コード）タグの定数
        /// </summary>
        public const String XE_USERCC = "UserCenterCode";
        /// <summary>
        /// 自社コード（振込依頼人コード）タグの定数
        /// </summary>
        public const String XE_SELFCC = "SelfCenterCode";
        /// <summary>
        /// パスワードタグの定数
        /// </summary>
        public const String XE_PASSWORD = "ZenginPassword";
        /// <summary>
        /// 通信方式タグの定数
        /// </summary>
        public const String XE_METHOD = "ZenginProtocol";
        /// <summary>
        /// IPアドレスタグの定数
        /// </summary>
        public const String XE_IP = "IPAddress";
        /// <summary>
        /// ポート番号タグの定数
        /// </summary>
        public const String XE_PORT = "PortNo";
        /// <summary>
        /// RAS接続先の名前タグの定数
        /// </summary>
        public const String XE_RAS = "RasName";
        /// <summary>
        /// RASユーザータグの定数
        /// </summary>
        public const String XE_RASUSER = "RasUser";
        /// <summary>
        /// RASパスワードタグの定数
        /// </summary>
        public const String XE_RASPASS = "RasPassword";
        /// <summary>
        /// 接続失敗時のリダイアル回数タグの定数
        /// </summary>
        public const String XE_REDIAL = "RedialCount";
        /// <summary>
        /// リダイアル間隔タグの定数
        /// </summary>
        public const String XE_REDIALINT = "RedialInterval";

        /// <summary>
        /// プロキシ設定タグの定数
        /// </summary>
        public const String XE_PROXY = "ProxyType";
        /// <summary>
        /// プロキシモードタグの定数
        /// </summary>
        public const String XE_PROXY_MODE = "ProxyMode";
        /// <summary>
        /// プロキシサーバータグの定数
        /// </summary>
        public const String XE_PROXY_SERVER = "ProxyServer";
        /// <summary>
        /// プロキシサーバーポートタグの定数
        /// </summary>
        public const String XE_PROXY_PORT = "ProxyPortNo";
        /// <summary>
        /// プロキシユーザータグの定数
        /// </summary>
        public const String XE_PROXY_USER = "ProxyUser";
        /// <summary>
        /// プロキシパスワードータグの定数
        /// </summary>
        public const String XE_PROXY_PASS = "ProxyPassword";

        /// <summary>
        /// SSL通信設定タグの定数
        /// </summary>
        public const String XE_SSL = "SSLCertificationType";
        /// <summary>
        /// SSL証明書タグの定数
        /// </summary>
        public const String XE_SSL_CERT_FILE = "SSLCertFile";
        /// <summary>
        /// 秘密鍵タグの定数
        /// </summary>
        public const String XE_SSL_PRIVATE = "SSLPrivateKey";
        /// <summary>
        /// 暗号タグの定数
        /// </summary>
        public const String XE_SSL_PASS = "SSLPassword";
        /// <summary>
        /// 認証タグの定数
        /// </summary>
        public const String XE_SSL_VERIFY = "SSLVerify";
        /// <summary>
        /// 失効確認タグの定数
        /// </summary>
        public const String XE_SSL_CRL = "SSLCheckRevocation";
        /// <summary>
        /// 企業情報タグの定数
        /// </summary>
        public const String XE_SSL_COMMON_INFO = "SSLUseCommonInfo";
        /// <summary>
        /// 企業名タグの定数
        /// </summary>
        public const String XE_SSL_COMMON_NAME = "SSLCheckServerCommonName";

        /// <summary>
        /// ファイル種別タグの定数
        /// </summary>
        public const String XE_ZFT = "ZenginFileType";
        /// <summary>
        /// ファイル名タグの定数
        /// </summary>
        public const String XE_ZFNAME = "ZenginFileName";
        /// <summary>
        /// ファイルアクセスキータグの定数
        /// </summary>
        public const String XE_FAKEY = "FileAccessKey";
        /// <summary>
        /// ファイル付加情報タグの定数
        /// </summary>
        public const String XE_FSUB = "FileSubInfo";
        /// <summary>
        /// レコードIDタグの定数
        /// </summary>
        public const String XE_RECORDID = "RecordID";
        /// <summary>
        /// レコード長タグの定数
        /// </summary>
        public const String XE_RECLEN = "RecordLength";
        /// <summary>
        /// データ圧縮区分タグの定数
        /// </summary>
        public const String XE_COMPRESS = "CompressID";
        /// <summary>
        /// 循環取引管理区分タグの定数
        /// </summary>
        public const String XE_CYCLE = "IsCycleControl";
        /// <summary>
        /// 将来使用領域の文字数タグの定数
        /// </summary>
        public const String XE_RECCOUNT = "RecordCount";
        /// <summary>
        /// テキスト文字数タグの定数
        /// </summary>
        public const String XE_TEXTLEN = "TextLength";
        /// <summary>
        /// 相手先ファイル削除タグの定数
        /// </summary>
        public const String XE_ISDELETESENDFILE = "IsDeleteSendFile";
        /// <summary>
        /// 受ファイル削除までの日数タグの定数
        /// </summary>
        public const String XE_ISNORECEIVEFILE = "IsNoReceiveFile";

        /// <summary>
        /// 全銀協通信プロトコル種別のタグの値の定数
        /// </summary>

        public const String XV_PROTOCOL = "ZGN";

        /// <summary>
        /// 行保持クラスデータセットを取得または設定するプロパティ。
        /// </summary>
        public DataSet DsZgnTree
        {
            // Returns the same DataSet that CreateIndex fills through createDataTable; a null
            // assigned here would make the next CreateIndex fail when it looks up the table.
            get { return this._DsZgnTree; }
            set { _DsZgnTree = value; }
        }

        /// <summary>
        /// 引数と既定のフォルダ'.Neo'を使用して、Settingsクラスの新しいインスタンスを初期化 
        /// します。ライセンス情報はライセンスから取得します。
        /// </summary>
        /// <param name="name"></param>
        public Settings(String name)
            : this(name, false, String.Empty, 0)
        {
            // The chained constructor first runs with an invalid license, empty install date and
            // mode 0; the three fields are then replaced with values read from the License object.
            Logging.DebugBegan();
            this._isLicenseCorrect = false;
            String code = String.Empty;
            String text = String.Empty;
            License license = new License();
            license.SetLicenseProperty();
            // The out code and message text are not used; only the Boolean result for the Zengin
            // function is kept.
            this._isLicenseCorrect = license.IsActivateFunctionCheck(License.FunctionMode.Zengin, out code, out text);
            this._installedDate = license.InstallDate;
            this._productMode = license.ProductMode;
            Logging.DebugFinishing();
        }

        /// <summary>
        /// 引数，ライセンス情報を指定しSettingsクラスの新しいインスタンスを初期化
        /// します。
        /// </summary>
        /// <param name="name"></param>
        /// <param name="correctLicense"></param>
        /// <param name="installedDay"></param>
        /// <param name="productMode"></param>
        public Settings(String name, Boolean correctLicense, String installedDay, Int32 productMode)
            : base(name)
        {
            Logging.DebugBegan();
            // A fresh DataSet per instance, so two Settings objects never share tree rows.
            _DsZgnTree = new DataSet(Index.TreeDataSetName);
            // The ZGN subfolder is appended before path is built on the next lines, so the
            // settings file name resolves inside that subfolder.
            this.settingDirectory = String.Format("{0}\\{1}", this.settingDirectory, XV_PROTOCOL);
            String directoryInfo = String.Empty;
            Common.GetInstance().CheckFolder(this.settingDirectory, String.Empty, ref directoryInfo);
            this.path = this.createFullName(name);
            // All three schemas go into one set and are compiled together before being handed to
            // setSchemas, so validation sees them as one set.
            this.Schemas = new XmlSchemaSet();
            XsdAccess.SetSchema(this.Schemas, XsdAccess.GetIndexValue("XsdSimple"), null);
            XsdAccess.SetSchema(this.Schemas, XsdAccess.GetIndexValue("XsdZCBase"), null);
            XsdAccess.SetSchema(this.Schemas, XsdAccess.GetIndexValue("XsdZCUserInfo"), null);
            this.Schemas.Compile();
            this.setSchemas(this.Schemas, null);

            // ライセンスの有効・無効
            this._isLicenseCorrect = correctLicense;
            // ライセンスのインストール日
            this._installedDate = installedDay;
            // 製品条件
            this._productMode = productMode;
            Logging.DebugFinishing();
        }

        /// <summary>
        /// 引数を指定せずにSettingsクラスの新しいインスタンスを初期化します。
        /// </summary>
        public Settings()
            : this(String.Empty)
        {
        }

        /// <summary>
        /// ひな型XDocumentを作成します。
        /// できあがったXDocumentは、唯一のルートXElementを含んでいます。
        /// </summary>
        public new XDocument CreateRoot()
        {
            Logging.DebugBegan();
            // The base root carries the ZGN settings version; the xmlns:base declaration added
            // next binds the prefix to the NsZcBase namespace.
            XDocument document = base.CreateRoot(Common.GetZGNSettingsVersion());
            document.Root.Add(new XAttribute((XNamespace.Xmlns + "base"), XsdAccess.GetIndexValue("NsZcBase")));

            // UserType gets a Protocol child holding ZGN; CreateUser later appends the client
            // element beside it.
            XElement usertype = new XElement("UserType", new XElement("Protocol", Settings.XV_PROTOCOL));
            document.Root.Add(usertype);

            // FileType starts empty; CreateFile and Copy append file entries to it, so it must
            // exist before either is called.
            XElement filetype = new XElement("FileType");
            document.Root.Add(filetype);

            return document;
        }

        /// <summary>
        /// Requires a document from CreateRoot, since the client block is added to the existing
        /// UserType element; without it the Add call throws on a null element.
        /// </summary>
        public override void CreateUser(XDocument setting, String user)
        {
            Logging.DebugBegan();

            base.CreateUser(setting, user);

            // Comment must remain the last child: Load inserts any missing SSL and proxy blocks
            // just before it.
            XElement usertype = new XElement(Settings.XE_ZCT,
                new XElement(Settings.XE_USERCC, Index.DefaultCenterCode),
                new XElement(Settings.XE_SELFCC, Index.DefaultCenterCode),
                new XElement(Settings.XE_PASSWORD, Index.DefaultPassword),
                new XElement(Settings.XE_METHOD, Index.DefaultMethod),
                new XElement(Settings.XE_IP),
                new XElement(Settings.XE_PORT, Index.DefaultPort),
                new XElement(Settings.XE_RAS),
                new XElement(Settings.XE_RASUSER),
                new XElement(Settings.XE_RASPASS),
                new XElement(Settings.XE_REDIAL, Index.DefaultRedial),
                new XElement(Settings.XE_REDIALINT, Index.DefaultInterval),
                CreateSSLCertificationType(),
                CreateProxyType(),
                new XElement("Comment"));

            setting.Root.Element("UserType").Add(usertype);
        }

        /// <summary>
        /// XDocumentインスタンスに、SSL証明書に必要なタグを作成します。
        /// </summary>
        private XElement CreateSSLCertificationType()
        {
            // Builds a new element tree on each call, so every document gets its own SSL block
            // filled from the Index defaults.
            return new XElement(
                Settings.XE_SSL,
                new XElement(
                    Settings.XE_SSL_CERT_FILE,
                    Index.DefaultSSLCertFile),
                new XElement(
                    Settings.XE_SSL_PRIVATE,
                    Index.DefaultSSLPrivateKey), 
                new XElement(
                    Settings.XE_SSL_PASS,
                    Index.DefaultSSLPassword), 
                new XElement(
                    Settings.XE_SSL_VERIFY,
                    Index.DefaultSSLVerify), 
                new XElement(
                    Settings.XE_SSL_CRL,
                    Index.DefaultSSLCheckRevocation), 
                new XElement(
                    Settings.XE_SSL_COMMON_INFO,
                    Index.DefaultSSLUseCommonInfo), 
                new XElement(
                    Settings.XE_SSL_COMMON_NAME,
                    Index.DefaultSSLCheckServerCommonName));
        }

        /// <summary>
        /// Same pattern as the SSL builder: a new proxy block of mode, server, port, user and
        /// password, each taken from the Index defaults.
        /// </summary>
        private XElement CreateProxyType()
        {
            return new XElement(
                Settings.XE_PROXY,
                new XElement(
                    Settings.XE_PROXY_MODE,
                    Index.DefaultProxyMode), 
                new XElement(
                    Settings.XE_PROXY_SERVER,
                    Index.DefaultProxyServer),
                new XElement(
                    Settings.XE_PROXY_PORT,
                    Index.DefaultProxyPort), 
                new XElement(
                    Settings.XE_PROXY_USER,
                    Index.DefaultProxyUser), 
                new XElement(
                    Settings.XE_PROXY_PASS,
                    Index.DefaultProxyPassword));
        }

        /// <summary>
        /// 項目がなければ、追加する。
        /// </summary>
        /// <param name="addingCriteria">項目を追加するための条件。 true の場合は、項目を追加する。</param>
        /// <param name="addingFunction">項目があることを期待するルートとなる XElement に項目を追加するイベントハンドラ。</param>
        /// <param name="addingElement">追加される項目</param>
        private void AddElementIfAbsent<T>(Boolean addingCriteria, Action<T> addingFunction, T addingElement)
        {
            // The element argument is already built when this runs; when the condition is false it
            // is simply discarded.
            if (addingCriteria)
            {
                addingFunction(addingElement);
            }
        }

        /// <summary>
        /// 項目を補正するイベントハンドラ を作用させるかどうかを制御する。
        /// 制御判断は、外から与えられ、イベントハンドラを受け取る。
        /// このクラス内では、処理の制御だけをする。（内容の判定と適用は外の責任）
        /// </summary>
        /// <param name="criteria">項目を補正する場合は、true。</param>
        /// <param name="methodsToAdjust">項目を補正するイベントハンドラ。</param>
        public void AdjustElements(Func<Boolean> criteria, IEnumerable<Action> methodsToAdjust)
        {
            Logging.DebugBegan();
            // The condition is evaluated once; when false, the action sequence is not even
            // enumerated, and when true each action runs in the order the sequence yields it.
            if (criteria())
            {
                foreach (Action method in methodsToAdjust)
                {
                    method();
                }
            }
        }

        /// <summary>
        /// XDocumentインスタンスに、新規ファイル作成用のタグを作成します。
        /// </summary>
        public override void CreateFile(XDocument setting, String sendOrReceive)
        {
            Logging.DebugBegan();
            // The File child is created empty and the direction comes from the argument; nothing
            // checks for an existing entry with the same name, so repeated calls add duplicates.
            XElement file = new XElement(
                Settings.XE_ZFT,
                new XElement("File"),
                new XElement("SendOrReceive", sendOrReceive),
                new XElement(Settings.XE_ZFNAME, Index.DefaultFileName),
                new XElement(Settings.XE_FAKEY, Index.DefaultFileAccessKey),
                new XElement(Settings.XE_FSUB, Index.DefaultFileSubInfo),
                new XElement(Settings.XE_RECORDID, Index.DefaultRecordId),
                new XElement(Settings.XE_RECLEN, Index.DefaultRecordLength),
                new XElement(Settings.XE_COMPRESS, Index.DefaultCompressId),
                new XElement(Settings.XE_CYCLE, Index.DefaultIsCycleControl),
                new XElement(Settings.XE_RECCOUNT, Index.DefaultRecordCount),
                new XElement(Settings.XE_TEXTLEN, Index.DefaultTextLength),
                new XElement(Settings.XE_ISDELETESENDFILE, Index.DefaultIsDeleteSendFile),
                new XElement(Settings.XE_ISNORECEIVEFILE, Index.DefaultIsNoReceiveFile),
                new XElement("SendDataFile"),
                new XElement("ReceiveDataFile"),
                new XElement("Comment"));

            setting.Root.Element("FileType").Add(file);
        }

        /// <summary>
        /// 個別ロジック
        /// 指定されたファイル名と、ファイル内のユーザー名が一致するかどうかを検証します。
        /// </summary>
        /// <param name="name">検証するファイル</param>
        protected override void validateWithoutSchema(String name)
        {
            Logging.DebugBegan();
            // Compares the User value with the file name minus its extension, ignoring case
            // through ToLower: for abc.xml a User value of ABC passes and abd fails.
            String fullName = this.createFullName(name);
            try
            {
                // ファイル名から抽出したユーザー名（ファイル名）と、ファイルを読み込んで抽出したユーザー名が一致するかどうか？
                String fileName = Path.GetFileNameWithoutExtension(fullName);
                // A missing root, UserType or User element throws here or in the comparison below,
                // and the catch block turns that into an invalidation message.
                XElement usrTy = XDocument.Load(fullName).Root.Element("UserType");
                if (!usrTy.Element("User").Value.ToLower().Equals(fileName.ToLower())
                   )
                {
                    this.putInvalidXmlMessage(
                        InvalidationTypeValues.SecondaryInvalidToUseWithErrMsg, 0, 0,
                      usrTy.Element("User").Name.LocalName,
                        this.settingDirectory, name,
                      Index.UserIsDifferentFromFileName);
                    // A mismatch keeps the file usable only with an error message; the same
                    // invalidation level is set when loading fails in the catch.
                    this.InvalidationType = InvalidationTypeValues.SecondaryInvalidToUseWithErrMsg;
                }
            }
            catch (Exception e)
            {
                this.putInvalidXmlMessage(InvalidationTypeValues.ThirdlyInvalidBeforeCorrect, this.settingDirectory, name, e.Message);
                this.InvalidationType = InvalidationTypeValues.SecondaryInvalidToUseWithErrMsg;
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 個別ロジック
        /// ライセンスが有効かどうか。
        /// 無効なら、エラーメッセージを作成します。
        /// </summary>
        /// <param name="name">.xmlファイルを含まない名称</param>
        protected override void validateLicense(String name)
        {
            Logging.DebugBegan();
            // Only the file timestamp check below uses the full name; the license check itself
            // ignores the file.
            String fileName = this.createFullName(name);

            // 有効、無効で処理を分岐し、無効なら必ずエラーになるようにする。
            if (!this._isLicenseCorrect)
            {
                // An invalid license rejects every file regardless of its content and returns at
                // once.
                this.putInvalidXmlMessage(InvalidationTypeValues.ForcedInvalidRegardlessFile, this.settingDirectory, name, Index.NoLicense);
                this.InvalidationType = InvalidationTypeValues.FirstlyInvalidToUseWithoutErrMg;
                return;
            }
            else
            {
                FileInfo fi = new FileInfo(fileName);
                // Only a product mode of zero or less gets the timestamp check; any positive mode
                // accepts the file as soon as the license is valid.
                if (0 >= this._productMode)
                {
                    // The dates are compared as strings, which matches date order only if the
                    // install date uses the same year/month/day layout; a file last written before
                    // the install date is marked expired.
                    if (String.Compare(fi.LastWriteTime.ToString("yyyy/MM/dd"), this._installedDate) < 0)
                    {
                        this.putInvalidXmlMessage(InvalidationTypeValues.FirstlyInvalidToUseWithoutErrMg, this.settingDirectory, name, Index.Expired);
                        this.InvalidationType = InvalidationTypeValues.FirstlyInvalidToUseWithoutErrMg;
                        return;
                    }
                }
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// --------------  Index.xmlを出力する CreateIndex() の為に追加定義  ------------- 
        /// TreeListViewに設定するデータテーブルを作成します。
        /// </summary>
        /// <returns></returns>
        private DataTable createDataTable()
        {
            // Any earlier tree table is removed first, so each CreateIndex call starts with an
            // empty table inside the shared DataSet.
            Logging.DebugBegan();

            // データ列の定義

            if (this._DsZgnTree.Tables.Contains(Index.TreeDataTableName))
            {
                this._DsZgnTree.Tables.Remove(Index.TreeDataTableName);
            }
            DataTable dt = this._DsZgnTree.Tables.Add(Index.TreeDataTableName);
            // Column types come from type names held in Index; an exception here is only logged,
            // and the table returned may then lack columns.
            try
            {
                // 0
                dt.Columns.Add(TreeListColumns.IntStatus.ToString(),
                    System.Type.GetType(Index.DataTypeInt));
                // 1
                dt.Columns.Add(TreeListColumns.StrProtocol.ToString(),
                    System.Type.GetType(Index.DataTypeString));
                // 2
                dt.Columns.Add(TreeListColumns.IntUser.ToString(),
                    System.Type.GetType(Index.DataTypeInt));
                // 3
                dt.Columns.Add(TreeListColumns.StrUser.ToString(),
                    System.Type.GetType(Index.DataTypeString));
                // 4
                dt.Columns.Add(TreeListColumns.IntFile.ToString(),
                    System.Type.GetType(Index.DataTypeInt));
                // 5
                dt.Columns.Add(TreeListColumns.StrFile.ToString(),
                    System.Type.GetType(Index.DataTypeString));
                // NoEdit
                dt.Columns.Add(TreeListColumns.StrNoEdit.ToString(),
                    System.Type.GetType(Index.DataTypeString));
                // Note
                dt.Columns.Add(TreeListColumns.StrNote.ToString(),
                    System.Type.GetType(Index.DataTypeString));

            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            return dt;
        }

        /// <summary>
        /// --------------  Index.xmlを出力する CreateIndex() の為に追加定義  ------------- 
        /// TreeListViewに設定するデータテーブルをユーザーのrow単位で作成します。
        /// </summary>
        /// <param name="dtZgnTree"></param>
        /// <param name="user"></param>
        /// <returns></returns>
        private DataRow createUserRow(DataTable dtZgnTree, XElement user)
        {
            Logging.DebugBegan();

            // NewRow only creates a row matching the table's columns; the caller adds it. Status
            // and file columns stay DBNull on user rows.
            DataRow dr = dtZgnTree.NewRow();
            try
            {
                dr[TreeListColumns.StrProtocol.ToString()] = Index.ProtocolName;
                dr[TreeListColumns.IntUser.ToString()] = (Common.TryParseInt(Index.ImageIndexUser));
                // Expects the User element built in CreateIndex, which has Name and Comment
                // children rather than the raw settings layout.
                dr[TreeListColumns.StrUser.ToString()] = user.Element("Name").Value;
                dr[TreeListColumns.StrNote.ToString()] = user.Element("Comment").Value;
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }

            return dr;
        }

        /// <summary>
        /// --------------  Index.xmlを出力する CreateIndex() の為に追加定義  ------------- 
        /// TreeListViewに設定するデータテーブルをファイルのrow単位で作成します。
        /// </summary>
        /// <param name="dtZgnTree"></param>
        /// <param name="user"></param>
        /// <param name="ft"></param>
        /// <returns></returns>
        private DataRow createFileRow(DataTable dtZgnTree, XElement user, XElement ft)
        {
            Logging.DebugBegan();

            // Works on the File element built in CreateIndex, whose Name child holds the value of
            // the raw entry's File element.
            DataRow dr = dtZgnTree.NewRow();
            try
            {
                dr[TreeListColumns.StrProtocol.ToString()] = Index.ProtocolName;
                dr[TreeListColumns.IntUser.ToString()] = (Common.TryParseInt(Index.ImageIndexUser));
                dr[TreeListColumns.StrUser.ToString()] = user.Element("Name").Value;
                // Only the exact text Send selects the send-file image; any other value, including
                // an empty one, selects the receive-file image.
                dr[TreeListColumns.IntFile.ToString()] =
                    (ft.Element("SendOrReceive").Value.Equals("Send"))
                        ? Common.TryParseInt(Index.ImageIndexSendFile)
                        : Common.TryParseInt(Index.ImageIndexReceiveFile);
                dr[TreeListColumns.StrFile.ToString()] = ft.Element("Name").Value;
                dr[TreeListColumns.StrNote.ToString()] = ft.Element("Comment").Value;
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }

            return dr;
        }

        /// <summary>
        /// Modifies the given document in place and returns the same instance, so callers may use
        /// either reference.
        /// </summary>
        private XDocument repairXDocument(XDocument document)
        {
            Logging.DebugBegan();
            // The query is lazy; it is first enumerated inside repairXElements, which walks the
            // root's direct children.
            IEnumerable<XElement> elements =
                from element
                in document.Root.Elements()
                select element;
            repairXElements(elements);

            return document;
        }

        private IEnumerable<XElement> repairXElements(IEnumerable<XElement> elements)
        {
            Logging.DebugBegan();
            foreach (XElement element in elements)
            {
                // A Comment element is skipped with all of its content, so comment text keeps its
                // spacing exactly as written.
                if (!element.Name.Equals((XName)"Comment"))
                {
                    if (element.HasElements)
                    {
                        // Elements with children are walked recursively; only leaf values are
                        // changed.
                        repairXElements(element.Elements());
                    }
                    else
                    {
                        // Only the characters in WhiteSpaceCollapse at both ends are removed;
                        // inner characters stay, so a value padded on both sides keeps only its
                        // inner text.
                        element.Value = element.Value.Trim(XsdAccess.WhiteSpaceCollapse);
                    }
                }
            }
            // The same sequence that was passed in is returned; the callers in this class ignore
            // it.
            return elements;
        }

        /// <summary>
        /// .Netの標準機能では、指定したフォルダ配下のファイルを指定された拡張子で列挙する機能しか持ちません。
        /// ファイル名の形式を絞る場合は、検索が必要なために、Linqを参照します。
        /// このメソッドは、Index.xmlを出力すると共にTreeDataSetも作成して、
        /// Settingのグローバル変数に保存できるように修正しています。
        /// </summary>
        public override XDocument CreateIndex(String settingName, InvalidMessageCallback callback)
        {
            Logging.DebugBegan();

            // The base class builds the index document; each valid user is appended to its root
            // below.
            XDocument document = base.CreateIndex(settingName, callback);

            DirectoryInfo di = new DirectoryInfo(this.settingDirectory);
            // A separate instance reads the license afresh and receives the callback, so
            // validation messages for each file go to the caller.
            Settings inSettings = new Settings();
            inSettings.InvalidXmlMessage = callback;

            // Index　ファイルのための情報をDataTableに保持する
            // 外側の複数件情報を一度に表示する場合は、dataserに作成してから画面へ送る。
            DataTable dtZgnTree = this.createDataTable();

            // GetFiles with a three-letter extension pattern can also return longer extensions
            // such as .xmlx; this pattern keeps only names ending exactly in lowercase .xml with
            // at least one character before it.
            String filterPattern = "^.+[.]xml$";

            // 全銀協依頼人の情報だけをファイルから読み込んで取り出して、Validation さらに必要なものだけを入れて編集する。
            foreach (
                FileInfo fi
                in from fi
                   in di.GetFiles("*.xml")
                   where Regex.IsMatch(fi.Name, filterPattern)
                   orderby fi.Name
                   select fi
                )
            {
                // Only files whose validation succeeds are indexed; any other file is left out of
                // both the document and the table.
                inSettings.Validate(fi.FullName);
                if (InvalidationTypeValues.ValidationSucceed == inSettings.InvalidationType)
                {
                    // 分割したそれぞれで使い回せないので、読みこことと整形ゾーンを分けている。
                    XDocument doc = this.repairXDocument(XDocument.Load(fi.FullName));

                    XElement user = new XElement("User");
                    user.Add(
                        new XElement("Protocol", Settings.XV_PROTOCOL),
                        new XElement("Name", doc.Root.Element("UserType").Element("User").Value),
                        new XElement("Comment", doc.Root.Element("UserType").Element(Settings.XE_ZCT).Element("Comment").Value));

                    // Entries are sorted by direction text descending, then by File name; with the
                    // values Send and Receive, send entries come first because S sorts after R.
                    IOrderedEnumerable<XElement> sendRec = from xe
                                                           in doc.Root.Element("FileType").Elements(Settings.XE_ZFT)
                                                           orderby xe.Element("SendOrReceive").Value descending,
                                                               xe.Element("File").Value
                                                           select xe;

                    // 依頼人ユーザごとの情報出力
                    dtZgnTree.Rows.Add(this.createUserRow(dtZgnTree, user));
                    foreach (XElement ft in sendRec)
                    {
                        XElement file = new XElement("File");
                        file.Add(
                            new XElement("Name", ft.Element("File").Value),
                            new XElement("SendOrReceive", ft.Element("SendOrReceive").Value),
                            new XElement("Comment", ft.Element("Comment").Value));

                        // ファイルごとの情報出力
                        user.Add(file);
                        // The row is built from the new File element, which has the Name child
                        // that createFileRow reads.
                        dtZgnTree.Rows.Add(this.createFileRow(dtZgnTree, user, file));
                    }
                    // The user is attached to the index only after all of its files were added to
                    // it.
                    document.Root.Add(user);
                }
            }

            return document;
        }

        public override XDocument CreateIndex(InvalidMessageCallback callback)
        {
            // Both short overloads pass the fixed setting name Communication; the parameterless
            // one passes no callback.
            return this.CreateIndex("Communication", callback);
        }

        public override XDocument CreateIndex()
        {
            return this.CreateIndex("Communication", null);
        }

        public XElement Copy(XDocument data, IEnumerable<XElement> file)
        {
            Logging.DebugBegan();
            // Stays null when any part fails to build, and in that case nothing is added to the
            // target document.
            XElement copy = null;
            try
            {
                // Each value is the first matching child found in the given elements; a missing
                // child makes First throw, which is logged. The File and direction values are
                // copied unchanged, so the target gets a second entry with the same name unless
                // the caller renames it.
                copy = new XElement(Settings.XE_ZFT,
                    new XElement("File", file.Elements("File").First().Value),
                    new XElement("SendOrReceive", file.Elements("SendOrReceive").First().Value),
                    new XElement(Settings.XE_ZFNAME, file.Elements(Settings.XE_ZFNAME).First().Value),
                    new XElement(Settings.XE_FAKEY, file.Elements(Settings.XE_FAKEY).First().Value),
                    new XElement(Settings.XE_FSUB, file.Elements(Settings.XE_FSUB).First().Value),
                    new XElement(Settings.XE_RECORDID, file.Elements(Settings.XE_RECORDID).First().Value),
                    new XElement(Settings.XE_RECLEN, file.Elements(Settings.XE_RECLEN).First().Value),
                    new XElement(Settings.XE_COMPRESS, file.Elements(Settings.XE_COMPRESS).First().Value),
                    new XElement(Settings.XE_CYCLE, file.Elements(Settings.XE_CYCLE).First().Value),
                    new XElement(Settings.XE_RECCOUNT, file.Elements(Settings.XE_RECCOUNT).First().Value),
                    new XElement(Settings.XE_TEXTLEN, file.Elements(Settings.XE_TEXTLEN).First().Value),
                    new XElement(Settings.XE_ISDELETESENDFILE, file.Elements(Settings.XE_ISDELETESENDFILE).First().Value),
                    new XElement(Settings.XE_ISNORECEIVEFILE, file.Elements(Settings.XE_ISNORECEIVEFILE).First().Value),
                    new XElement("SendDataFile", file.Elements("SendDataFile").First().Value),
                    new XElement("ReceiveDataFile", file.Elements("ReceiveDataFile").First().Value),
                    new XElement("Comment", file.Elements("Comment").First().Value));

                // The copy is added to the target document's FileType; if that fails after the
                // copy was built, the copy is still returned but not attached.
                data.Root.Element("FileType").Add(copy);
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            return copy;
        }

        /// <summary>
        /// 引数を指定しないで、Load(String name) をオーバーロードする。
        /// このとき、自分この path プロパティで取得して、name を設定している。
        /// </summary>
        /// <returns>エレメントを含むXDocument</returns>
        public override XDocument Load()
        {
            Logging.DebugBegan();
            // Uses the path built in the constructor from the name given there.
            return this.Load(base.path);
        }

        /// <summary>
        /// 指定された名称に.xmlを追加して、読込対象のファイルとする。
        /// 既定のフォルダは使用しない。
        /// <param name="name">読込むファイル名 例)user→user.xml (アクセスパーミッションに従う)</param>
        /// </summary>
        public override XDocument Load(String name)
        {
            Logging.DebugBegan();

            XDocument doc = base.Load(name);

            // The document must contain UserType, the client element and its Comment, since the
            // AddBeforeSelf delegate is bound to Comment before the call. The missing SSL block
            // goes right before Comment.
            this.AddElementIfAbsent<XElement>(
                doc.Root.Element("UserType").Element(Settings.XE_ZCT).Elements(Settings.XE_SSL).Count() <= 0,
                doc.Root.Element("UserType").Element(Settings.XE_ZCT).Element("Comment").AddBeforeSelf,
                CreateSSLCertificationType());

            // A missing proxy block is also inserted before Comment, so it ends up after the SSL
            // block, as in CreateUser.
            this.AddElementIfAbsent<XElement>(
                doc.Root.Element("UserType").Element(Settings.XE_ZCT).Elements(Settings.XE_PROXY).Count() <= 0,
                doc.Root.Element("UserType").Element(Settings.XE_ZCT).Element("Comment").AddBeforeSelf,
                CreateProxyType());

            // バージョンアップ対応：「企業名」による証明書アクセス制御の追加
            this.AddElementIfAbsent<XElement>(
                doc.Root.Element("UserType").Element(Settings.XE_ZCT).Element(Settings.XE_SSL).Elements(Settings.XE_SSL_COMMON_NAME).Count() <= 0,
                doc.Root.Element("UserType").Element(Settings.XE_ZCT).Element(Settings.XE_SSL).Element(Settings.XE_SSL_COMMON_INFO).AddAfterSelf,
                new XElement(XE_SSL_COMMON_NAME, Index.DefaultSSLCheckServerCommonName));

            // Values are trimmed after the defaults are added, so callers always get the cleaned
            // document.
            return this.repairXDocument(doc);
        }

        /// <summary>
        /// 'File'列に一致するXElementをLinqにより抽出します。
        /// AccessParametersを使わないでそのまま実装していた為、XDocumentを引数にした Linq文字列のメソッド追加です。
        /// </summary>
        /// <param name="user">XDocumentのロード情報</param>
        /// <param name="file">ファイル名</param>
        /// <param name="sor">ファイル送受信区分</param>
        /// <returns></returns>
        public static XElement GetFile(XDocument user, String file, SendOrReceiveValues sor)
        {
            Logging.DebugBegan();

            // Returns the first entry matching both the file name and the direction, or null when
            // none matches.
            XElement result = null;
            IEnumerable<XElement> files = ComSettings.getFileQuery(user, Settings.XE_ZFT, file);
            files = ComSettings.getFileQuery(user, Settings.XE_ZFT, file, sor);
            if (0 < files.Count())
            {
                result = files.First();
            }

            return result;
        }

        /// <summary>
        /// File名 に一致するファイル情報を取得します。
        /// </summary>
        /// <param name="user"></param>
        /// <param name="file"></param>
        /// <returns>該当ファイル情報</returns>
        public static IEnumerable<XElement> GetFiles(XDocument user, String file)
        {
            Logging.DebugBegan();

            // Matches by file name only, so both the send and the receive entry with that name can
            // be returned.
            return ComSettings.getFilesQuery(user, Settings.XE_ZFT, file);
        }

        /// <summary>
        /// レコードIDの値を表します。
        /// </summary>
        public enum RecordIDValues
        {
            /// <summary>
            /// Fixed maps to 0 and Binary to 1 when cast to an integer.
            /// </summary>
            Fixed = 0,
            Binary = 1,
        }
        /// <summary>
        /// In this and the next three enums True is 0 and False is 1, so casting True to an integer
        /// gives 0, not 1.
        /// </summary>
        public enum CompressIDValues
        {
            True = 0,
            False = 1,
        }
        public enum IsCycleControlValues
        {
            True = 0,
            False = 1,
        }
        public enum IsDeleteSendFileValues
        {
            True = 0,
            False = 1,
        }
        public enum IsNoReceiveFileValues
        {
            True = 0,
            False = 1,
        }
        public enum MethodValues
        {
            /// <summary>
            /// PC maps to 0 and Basic to 1.
            /// </summary>
            PC = 0,
            Basic = 1,
        }
    }
}
