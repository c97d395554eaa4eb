/*
 * Exposes one receive-side file entry and its user record, both held in an XDocument, as typed
 * properties that read and write the XML elements in place. The three-argument constructor takes
 * the UserType element under the root. It asks Settings.GetFile for the file element matching the
 * given file and the Receive direction, and throws FileNotFoundException if none comes back; the
 * shorter constructors forward to it. After that, every property works on those two elements, so
 * edits change the document passed to the constructor. File setters write only when isDifference
 * reports a change, and Comment converts newlines on its first read.
 */
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Zgn.DataAccess;
using System;
using System.IO;
using System.Xml.Linq;


namespace Privano.Neo.Zgn.Biz.Entities
{
    using Settings = Privano.Neo.Zgn.DataAccess.Settings;
    /// <summary>
    /// 受信ファイル設定エンティティクラス
    /// </summary>
    public class ReceiveFileSettingEntity : Entity
    {
        #region 内部フィールド
        /// <summary>
        /// ユーザータイプ
        /// </summary>
        private System.Xml.Linq.XElement _userType;

        /// <summary>
        /// ファイルタイプ
        /// </summary>
        private System.Xml.Linq.XElement _fileType;

        /// <summary>
        /// 読込時フラグ
        /// </summary>
        private bool _isLoad;
        #endregion

        #region プロパティ
        /// <summary>
        /// ユーザー
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("lblUser", BindingTypes.Text)]
        public string User
        {
            // Reads the User child of the UserType element. Unlike the file properties, its setter
            // writes without an isDifference check. If UserType or User is absent, Element returns
            // null and the access throws NullReferenceException.
            get { return this._userType.Element("User").Value; }
            set { this._userType.Element("User").SetValue(value); }
        }

        /// <summary>
        /// ファイル名
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("txtFile", BindingTypes.Text)]
        public string File
        {
            get { return this._fileType.Element("File").Value; }
            set
            {
                // The write is guarded by isDifference, so setting the value already stored leaves
                // the element untouched. The same guard is used in every setter on _fileType.
                if (this.isDifference(this._fileType.Element("File").Value, value))
                {
                    this._fileType.Element("File").SetValue(value);
                }
            }
        }

        /// <summary>
        /// 送受区分
        /// </summary>
        public string SendOrReceive
        {
            // Carries no binding attributes, so no control is tied to it. It reads the direction
            // element that GetFile matched on, and changing it only alters the stored element.
            get { return this._fileType.Element("SendOrReceive").Value; }
            set
            {
                if (this.isDifference(this._fileType.Element("SendOrReceive").Value, value))
                {
                    this._fileType.Element("SendOrReceive").SetValue(value);
                }
            }
        }

        /// <summary>
        /// ファイル名
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("txtZenginFileName", BindingTypes.Text)]
        public string ZenginFileName
        {
            get
            {
                // Like the other string getters, this returns the element's text content, which is
                // an empty string for an empty element rather than null.
                return this._fileType.Element("ZenginFileName").Value;
            }
            set
            {
                if (this.isDifference(this._fileType.Element("ZenginFileName").Value, value))
                {
                    this._fileType.Element("ZenginFileName").SetValue(value);
                }
            }
        }

        /// <summary>
        /// サービスを受けるためのキー
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("txtFileAccessKey", BindingTypes.Text)]
        public string FileAccessKey
        {
            get
            {
                return this._fileType.Element("FileAccessKey").Value;
            }
            set
            {
                if (this.isDifference(this._fileType.Element("FileAccessKey").Value, value))
                {
                    this._fileType.Element("FileAccessKey").SetValue(value);
                }
            }
        }

        /// <summary>
        /// さらに細かく分けるための情報
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("txtFileSubInfo", BindingTypes.Text)]
        public string FileSubInfo
        {
            get
            {
                return this._fileType.Element("FileSubInfo").Value;
            }
            set
            {
                if (this.isDifference(this._fileType.Element("FileSubInfo").Value, value))
                {
                    this._fileType.Element("FileSubInfo").SetValue(value);
                }
            }
        }

        /// <summary>
        /// レコードIDの種類
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("pnlRecordID", BindingTypes.Enabled)]
        public string RecordIDValues
        {
            get
            {
                // Reads the element named RecordID, not RecordIDValues. This is the stored choice
                // bound to pnlRecordID, while RecordIDFixed and RecordIDBinary return constants.
                return this._fileType.Element("RecordID").Value;
            }
            set
            {
                if (this.isDifference(this._fileType.Element("RecordID").Value, value))
                {
                    this._fileType.Element("RecordID").SetValue(value);
                }
            }
        }

        /// <summary>
        /// 固定値
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoRecordIDFixed", BindingTypes.IsChecked)]
        public string RecordIDFixed
        {
            // Returns a constant from Settings rather than anything in the XML, so it is the same
            // for every entity. The same holds for the other read-only True/False and Fixed/Binary
            // properties in this class.
            get { return Settings.RecordIDValues.Fixed.ToString(); }
        }

        /// <summary>
        /// バイナリコード
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoRecordIDBinary", BindingTypes.IsChecked)]
        public string RecordIDBinary
        {
            get { return Settings.RecordIDValues.Binary.ToString(); }
        }

        /// <summary>
        /// レコード長
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("txtRecordLength", BindingTypes.Text)]
        public int RecordLength
        {
            get
            {
                int length = 0;
                // Falls back to 256 when the text is empty or not a whole number: "120" yields
                // 120, while "" or "12a" yields 256. TryParse leaves length at 0 on failure, so
                // the assignment below is what supplies the default. The default is never written
                // back to the XML by reading.
                if (!int.TryParse(this._fileType.Element("RecordLength").Value, out length))
                {
                    length = 256;
                }

                return length;
            }
            set
            {
                // The int goes through SetValue, which stores its decimal text, so 120 becomes
                // "120" and later parses back to 120 in the getter.
                if (this.isDifference(this._fileType.Element("RecordLength").Value, value))
                {
                    this._fileType.Element("RecordLength").SetValue(value);
                }
            }
        }

        /// <summary>
        /// 圧縮ファイル
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("pnlCompressID", BindingTypes.Enabled)]
        public bool CompressID
        {
            // Parsing is left to Common.TryParseBool. The setter stores the bool through SetValue,
            // which writes the XML forms "true" or "false".
            get { return Common.TryParseBool(this._fileType.Element("CompressID").Value); }
            set
            {
                if (this.isDifference(this._fileType.Element("CompressID").Value, value))
                {
                    this._fileType.Element("CompressID").SetValue(value);
                }
            }
        }

        /// <summary>
        /// 圧縮ファイル「する」
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoCompressIDTrue", BindingTypes.IsChecked)]
        public bool CompressIDTrue
        {
            // Converts the Settings constant to a bool through its string form, so
            // rdoCompressIDTrue gets a fixed value that does not depend on the stored CompressID.
            get { return Common.TryParseBool(Settings.CompressIDValues.True.ToString()); }
        }

        /// <summary>
        /// 圧縮ファイル「しない」
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoCompressIDFalse", BindingTypes.IsChecked)]
        public bool CompressIDFalse
        {
            get { return Common.TryParseBool(Settings.CompressIDValues.False.ToString()); }
        }

        /// <summary>
        /// サイクル管理
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("pnlIsCycleControl", BindingTypes.Enabled)]
        public bool IsCycleControl
        {
            // Uses the same read/write scheme as CompressID: parsed by Common.TryParseBool on read
            // and stored as XML bool text on write.
            get { return Common.TryParseBool(this._fileType.Element("IsCycleControl").Value); }
            set
            {
                if (this.isDifference(this._fileType.Element("IsCycleControl").Value, value))
                {
                    this._fileType.Element("IsCycleControl").SetValue(value);
                }
            }
        }

        /// <summary>
        /// サイクル管理「する」
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoIsCycleControlTrue", BindingTypes.IsChecked)]
        public bool IsCycleControlTrue
        {
            get { return Common.TryParseBool(Settings.IsCycleControlValues.True.ToString()); }
        }

        /// <summary>
        /// サイクル管理「しない」
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoIsCycleControlFalse", BindingTypes.IsChecked)]
        public bool IsCycleControlFalse
        {
            get { return Common.TryParseBool(Settings.IsCycleControlValues.False.ToString()); }
        }

        /// <summary>
        /// テキスト長さ
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("txtTextLength", BindingTypes.Text)]
        public int TextLength
        {
            // Unlike RecordLength, this has no local default. Whatever Common.TryParseInt returns
            // for empty or bad text is passed on unchanged.
            get { return Common.TryParseInt(this._fileType.Element("TextLength").Value); }
            set
            {
                if (this.isDifference(this._fileType.Element("TextLength").Value, value))
                {
                    this._fileType.Element("TextLength").SetValue(value);
                }
            }
        }

        /// <summary>
        /// 受信データなしの場合もファイルを受け取る
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("pnlIsNoRceiveFile", BindingTypes.Enabled)]
        public bool IsNoReceiveFile
        {
            // Stored and parsed like CompressID. The two properties below supply the constants for
            // the matching True/False radio buttons.
            get { return Common.TryParseBool(this._fileType.Element("IsNoReceiveFile").Value); }
            set
            {
                if (this.isDifference(this._fileType.Element("IsNoReceiveFile").Value, value))
                {
                    this._fileType.Element("IsNoReceiveFile").SetValue(value);
                }
            }
        }

        /// <summary>
        /// 受信データなしの場合もファイルを受け取る「する」
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoIsNoReceiveFileTrue", BindingTypes.IsChecked)]
        public bool IsNoReceiveFileTrue
        {
            get { return Common.TryParseBool(Settings.IsNoReceiveFileValues.True.ToString()); }
        }

        /// <summary>
        /// 受信データなしの場合もファイルを受け取る「しない」
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoIsNoReceiveFileFalse", BindingTypes.IsChecked)]
        public bool IsNoReceiveFileFalse
        {
            get { return Common.TryParseBool(Settings.IsNoReceiveFileValues.False.ToString()); }
        }

        /// <summary>
        /// 受信データ
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("txtReceiveDataFile", BindingTypes.Text)]
        public string ReceiveDataFile
        {
            // Receive-side counterpart of SendDataFile in SendFileSettingEntity, read and written
            // like the other string fields.
            get { return this._fileType.Element("ReceiveDataFile").Value; }
            set
            {
                if (this.isDifference(this._fileType.Element("ReceiveDataFile").Value, value))
                {
                    this._fileType.Element("ReceiveDataFile").SetValue(value);
                }
            }
        }

        /// <summary>
        /// 説明
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("nxtComment", BindingTypes.Text)]
        public string Comment
        {
            // XML parsing normalizes line breaks to a bare "\n", so the first read after
            // construction swaps each one for Environment.NewLine. That read also clears _isLoad,
            // so only the first caller gets converted text and later reads return the stored value
            // unchanged. For example, a stored "a\nb" reads once as "a\r\nb" on Windows, then as
            // "a\nb".
            get
            {
                // 改行の修正
                if (this._isLoad)
                {
                    this._isLoad = false;
                    return this._fileType.Element("Comment").Value.Replace("\n", Environment.NewLine);
                }

                return this._fileType.Element("Comment").Value;
            }
            set
            {
                if (this.isDifference(this._fileType.Element("Comment").Value, value))
                {
                    // Text written here keeps whatever line breaks the caller supplies; nothing
                    // converts them back to "\n".
                    this._fileType.Element("Comment").SetValue(value);
                }
            }
        }

        #endregion

        #region コンストラクタ
        /// <summary>
        /// フォレストビュー用コンストラクタ
        /// </summary>
        /// <param name="data">フォレストビューデータ</param>
        public ReceiveFileSettingEntity(XDocument data) : this(data, "Edit", string.Empty)
        {
        }

        /// <summary>
        /// ファイルビュー用コンストラクタ
        /// </summary>
        /// <param name="data">フォレストビューデータ</param>
        /// <param name="file">対象ファイル</param>
        public ReceiveFileSettingEntity(XDocument data, string file) : this(data, "Edit", file)
        {
        }

        /// <summary>
        /// フォレストビュー用コンストラクタ
        /// </summary>
        /// <param name="data">フォレストビューデータ</param>
        /// <param name="file">対象ファイル</param>
        /// <param name="mode">処理モード(Add,Edit)</param>
        public ReceiveFileSettingEntity(XDocument data, string mode, string file) : base(data)
        {
            // ユーザータイプ
            this._userType = data.Root.Element("UserType");

            // ファイルタイプ
            this._fileType = Settings.GetFile(data, file, ComSettings.SendOrReceiveValues.Receive);

            // A null from GetFile means no matching receive entry was found. The exception carries
            // the requested file name, which is string.Empty when the one-argument constructor was
            // used.
            if (this._fileType == null)
            {
                // Throwing here means no half-built entity exists whose file properties would hit
                // a null _fileType.
                throw new FileNotFoundException(Resources.Statements.NotExistFile, file);
            }

            // Set last, once both elements are in place, so the first Comment read performs the
            // newline conversion.
            this._isLoad = true;
        }
        #endregion
    }
}
