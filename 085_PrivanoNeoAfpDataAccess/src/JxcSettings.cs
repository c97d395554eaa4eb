/*
 * Holds the settings for J-Alert communication users and files, kept in a "JX" subfolder of the
 * base settings directory and checked against the product license. The constructors chain: the
 * parameterless one calls the name one, which first runs the four-argument one (folder, file path,
 * schemas) and then replaces the placeholder license values with those read from License.
 * validateLicense uses those stored license fields, and validateWithoutSchema checks that a file's
 * user matches its file name. CreateIndex fills the Users and Files DataSets on first use and
 * keeps them, turning them into an XML tree of users and their send and receive files.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using System.Data;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// Jアラート通信設定情報
    /// </summary>
    public class JxcSettings : Base.DataAccesses.ComSettings, IDisposable
    {
        /// <summary>
        /// ライセンス認証
        /// </summary>
        private bool _isLicenseCorrect;

        /// <summary>
        /// インストール日
        /// </summary>
        private string _installedDate;

        /// <summary>
        /// 稼動日数
        /// </summary>
        private int _productMode;

        /// <summary>
        /// XName : Jアラート形態
        /// </summary>
        public const string XE_JCT = "JXClientType";

        /// <summary>
        /// XName : 接続URL
        /// </summary>
        public const string XE_URL = "HostURL";

        /// <summary>
        /// XName : 送信ファイル形態
        /// </summary>
        public const string XE_JFTSEND = "JXCFileTypeSend";

        /// <summary>
        /// XName : 受信ファイル形態
        /// </summary>
        public const string XE_JFTRECEIVE = "JXCFileTypeReceive";

        /// <summary>
        /// XName : 受信ボックスファイル形態
        /// </summary>
        public const string XE_JFTBOX = "JXCFileTypeBoxReceive";

        /// <summary>
        /// XV : プロトコル
        /// </summary>
        public const string XV_PROTOCOL = "JXC";

        /// <summary>
        /// ユーザ表データセット
        /// </summary>
        public DataSet Users { get; protected set; }

        /// <summary>
        /// ファイル表データセット
        /// </summary>
        public DataSet Files { get; protected set; }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="name">ユーザ名 or ファイル名</param>
        public JxcSettings(string name)
            : this(name, false, string.Empty, 0)
        {
            // The chained constructor has already stored placeholder license values (false, empty
            // date, 0); this body overwrites them with the values read from License.
            Logging.DebugBegan();
            // ライセンス認証
            this._isLicenseCorrect = false;
            string errorCode = string.Empty;
            string errorMessage = string.Empty;

            License license = new License();
            //ライセンス情報を取得する。
            license.SetLicenseProperty();
            // The result for the AfpCommInfo function decides whether validateLicense rejects
            // files before any date check.
            this._isLicenseCorrect = license.IsActivateFunctionCheck(License.FunctionMode.AfpCommInfo, out errorCode, out errorMessage);
            this._installedDate = license.InstallDate;
            this._productMode = license.ProductMode;
            // Leaving both sets null makes the first CreateIndex call load them.
            this.Users = null;
            this.Files = null;
            Logging.DebugFinishing();
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="name">ユーザ名 or ファイル名</param>
        /// <param name="correctLicense">ライセンス認証［true : 正しい, false : 誤っている］</param>
        /// <param name="installedDay">インストール日</param>
        /// <param name="productMode">稼動日数</param>
        public JxcSettings(string name, bool correctLicense, string installedDay, int productMode)
            : base(name)
        {
            // The "JX" subfolder is appended before the folder check and path creation below, so
            // for a base directory D both work on D\JX.
            Logging.DebugBegan();
            // 設定情報の作成
            this.settingDirectory = string.Format("{0}\\{1}", this.settingDirectory, "JX");

            // 作成するディレクトリの名前
            string errorCode = string.Empty;
            Common.GetInstance().CheckFolder(this.settingDirectory, string.Empty, ref errorCode);

            // ユーザ情報 or ファイルリストの絶対パス
            this.path = createFullName(name);

            // The schema set is built from the XsdUserInfo entry and compiled before it is passed
            // to setSchemas.
            this.Schemas = new System.Xml.Schema.XmlSchemaSet();
            Base.DataAccesses.XsdAccess.SetSchema(this.Schemas, Base.DataAccesses.XsdAccess.GetIndexValue("XsdUserInfo"), null);
            this.Schemas.Compile();
            this.setSchemas(this.Schemas, null);

            // Callers of the one-argument constructor get these values replaced right after this
            // body runs.
            this._isLicenseCorrect = correctLicense;
            this._installedDate = installedDay;
            this._productMode = productMode;
            Logging.DebugFinishing();
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public JxcSettings()
            : this(string.Empty)
        {

        }

        /// <summary>
        /// デストラクタ
        /// </summary>
        ~JxcSettings()
        {
            // The finalizer runs the same release as Dispose, so both DataSets are freed even when
            // Dispose was never called.
            this.Dispose();
        }

        /// <summary>
        /// リソースの解放
        /// </summary>
        public void Dispose()
        {
            // Each set is nulled after disposal, so a second Dispose call does nothing and
            // CreateIndex reloads the data next time.
            if (this.Files != null)
            {
                this.Files.Dispose();
                this.Files = null;
            }
            if (this.Users != null)
            {
                this.Users.Dispose();
                this.Users = null;
            }
        }

        /// <summary>
        /// 不正チェック
        /// </summary>
        /// <param name="name">ファイル名</param>
        protected override void validateWithoutSchema(string name)
        {
            // Checks that the User value under the root's UserType element matches the file name
            // without its extension, ignoring case. For example, "abc.xml" holding User "ABC"
            // passes, while User "xyz" gives a Reading invalidation.
            Logging.DebugBegan();

            // 設定ディレクトリ
            string directory = this.settingDirectory;
            // 相対パス
            string filename = name;
            // 絶対パス
            string path = this.createFullName(name);

            try
            {
                // XmlDocumentの作成
                XDocument target = XDocument.Load(path);

                // 無効な設定内容
                XElement wrongConfig = target.Root.Element("UserType");
                string fileName = System.IO.Path.GetFileNameWithoutExtension(path);
                if (!wrongConfig.Element("User").Value.ToLower().Equals(fileName.ToLower()))
                {
                    this.putInvalidXmlMessage(Base.DataAccesses.InvalidationTypeValues.Reading, 0, 0, "User", directory, filename, Resources.Index.UserIsDifferentFromFileName);
                    this.InvalidationType = Base.DataAccesses.InvalidationTypeValues.Reading;
                }
            }
            catch (Exception e)
            {
                // Any exception, such as a load failure or a missing UserType or User element, is
                // reported with the Xml message type, but the stored invalidation type is Reading.
                this.putInvalidXmlMessage(Base.DataAccesses.InvalidationTypeValues.Xml, directory, filename, e.Message);
                this.InvalidationType = Base.DataAccesses.InvalidationTypeValues.Reading;
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// ライセンス認証
        /// </summary>
        /// <param name="name">相対パス</param>
        protected override void validateLicense(string name)
        {
            // The license flag is checked first. Without a valid license the file is rejected at
            // once and the date check is skipped.
            Logging.DebugBegan();
            // 設定ディレクトリ
            string directory = this.settingDirectory;
            // 絶対パス
            string path = this.createFullName(name);

            // ライセンス認証
            if (!this._isLicenseCorrect)
            {
                this.putInvalidXmlMessage(Base.DataAccesses.InvalidationTypeValues.NoLicense, directory, name, Resources.Index.NoLicense);
                this.InvalidationType = Base.DataAccesses.InvalidationTypeValues.NoActivation;
                return;
            }

            FileInfo fi = new FileInfo(path);
            // A product mode of zero or less is treated as trial mode. The file's last write date
            // is formatted to match the install-date string and compared as a string, so a file
            // last written before the install date compares lower and is reported as expired.
            if (0 >= this._productMode)
            {
                // 製品体験版通常モード
                if (string.Compare(fi.LastWriteTime.ToString("yyyy/MM/dd"), this._installedDate) < 0)
                {
                    this.putInvalidXmlMessage(Base.DataAccesses.InvalidationTypeValues.NoActivation, directory, name, Resources.Index.Expired);
                    this.InvalidationType = Base.DataAccesses.InvalidationTypeValues.NoActivation;
                    return;
                }
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// 設定情報のインデックスの作成
        /// </summary>
        /// <param name="settingName">相対パス</param>
        /// <returns>インデックスを表すXMLオブジェクト</returns>
        public XDocument CreateIndex(string settingName)
        {
            // Builds the index on the base document by adding one User element per user row, each
            // holding its send and receive files.
            Logging.DebugBegan();
            XDocument xDocument = base.CreateIndex(settingName, null);

            if (this.Files == null)
            {
                // Dispose clears any Users set left over while Files was null, so both sets are
                // then freshly created and filled together.
                this.Dispose();
                this.Files = Settings.CreateFileList();
                this.Users = Settings.CreateUserList();
                ErrorList errorList = new ErrorList();
                Settings settings = new Settings();
                settings.ReadAllUser(this.Users, this.Files, ref errorList);
            }

            // If loading left either set null, only the base document is returned.
            if ((this.Users == null) || (this.Files == null))
            {
                return xDocument;
            }
            // If either set has no tables, both are disposed and the document is returned without
            // user entries.
            if ((this.Users.Tables.Count == 0) || (this.Files.Tables.Count == 0))
            {
                this.Users.Dispose();
                this.Files.Dispose();
                return xDocument;
            }
            
            // Users are sorted by the User column. Each becomes a User element tagged with the JXC
            // protocol, with its name and comment.
            foreach (DataRow userRow in this.Users.Tables[0].AsEnumerable().OrderBy(c => c.Field<string>("User")))
            {
                XElement user = new XElement("User");
                user.Add(new XElement("Protocol", XV_PROTOCOL));
                user.Add(new XElement("Name", userRow["User"].ToString()));
                user.Add(new XElement("Comment", userRow["Comment"].ToString()));

                // ファイルを送信・受信順にソートする
                foreach (DataRow fileRow in from c in this.Files.Tables[0].AsEnumerable()
                                            where c.Field<string>("User").Equals(userRow["User"].ToString())
                                               && !c.Field<string>("SendOrReceive").Equals("BoxReceive")
                                            orderby c.Field<string>("SendOrReceive"), c.Field<string>("File")
                                            select c)
                {
                    // The query above takes only this user's rows, leaves out BoxReceive rows and
                    // sorts by direction and then file name, so "Receive" rows come before "Send"
                    // rows.
                    XElement file = new XElement("File");
                    file.Add(new XElement("Name", fileRow["File"].ToString()));
                    file.Add(new XElement("SendOrReceive", fileRow["SendOrReceive"].ToString()));
                    string comment = string.Empty;
                    // The comment column depends on the direction, compared without case. Any
                    // direction other than SEND or RECEIVE gives an empty comment.
                    if (fileRow["SendOrReceive"].ToString().ToUpper().Equals("SEND"))
                    {
                        comment = fileRow["JXCSend_Comment"].ToString();
                    }
                    else if (fileRow["SendOrReceive"].ToString().ToUpper().Equals("RECEIVE"))
                    {
                        comment = fileRow["JXCReceive_Comment"].ToString();
                    }
                    file.Add(new XElement("Comment", comment));
                    user.Add(file);
                }

                // The user is added to the root only after all of its files have been attached.
                xDocument.Root.Add(user);
            }
            return xDocument;
        }

        /// <summary>
        /// 設定情報のインデックスの取得
        /// </summary>
        /// <returns>ファイルツリーを表すインデックスのXMLオブジェクト</returns>
        public override XDocument CreateIndex()
        {
            // Uses "Communication" as the setting name passed to the base index.
            return this.CreateIndex("Communication");
        }

        #region 検索
        #region 通信あり＋XElement
        /// <summary>
        /// 通信ファイルリストの検索
        /// </summary>
        /// <param name="user">ユーザ情報</param>
        /// <param name="file">ファイル名</param>
        /// <param name="sor">送受信区分</param>
        /// <returns>一致した通信ファイル要素</returns>
        public static XElement GetFile(XDocument user, string file, Base.DataAccesses.ComSettings.SendOrReceiveValues sor)
        {
            // Searches using the JXClientType element name, the file name and the direction, and
            // returns the first match or null when nothing matches.
            Logging.DebugBegan();
            Logging.DebugBegan();
            // まず最初に見つかる要素を返します
            XElement result = null;
            IEnumerable<XElement> query = Base.DataAccesses.ComSettings.getFileQuery(user, JxcSettings.XE_JCT, file, sor);
            if (0 < query.Count())
            {
                result = query.First();
            }
            return result;
        }
        #endregion

        #region 通信あり＋IEnumerable<XElement>
        /// <summary>
        /// 通信ファイルリストの検索
        /// </summary>
        /// <param name="user">ユーザ情報</param>
        /// <param name="file">ファイル名</param>
        /// <returns>一致した通信ファイル要素一覧</returns>
        public static IEnumerable<XElement> GetFiles(XDocument user, string file)
        {
            Logging.DebugBegan();
            // The query from the base class is returned as it is, with no direction or client-type
            // filter added here.
            return Base.DataAccesses.ComSettings.getFilesQuery(user, file);
        }

        #endregion
        #endregion
    }
}
