/*
 * Manages XML definition files stored under the application's Settings folder: it resolves a name
 * to a full path, loads and saves documents, validates a file in stages, and reads schemas and
 * namespace strings that are embedded in the assembly. The constructor sets settingDirectory and
 * then path, in that order, and builds reader settings only when it is given a schema set.
 * Validate resets InvalidationType, reads the whole file so that schema errors reach
 * checkEverySchemaError, and then runs the overridable validateWithoutSchema and validateLicense
 * hooks only while the result is still OK. Each error goes through putInvalidXmlMessage to the
 * optional callback, so a caller reads InvalidationType for the final outcome and the callback for
 * the details.
 */
using System;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Schema;
using System.IO;
using System.Reflection;

using System.Resources;
using System.Runtime.CompilerServices;
using System.ComponentModel;


namespace Privano.Neo.Base.DataAccesses
{
    /// <summary>
    /// The aliases share values with the seven base members (OK=0 through Unknown=6), so a test
    /// such as == OK also matches None, valid and ValidationSucceed. Because OK is 0, it is also
    /// the default value of the enum.
    /// </summary>
    public enum InvalidationTypeValues
    {
        OK,
        Expiration,
        License,
        Logic,
        Schema,
        Structure,
        Unknown,
        // 他の部が使う名前（同じ種別を指す）
        None = OK, valid = OK, ValidationSucceed = OK,
        /// <summary>
        /// Each alias on these lines is the same number as the member it names, for example
        /// NoLicense and ForcedInvalidRegardlessFile are both 2, the value of License.
        /// </summary>
        NoLicense = License, ForcedInvalidRegardlessFile = License,
        NoActivation = Expiration, FirstlyInvalidToUseWithoutErrMg = Expiration,
        Reading = Logic, SecondaryInvalidToUseWithErrMsg = Logic, MalInformation = Logic,
        Xml = Structure, ThirdlyInvalidBeforeCorrect = Structure
    };

    //定義ファイル用コールバック関数の定義
    public delegate void InvalidMessageCallback(
        InvalidationTypeValues type,    //エラー種別
        int line,                       //行番号
        int position,                   //位置
        string element,                 //要素
        string directoryName,           //ディレクトリ名
        string fileName,                //ファイル名
        string message                  //メッセージ
    );
    /// <summary>
    /// Each instance holds its own resolved path, reader settings and last validation result, so
    /// one instance should validate one file at a time.
    /// </summary>
    public class XsdAccess
    {
        #region メンバ定義

        /// <summary>
        /// Holds the half-width space, the full-width ideographic space, CR, LF and tab, for use
        /// with Trim or Split.
        /// </summary>
        public static readonly char[] WhiteSpaceCollapse = " 　\r\n\t".ToCharArray();
        /// <summary>
        /// When this is null, setSchemas is never called and settings stays null.
        /// </summary>
        public XmlSchemaSet Schemas { get; protected set; }
        /// <summary>
        /// Holds the full path that createFullName built from the constructor's name. The
        /// parameterless Exist, Load and Save use it, and checkEverySchemaError falls back to it
        /// when an error carries no source URI.
        /// </summary>
        protected string path;
        /// <summary>
        /// Holds the unresolved constructor name; the parameterless Validate passes this value and
        /// not path, so that name is resolved again.
        /// </summary>
        private string _name = string.Empty;
        protected string settingDirectory;
        /// <summary>
        /// Stays null unless the constructor received a schema set.
        /// </summary>
        protected XmlReaderSettings settings;

        /// <summary>
        /// 不正なXML情報を通知するためのコールバック
        /// </summary>
        public InvalidMessageCallback InvalidXmlMessage { get; set; }

        /// <summary>
        /// 定義XMLファイル検証の結果エラーが起こった場合に返される値を設定する
        /// </summary>
        public InvalidationTypeValues InvalidationType { get; protected set; }

        #region 定義ファイル用　メンバ変数定義

        /// <summary>
        /// Holds the same text as IK_XSDZCUSER, a resource key in Schema.Index.
        /// </summary>
        protected const string XSD = "XsdZCUserInfo";
        public const string X_XSI = "http://www.w3.org/2001/XMLSchema-instance";
        public const string X_VERSION = "1.0";
        public const string X_ENCODING = "utf-8";
        public const string X_STANDALONE = "yes";
        /// <summary>
        /// CreateIndex produces a root named I_ROOT with an I_ROOT_ATTRIBUTE attribute, for example
        /// &lt;Index Setting="Main" /&gt;.
        /// </summary>
        public const string I_ROOT = "Index";
        public const string I_ROOT_ATTRIBUTE = "Setting";
        /// <summary>
        /// The IK_ values are resource keys for GetIndexValue, which returns the namespace URI or
        /// schema text stored under that key in Schema.Index.
        /// </summary>
        public const string IK_NSXS = "NsXs";
        public const string IK_NSXSI = "NsXsi";
        public const string IK_NSSIMPLE = "NsSimple";
        public const string IK_XSDSIMPLE = "XsdSimple";
        public const string IK_XSDJXMCBASE = "XsdJXMCBase";
        public const string IK_XSDUSERINFO = "XsdUserInfo";
        public const string IK_XSDZCBASE = "XsdZCBase";
        public const string IK_XSDZCUSER = "XsdZCUserInfo";
        public const string IK_XSDAFBASE = "XsdApplicationFlowBase";
        public const string IK_XSDAF = "XsdApplicationFlow";

        /// <summary>
        /// ApplicationFlow.xsdファイルの指定
        /// </summary>
        public const string XSD_APPLICATIONFLOW = "ApplicationFlow.xsd";
        /// <summary>
        /// ApplicationsInformation.xsdファイルの指定
        /// </summary>
        public const string XSD_APPLICATION_INFORMATION = "ApplicationsInformation.xsd";
        /// <summary>
        /// ArgumentTable.xsdファイルの指定
        /// </summary>
        public const string XSD_ARGUMENT_TABLE = "ArgumentTable.xsd";
        /// <summary>
        /// FileInformation.xsdファイルの指定
        /// </summary>
        public const string XSD_FILE_INFORMATION = "FileInformation.xsd";
        /// <summary>
        /// MultipleStartingControl.xsdファイルの指定
        /// </summary>
        public const string XSD_EXCLUSION = "MultipleStartingControl.xsd";
        /// <summary>
        /// ReceiveInformation.xsdファイルの指定
        /// </summary>
        public const string XSD_RECEIVE_INFORMATION = "ReceiveInformation.xsd";
        /// <summary>
        /// TreeNodeInlineList.xsdファイルの指定
        /// </summary>
        public const string XSD_TREENODE_INLINE = "TreeNodeInlineList.xsd";
        /// <summary>
        /// UserInfo.xsdファイルの指定
        /// </summary>
        public const string XSD_USERINFO = "UserInfo.xsd";

        /// <summary>
        /// ArgumentsTable bindingsエレメント
        /// </summary>
        public const string TN_ARGUMENT_TABLE = "ArgumentsTable";
        /// <summary>
        /// MultipleStartingControl bindingsエレメント
        /// </summary>
        public const string TN_EXCLUSION = "MultipleStartingControl";
        /// <summary>
        /// ReceiveInformation bindingsエレメント
        /// </summary>
        public const string TN_RECEIVE_INFORMATION = "ReceiveInformation";
        /// <summary>
        /// StateInformation bindingsエレメント
        /// </summary>
        public const string TN_APPLICATION_INFORMATION = "StateInformation";
        /// <summary>
        /// TreeNodeInlineList bindingsエレメント
        /// </summary>
        public const string TN_TREENODE_INLINE = "TreeNodeInlineList";

        #endregion 定義ファイル用　メンバ変数定義

        #endregion メンバ定義

        #region Constructor

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public XsdAccess() : this(null, null, string.Empty) { }

        /// <summary>
        /// コンストラクタ
        /// ファイル名を指定する
        /// </summary>
        /// <param name="name">ファイル名</param>
        public XsdAccess(string name) : this(null, null, name) { }

        /// <summary>
        /// コンストラクタ
        /// 不正なXML情報を通知するコールバックを指定する
        /// </summary>
        /// <param name="invalidMessageCallback">不正なXML情報を通知するためのコールバック</param>
        public XsdAccess(InvalidMessageCallback invalidMessageCallback) : this(null, invalidMessageCallback, string.Empty) { }

        /// <summary>
        /// コンストラクタ
        /// ファイル名を指定する
        /// 不正なXML情報を通知するコールバックを指定する
        /// </summary>
        /// <param name="invalidMessageCallback">不正なXML情報を通知するためのコールバック</param>
        /// <param name="name">ファイル名</param>
        public XsdAccess(InvalidMessageCallback invalidMessageCallback, string name) : this(null, invalidMessageCallback, name) { }

        /// <summary>
        /// コンストラクタ
        /// 外部からスキーマを指定する
        /// </summary>
        /// <param name="xsd">外部スキーマセット</param>
        public XsdAccess(XmlSchemaSet xsd) : this(xsd, null, string.Empty) { }

        /// <summary>
        /// コンストラクタ
        /// 外部からスキーマを指定する
        /// ファイル名を指定する
        /// </summary>
        /// <param name="xsd">外部スキーマセット</param>
        /// <param name="name">ファイル名</param>
        public XsdAccess(XmlSchemaSet xsd, string name) : this(xsd, null, name) { }

        /// <summary>
        /// コンストラクタ
        /// 外部からスキーマを指定する
        /// 不正なXML情報を通知するコールバックを指定する
        /// </summary>
        /// <param name="xsd">外部スキーマセット</param>
        /// <param name="invalidMessageCallback">不正なXML情報を通知するためのコールバック</param>
        public XsdAccess(XmlSchemaSet xsd, InvalidMessageCallback invalidMessageCallback) : this(xsd, invalidMessageCallback, string.Empty) { }

        /// <summary>
        /// コンストラクタ
        /// 外部からスキーマを指定する
        /// ファイル名を指定する
        /// 不正なXML情報を通知するコールバックを指定する
        /// </summary>
        /// <param name="xsd">外部スキーマセット</param>
        /// <param name="invalidMessageCallback">不正なXML情報を通知するためのコールバック</param>
        /// <param name="name">ファイル名</param>
        public XsdAccess(XmlSchemaSet xsd, InvalidMessageCallback invalidMessageCallback, string name)
        {
            Logging.DebugBegan();

            _name = name;

            settingDirectory = string.Format("{0}\\{1}", Common.GetInstance().ApplicationPath, "Settings");

            // Starts as OK so that a fresh instance reports no error before Validate runs.
            InvalidationType = InvalidationTypeValues.OK;

            Schemas = xsd;
            InvalidXmlMessage = invalidMessageCallback;
            // An empty name makes path the Settings folder itself, not a file. A null name throws
            // here, because createFullName calls name.Equals.
            path = createFullName(name);
            // Without a schema set, settings is left null. Validate then calls XmlReader.Create
            // with null settings, which uses the default settings, so only well-formedness is
            // checked.
            if (Schemas != null)
            {
                setSchemas(xsd, invalidMessageCallback);
            }


            Logging.DebugFinishing();
        }

        #endregion Constructor

        /// <summary>
        /// ファイルが存在するかチェック
        /// </summary>
        /// <param name="name">ファイル名</param>
        public virtual bool Exist(string name)
        {
            Logging.DebugBegan();

            bool result = false;

            // createFullName runs outside the try, so a name it rejects throws to the caller
            // instead of returning false.
            string fullName = createFullName(name);
            try
            {
                // FileInfo.Exists is false for a directory, so Exist("") returns false even when
                // the Settings folder exists. Any exception from FileInfo is also treated as
                // false.
                result = (new FileInfo(fullName).Exists);
            }
            catch (Exception)
            { }

            return result;
        }

        /// <summary>
        /// ファイルが存在するかチェック
        /// </summary>
        public bool Exist()
        {
            Logging.DebugBegan();

            // path is already resolved and is passed through createFullName again. An absolute
            // path such as C:\App\Settings\X.xml parses as an absolute URI and comes back
            // unchanged.
            return Exist(path);
        }

        /// <summary>
        /// この設定情報から情報をロードする
        /// </summary>
        /// <param name="name">外部に指定されたインデックス情報の名前</param>
        public virtual XDocument Load(string name)
        {
            Logging.DebugBegan();

            // Resolves the name in the same way as Exist and Save, so "UserInfo" loads
            // Settings\UserInfo.xml.
            string directory = createFullName(name);

            return XDocument.Load(directory);
        }

        /// <summary>
        /// 内部で指定されたインデックス情報で、
        /// この設定情報から情報をロードする
        /// </summary>
        public virtual XDocument Load()
        {
            Logging.DebugBegan();

            // Uses path as it is. After construction with an empty name, path is the Settings
            // folder, not a file.
            return XDocument.Load(path);
        }

        /// <summary>
        /// この設定情報へ情報をセーブする
        /// </summary>
        /// <param name="name">外部に指定されたインデックス情報の名前</param>
        /// <param name="document">保存データ</param>
        public void Save(string name, XDocument document)
        {
            Logging.DebugBegan();

            string directory = createFullName(name);
            // Writes to the resolved path and replaces any existing file with that name.
            document.Save(directory);
        }

        /// <summary>
        /// この設定に情報をストアする
        /// 内部で指定されたインデックス情報で、
        /// この設定情報へ情報をセーブする
        /// </summary>
        /// <param name="document">保存データ</param>
        public void Save(XDocument document)
        {
            Logging.DebugBegan();

            document.Save(path);
        }

        /// <summary>
        /// 設定ファイルの読み込みプロパティーを設定する
        /// </summary>
        /// <param name="xsd">設定ファイル</param>
        protected virtual void setSchemas(XmlSchemaSet xsd, InvalidMessageCallback invalidMessageCallback)
        {
            Logging.DebugBegan();

            settings = new XmlReaderSettings();
            // Takes the Schemas property and not the xsd parameter; the constructor passes the
            // same object for both.
            settings.Schemas = Schemas;
            // ProcessInlineSchema lets schemas embedded in the instance document take part in
            // validation. ReportValidationWarnings sends warnings to the handler, and
            // checkEverySchemaError then ignores them.
            settings.ValidationFlags |= XmlSchemaValidationFlags.ProcessInlineSchema;
            settings.ValidationFlags |= XmlSchemaValidationFlags.ReportValidationWarnings;
            settings.ValidationType = ValidationType.Schema;
            // With a handler attached, schema errors do not throw. The reader keeps going, so a
            // single Validate call can report every schema error in the file.
            settings.ValidationEventHandler += new ValidationEventHandler(checkEverySchemaError);

            settings.CloseInput = true;

            InvalidXmlMessage = invalidMessageCallback;

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 不正なXML情報を通知する
        /// </summary>
        /// <param name="type">エラー発生タイプ</param>
        /// <param name="line">行番号</param>
        /// <param name="position">位置</param>
        /// <param name="element">要素</param>
        /// <param name="directory">ディレクトリ</param>
        /// <param name="file">ファイル</param>
        /// <param name="message">メッセージ</param>
        protected void putInvalidXmlMessage(
            InvalidationTypeValues type,    //エラー種別
            int line,                       //行番号
            int position,                   //位置
            string element,                 //要素
            string directory,               //ディレクトリ名
            string file,                    //ファイル名
            string message                  //メッセージ
            )
        {
            Logging.DebugBegan();

            // With no callback, the message is dropped, but the caller has already set
            // InvalidationType, so the outcome is still recorded.
            if (InvalidXmlMessage != null)
            {
                InvalidXmlMessage(type, line, position, element, directory, file, message);
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 不正なXML情報を通知する
        /// </summary>
        /// <param name="type">エラー発生タイプ</param>
        /// <param name="line">行番号</param>
        /// <param name="positiion">位置</param>
        /// <param name="directory">ディレクトリ</param>
        /// <param name="file">ファイル</param>
        /// <param name="message">メッセージ</param>
        protected void putInvalidXmlMessage(
            InvalidationTypeValues type,    //エラー種別
            int line,                       //行番号
            int positiion,                  //位置
            string directory,               //ディレクトリ名
            string file,                    //ファイル名
            string message                  //メッセージ
            )
        {
            Logging.DebugBegan();

            // Passes an empty element name for errors that are not tied to one element.
            putInvalidXmlMessage(type, line, positiion, string.Empty, directory, file, message);

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 不正なXML情報を通知する
        /// </summary>
        /// <param name="type">エラー発生タイプ</param>
        /// <param name="directory">ディレクトリ</param>
        /// <param name="file">ファイル</param>
        /// <param name="message">メッセージ</param>
        protected void putInvalidXmlMessage(
            InvalidationTypeValues type,    //エラー種別
            string directory,               //ディレクトリ名
            string file,                    //ファイル名
            string message                  //メッセージ
            )
        {
            Logging.DebugBegan();

            // Line and position 0 mark an error that has no location in the file, such as a file
            // that cannot be opened.
            putInvalidXmlMessage(type, 0, 0, string.Empty, directory, file, message);

            Logging.DebugFinishing();
        }

        protected virtual string createFullName(string name)
        {
            Logging.DebugBegan();

            // An empty name resolves to the Settings folder itself.
            if (name.Equals(string.Empty))
                return settingDirectory;

            // URIとして有効な場合は
            try
            {
                Uri uriTest = new Uri(name, UriKind.Absolute);
                if (uriTest.IsAbsoluteUri)
                {
                    return name;
                }
            }
            catch (Exception)
            { }

            // 規格違反の文字列以外であれば...
            try
            {
                // A string that the Uri constructor rejects as a relative reference raises an
                // exception, which goes to the caller.
                new Uri(name, UriKind.Relative);
            }
            catch (Exception exception)
            {
                throw exception;
            }

            // Adds ".xml" unless the extension is exactly ".xml", and the test is case-sensitive.
            // "UserInfo" becomes {Settings}\UserInfo.xml, "UserInfo.xml" is kept as it is, and
            // "UserInfo.XML" becomes UserInfo.XML.xml.
            return string.Format("{0}\\{1}{2}", settingDirectory, name, Path.GetExtension(name).Equals(".xml") ? string.Empty : ".xml");
        }

        protected virtual void checkEverySchemaError(object sender, ValidationEventArgs e)
        {
            Logging.DebugBegan();

            // Only errors change the state; warnings return without any effect.
            if (e.Severity != XmlSeverityType.Warning)
            {
                // Once set, the result stays Schema for the rest of the read, because this handler
                // never sets it back to OK. Validate resets it before each run.
                InvalidationType = InvalidationTypeValues.Schema;

                string element = string.Empty;
                //Elementの取得
                XmlReader reader = sender as XmlReader;
                if (reader != null)
                {
                    // Takes the local name of the node the reader is on when the error is raised.
                    element = reader.LocalName;
                }
                else
                {
                    // Handles an XElement as sender, as when a document is validated through
                    // XDocument's Validate extension and not through a reader.
                    XElement elementObject = sender as XElement;
                    if (elementObject != null)
                    {
                        element = elementObject.Name.LocalName;
                    }
                }

                //ファイルパスと、行数、位置の取得
                int line = 0;
                int position = 0;
                string file = string.Empty;
                // Without an exception object, the line and position stay 0 and the file name
                // stays empty.
                XmlSchemaException exception = e.Exception;
                if (exception != null)
                {
                    line = exception.LineNumber;
                    position = exception.LinePosition;

                    if (exception != null && !string.IsNullOrEmpty(exception.SourceUri))
                    {
                        Uri uri = new Uri(exception.SourceUri);
                        file = uri.LocalPath;
                    }
                    else if (!string.IsNullOrEmpty(path))
                    {
                        // Falls back to this instance's own path when the error carries no source
                        // URI.
                        file = path;
                    }
                }

                putInvalidXmlMessage(
                    InvalidationTypeValues.Schema,
                    line,
                    position,
                    element,
                    (Path.GetDirectoryName(file)),
                    (Path.GetFileName(file)),
                    e.Message
                    );
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// インデックスファイルのスキーマ検証
        /// </summary>
        public virtual void Validate(string name)
        {
            Logging.DebugBegan();

            // Resolved outside the try, so a name that createFullName rejects throws instead of
            // being reported through the callback.
            string fullName = createFullName(name);

            // Reset before the read, so that the result reflects only this run.
            this.InvalidationType = InvalidationTypeValues.OK;

            try
            {
                // Reading every node to the end is what drives the validation; each schema error
                // calls checkEverySchemaError while the loop runs.
                using (XmlReader reader = XmlReader.Create(fullName, settings))
                {
                    while (reader.Read()) ;
                }
            }
            catch (XmlException exception)
            {
                // An XmlException means the file is not well-formed. Reading stops at that point,
                // and this replaces any Schema result that was recorded before it.
                InvalidationType = InvalidationTypeValues.Structure;
                putInvalidXmlMessage(
                    InvalidationTypeValues.Structure,
                    exception.LineNumber,
                    exception.LinePosition,
                    (Path.GetDirectoryName(fullName)),
                    (Path.GetFileName(fullName)),
                    exception.Message
                    );
            }
            catch (Exception exception)
            {
                // Any other failure, such as a file that is missing or cannot be opened, is
                // reported as Unknown with no line or position.
                this.InvalidationType = InvalidationTypeValues.Unknown;
                putInvalidXmlMessage(
                    InvalidationTypeValues.Unknown,
                    (Path.GetDirectoryName(fullName)),
                    (Path.GetFileName(fullName)),
                    exception.Message
                    );
            }

            // スキーマチェックの結果エラー有りだった場合は以降のチェックを行わない
            if (InvalidationType == InvalidationTypeValues.OK)
                validateWithoutSchema(name);

            // Checked again because validateWithoutSchema, when overridden, can set
            // InvalidationType. The license check runs only if that stage also left it OK. Both
            // hooks receive the unresolved name, not fullName.
            if (InvalidationType == InvalidationTypeValues.OK)
                validateLicense(name);

            Logging.DebugFinishing();
        }

        /// <summary>
        /// インデックスファイルのスキーマ検証
        /// </summary>
        public void Validate()
        {
            // Validates the constructor's name. If that name was empty, the target is the Settings
            // folder.
            Validate(_name);
        }

        /// <summary>
        /// Xmlスキーマではチェックできないチェックを実施する
        /// </summary>
        protected virtual void validateWithoutSchema(string name)
        {
        }
        /// <summary>
        /// Xmlスキーマではチェックできないチェックを実施する
        /// </summary>
        protected void validateWithoutSchema()
        {
            // The base hook is empty; a subclass overrides it and sets InvalidationType to stop
            // the license stage.
            validateWithoutSchema(_name);
        }

        /// <summary>
        /// ライセンスチェックを実施する
        /// </summary>
        protected virtual void validateLicense(string name)
        {
        }
        /// <summary>
        /// ライセンスチェックを実施する
        /// </summary>
        protected void validateLicense()
        {
            // The base license hook is also empty; whatever a subclass sets here is the final
            // result of Validate.
            validateLicense(_name);
        }

        #region 定義ファイル用　メンバ関数定義

        /// <summary>
        /// 新規のインデックス情報を作成する
        /// </summary>
        public virtual XDocument CreateIndex(string settingName, InvalidMessageCallback callback)
        {
            Logging.DebugBegan();

            // The standalone value is null, so the declaration is written as <?xml version="1.0"
            // encoding="utf-8"?> with no standalone part.
            XDocument document =
                new XDocument(
                    new XDeclaration(X_VERSION, X_ENCODING, null)
                    );
            document.Add(
                new XElement(
                    I_ROOT,
                    new XAttribute(I_ROOT_ATTRIBUTE, settingName)
                    )
                );

            return document;
        }

        /// <summary>
        /// 新規のインデックス情報を作成する
        /// </summary>
        public virtual XDocument CreateIndex(InvalidMessageCallback callback)
        {
            // The Setting attribute is still written, with an empty value.
            return CreateIndex(string.Empty, callback);
        }

        /// <summary>
        /// 新規のインデックス情報を作成する
        /// </summary>
        public virtual XDocument CreateIndex()
        {
            return CreateIndex(string.Empty, null);
        }

        #endregion 定義ファイル用　メンバ関数定義

        #region スキーマ定義

        /// <summary>
        /// Caches the assembly on the first call to getAssembly; SetSchema reads resources through
        /// it.
        /// </summary>
        private static Assembly _thisAssembly = null;

        private static string getSchemaPath(string schema)
        {
            // Builds the manifest resource name from this namespace and the file name, for example
            // "UserInfo.xsd" becomes Privano.Neo.Base.DataAccesses.Schema.UserInfo.xsd. The match
            // is case-sensitive.
            return string.Format("Privano.Neo.Base.DataAccesses.Schema.{0}", schema);
        }

        /// <summary>
        /// 埋め込まれたスキーマを取得する
        /// </summary>
        /// <param name="schema">スキーマ名(Schemaフォルダからの相対パス)</param>
        /// <returns>埋め込みスキーマ文字列</returns>
        /// <remarks>
        /// ファイル名の大文字小文字は一致させる
        /// </remarks>
        public static string GetSchema(string schema)
        {
            Logging.DebugBegan();

            string schemaData = string.Empty;

            try
            {
                string path = getSchemaPath(schema);
                // GetManifestResourceStream returns null for an unknown name, and the StreamReader
                // constructor then throws. Any exception in this block is thrown again to the
                // caller.
                using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(path))
                {
                    // Decodes as UTF-8; this StreamReader constructor also detects a byte order
                    // mark if one is present.
                    using (StreamReader reader = new StreamReader(stream, System.Text.Encoding.UTF8))
                    {
                        schemaData = reader.ReadToEnd();
                    }
                }
            }
            catch (Exception exception)
            {
                throw exception;
            }

            return schemaData;
        }

        /// <summary>
        /// スキーマのバージョン既定値を取得する
        /// </summary>
        public static string GetSchemaDefaultVersion(string schema)
        {
            Logging.DebugBegan();

            string defaultVersion = string.Empty;

            try
            {
                string path = getSchemaPath(schema);
                XmlDocument document = new XmlDocument();
                using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(path))
                {
                    document.Load(stream);
                }

                // Matches on the namespace URI and local name, so <xs:element> and <xsd:element>
                // are found in the same way.
                XmlNodeList elements = document.GetElementsByTagName("element", "http://www.w3.org/2001/XMLSchema");
                string name = string.Empty;
                string value = string.Empty;
                foreach (XmlNode element in elements)
                {
                    name = string.Empty;
                    value = string.Empty;

                    // A name is recorded only when it equals "Version". For <xs:element
                    // name="Version" default="2.0"/> both values are set in either attribute
                    // order, and the loop stops.
                    foreach (XmlAttribute attribute in element.Attributes)
                    {
                        if (attribute.Name.Equals("name"))
                        {
                            if (attribute.Value.Equals("Version"))
                                name = attribute.Value;
                        }
                        else if (attribute.Name.Equals("default"))
                        {
                            value = attribute.Value;
                        }

                        if (!name.Equals(string.Empty) && !value.Equals(string.Empty))
                            break;
                    }

                    // Stops at the first element that has both a Version name and a default.
                    if (!name.Equals(string.Empty) && !value.Equals(string.Empty))
                        break;
                }

                // Returns the default attribute value that the scan left in value.
                defaultVersion = value;
            }
            catch (Exception)
            {
            }

            // Any exception in the block above, including a missing resource, is caught, and the
            // result is the empty string.
            return defaultVersion;
        }

        private static Assembly getAssembly()
        {
            if (_thisAssembly==null)
            {
                _thisAssembly = Assembly.GetExecutingAssembly();
            }
            return _thisAssembly;
        }

        /// <summary>
        /// スキーマセットにスキーマを追加する
        /// </summary>
        /// <param name="set">追加先のスキーマセット</param>
        /// <param name="schema">スキーマ名</param>
        /// <param name="ns">名前空間</param>
        public static void SetSchema(XmlSchemaSet set, string schema, string ns)
        {
            Logging.DebugBegan();

            string space = "Privano.Neo.Base.DataAccesses.Schema";
            using (Stream stream = getAssembly().GetManifestResourceStream(string.Format("{0}.{1}", space, schema)))
            {
                using (XmlReader reader = XmlReader.Create(stream))
                {
                    // Adds the embedded schema to the set under ns. A missing resource leaves
                    // stream null, and XmlReader.Create throws on it.
                    set.Add(ns, reader);
                }
            }
            Logging.DebugFinishing();
        }

        public static string GetIndexValue(string key)
        {
            Logging.DebugBegan();

            // Looks the key up in the embedded Index resources, for example
            // GetIndexValue(IK_NSXSI).
            var resMgr = Schema.Index.ResourceManager;
            // This GetString overload uses the thread's CurrentUICulture, not Index.Culture. An
            // unknown key returns null.
            var value0 = resMgr.GetString(key);


            return value0;
        }

        /// <summary>
        /// 標準のXML定義情報を作成する
        /// </summary>
        public static XDocument Create()
        {
            Logging.DebugBegan();

            // Gives a declaration with no root element; Create(string) adds the root.
            return new XDocument(new XDeclaration(X_VERSION, X_ENCODING, null));
        }

        /// <summary>
        /// 標準のXML定義情報を作成する
        /// </summary>
        /// <param name="root">ルートタグ名</param>
        public static XDocument Create(string root)
        {
            Logging.DebugBegan();

            var doc = Create();
            // The string is converted to an XName, so an empty or otherwise invalid element name
            // throws here.
            doc.Add(new XElement(root));

            return doc;
        }
        #endregion

    }
}
