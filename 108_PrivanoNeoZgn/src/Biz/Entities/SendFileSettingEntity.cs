/*
 * Exposes one send-side file entry and its user record from an XDocument as typed, bindable
 * properties that read and write the XML elements directly. Construction takes UserType under the
 * root and gets the file element from Settings.GetFile with the Send direction, throwing
 * FileNotFoundException when that returns null. Afterward each property goes straight to those two
 * elements, so changes land in the caller's document. File setters write only when isDifference
 * reports a change. Comment converts newlines on its first read, and IsDeleteSendFile reads a
 * missing or empty element as true.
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
    /// 送信ファイル設定エンティティクラス
    /// </summary>
    public class SendFileSettingEntity : Entity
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
            // Reads and writes User under UserType with no change check. If either element is
            // absent, Element returns null and the access throws NullReferenceException.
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
                // Like every setter on _fileType, the write happens only when isDifference reports
                // that the new value differs from the stored text.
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
            // Has no binding attributes. It holds the direction value GetFile matched on, and
            // setting it changes only the stored element.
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
            // Returns the element's text content; an empty element gives "" rather than null.
            get { return this._fileType.Element("ZenginFileName").Value; }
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
            get { return this._fileType.Element("FileAccessKey").Value; }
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
            get { return this._fileType.Element("FileSubInfo").Value; }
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
            // Bound to pnlRecordID and backed by the RecordID element. RecordIDFixed and
            // RecordIDBinary below are constants, not stored values.
            get { return this._fileType.Element("RecordID").Value; }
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
            // Built from a Settings constant, so the value is identical for every entity and
            // unaffected by the loaded XML.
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
                // Any non-integer text falls back to 256: "80" yields 80, while "" yields 256.
                // TryParse sets length to 0 on failure, so the explicit assignment is what gives
                // the default.
                if (!int.TryParse(this._fileType.Element("RecordLength").Value, out length))
                {
                    length = 256;
                }

                return length;
            }
            set
            {
                // SetValue stores the int as decimal text, so the stored form round-trips through
                // the getter's int.TryParse.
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
            // Read through Common.TryParseBool and written as XML bool text ("true"/"false") via
            // SetValue.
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
            // Turns the Settings constant into a bool through its string form, independent of the
            // stored CompressID.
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
            // Follows the same parse-on-read, XML-bool-on-write scheme as CompressID.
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
            // No local default here, unlike RecordLength. The result for empty or bad text is
            // whatever Common.TryParseInt returns.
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
        /// 送信後当プログラムで送信データファイルを削除する
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("pnlIsDeleteSendFile", BindingTypes.Enabled)]
        public bool IsDeleteSendFile
        {
            // Unlike the other getters, a missing element does not propagate an exception. Element
            // returns null, reading Value throws, the catch swallows it and the string stays
            // empty.
            get
            {
                string isDeleteSendFile = string.Empty;

                try
                {
                    isDeleteSendFile = this._fileType.Element("IsDeleteSendFile").Value;
                }
                catch (Exception) { }
                
                // An empty or missing value counts as true, so deletion is on by default.
                // Otherwise the text is parsed: "false" gives whatever TryParseBool yields for it,
                // and "" gives true.
                return string.IsNullOrEmpty(isDeleteSendFile) || Common.TryParseBool(isDeleteSendFile);
            }
            set
            {
                // The setter has no such guard. If the element is absent, Element returns null and
                // this line throws, so writing needs the element to exist.
                if (this.isDifference(this._fileType.Element("IsDeleteSendFile").Value, value))
                {
                    this._fileType.Element("IsDeleteSendFile").SetValue(value);
                }
            }
        }

        /// <summary>
        /// 送信後当プログラムで送信データファイルを削除する「する」
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoIsDeleteSendFileTrue", BindingTypes.IsChecked)]
        public bool IsDeleteSendFileTrue
        {
            // Fixed bool from the Settings constant, for the radio button paired with
            // IsDeleteSendFile.
            get { return Common.TryParseBool(Settings.IsDeleteSendFileValues.True.ToString()); }
        }

        /// <summary>
        /// 送信後当プログラムで送信データファイルを削除する「しない」
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("rdoIsDeleteSendFileFalse", BindingTypes.IsChecked)]
        public bool IsDeleteSendFileFalse
        {
            get { return Common.TryParseBool(Settings.IsDeleteSendFileValues.False.ToString()); }
        }
        
        /// <summary>
        /// 送信データ
        /// </summary>
        [IsBinding(true)]
        [BindingTarget("txtSendDataFile", BindingTypes.Text)]
        public string SendDataFile
        {
            // Send-side counterpart of ReceiveDataFile in ReceiveFileSettingEntity, handled like
            // the other string fields.
            get { return this._fileType.Element("SendDataFile").Value; }
            set
            {
                if (this.isDifference(this._fileType.Element("SendDataFile").Value, value))
                {
                    this._fileType.Element("SendDataFile").SetValue(value);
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
            // XML parsing reduces line breaks to "\n", so the first read after construction
            // replaces each with Environment.NewLine. Clearing _isLoad makes this a one-time step:
            // on Windows, stored "x\ny" reads first as "x\r\ny" and afterward as "x\ny". Whichever
            // caller reads first receives the converted text.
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
                // The value is stored with the caller's line breaks as given; no conversion back
                // to "\n" happens on write.
                if (this.isDifference(this._fileType.Element("Comment").Value, value))
                {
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
        public SendFileSettingEntity(XDocument data) : this(data, "Edit", string.Empty)
        {
        }

        /// <summary>
        /// ファイルビュー用コンストラクタ
        /// </summary>
        /// <param name="data">フォレストビューデータ</param>
        /// <param name="file">対象ファイル</param>
        public SendFileSettingEntity(XDocument data, string file) : this(data, "Edit", file)
        {
        }

        /// <summary>
        /// フォレストビュー用コンストラクタ
        /// </summary>
        /// <param name="data">フォレストビューデータ</param>
        /// <param name="file">対象ファイル</param>
        /// <param name="mode">処理モード(Add,Edit)</param>
        public SendFileSettingEntity(XDocument data, string mode, string file) : base(data)
        {
            // ユーザータイプ
            this._userType = data.Root.Element("UserType");

            // ファイルタイプ
            this._fileType = Settings.GetFile(data, file, ComSettings.SendOrReceiveValues.Send);

            // No matching send entry leaves _fileType null. Every file property would then fail,
            // so construction stops here with the requested file name in the exception.
            if(this._fileType == null)
            {
                throw new FileNotFoundException(Resources.Statements.NotExistFile, file);
            }
            
            // Assigned only after both lookups succeed, so the newline conversion in Comment
            // applies to the first read of a fully built entity.
            this._isLoad = true;
        }
        #endregion

    }
}
