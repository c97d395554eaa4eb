/*
 * A Windows Forms dialog that creates, edits or copies one receive-file setting for a user. The
 * mode string given at construction ("New", "Edit" or "Copy") decides how frm_Load gets the entity
 * from the ReceiveFileSetting business object before it binds the entity to the controls. The OK
 * handler runs a license check, then validation, then a no-change check for modes other than New,
 * then the save; the DialogResult it sets decides whether the form closes. When a
 * close-confirmation answer is Yes, FormClosing runs the same OK path. After an OK close, the
 * saved entity's user and file are copied into EditedUser and EditedFile for the caller.
 */
using System;
using System.IO;
using System.Diagnostics;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo.Base;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Zgn;
using Privano.Neo.Zgn.Biz;
using Privano.Neo.Zgn.Biz.Entities;
using Privano.Neo.Zgn.UI;

namespace Privano.Neo.Zgn.UI
{
    /// <summary>
    /// 受信ファイル設定画面クラスです。
    /// </summary>
    public class frmReceiveFileSettings : frmBindingBase
    {
        /// <summary>
        /// 処理モードを保持するフィールドです。
        /// </summary>
        private string _mode;
        /// <summary>
        /// ユーザコードを保持するフィールドです。
        /// </summary>
        private string _user;
        /// <summary>
        /// 受信ファイル名を保持するフィールドです。
        /// </summary>
        private string _file;
        /// <summary>
        /// 送受信区分を保持するフィールドです。
        /// </summary>
        private string _sendOrReceive;

        /// <summary>
        /// Created in the constructor, loaded from the embedded help resource in frm_Load, and
        /// disposed and set to null in frm_FormClosed.
        /// </summary>
        protected HelpProvider helpProvider;

        /// <summary>
        /// 受信ファイル設定ビジネスロジックを保持するフィールドです。
        /// </summary>
        private ReceiveFileSetting _biz;
        /// <summary>
        /// 受信ファイル設定エンティティを保持するフィールドです。
        /// </summary>
        private ReceiveFileSettingEntity _entity;

        /// <summary>
        /// ツリーエンティティを保持するフィールドです。
        /// </summary>
        private Entity _treeEntity;

        /// <summary>
        /// Dispose releases this container only when it is not null.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// The controls below are created and laid out in InitializeComponent; txtFile is disabled
        /// in Edit mode so the record's key cannot be changed there.
        /// </summary>
        private System.Windows.Forms.Button btnOk;
        private System.Windows.Forms.Button btnCancel;
        private Label lblUser;
        private Label lblSendOrReceiveTitle;
        private TextBox txtFile;
        private Label lblFile;
        private Label lblUserTitle;
        private Label lblFileAccessKey;
        private Label lblZenginFileName;
        private Label lblSendOrReceive;
        private Label lblFileSubInfo;
        private TabControl tabControl;
        private TabPage tabPageComm;
        private TabPage tabPageEx;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpIndispensability;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpAnnotation;
        private Privano.Neo.UI.NeoMultilineTextBox nxtComment;
        private Label lblComment;
        private TextBox txtZenginFileName;
        private TextBox txtFileAccessKey;
        private TextBox txtFileSubInfo;
        private Label lblRecordLength;
        private TextBox txtRecordLength;
        private Label lblReceiveDataFile;
        private Button btnReceiveDataFile;
        private TextBox txtReceiveDataFile;
        private TabPage tabPageOption;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpEnhancing;
        private TextBox txtTextLength;
        private Label lblTextLength;
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlCompressID;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoCompressIDFalse;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoCompressIDTrue;
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlRecordID;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoRecordIDBinary;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoRecordIDFixed;
        private Label lblCompressID;
        private Label lblRecordID;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpNoReceiveFileType;
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlIsNoRceiveFile;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsNoReceiveFileTrue;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsNoReceiveFileFalse;
        private Label lblIsNoReceiveFile;
        private Label lblIsCycleControl;
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlIsCycleControl;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsCycleControlFalse;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsCycleControlTrue;

        /// <summary>
        /// These start as the user and file passed to the constructor. They are overwritten with
        /// the entity's values after a successful load and again after an OK close, so the caller
        /// reads the key of the record that was saved.
        /// </summary>
        public string EditedUser { get; protected set; }
        public string EditedFile { get; protected set; }

        /// <summary>
        /// 編集されているかどうかを取得します。
        /// </summary>
        /// <returns>編集されている場合、true</returns>
        protected override bool isDataDifferent()
        {
            // In New mode there is no stored record, so the method returns false without calling
            // the business object. In other modes it reloads the stored record with the original
            // _user and _file, not the edited key, and compares it with the bound _entity.
            // Exceptions from Edit pass to the caller; btnOk_Click catches them.
            Logging.DebugBegan();
            // Both branches below overwrite this initial value.
            bool result = true;
            ReceiveFileSettingEntity original = null;

            // A null mode from the constructor throws here; any string other than "New" takes the
            // comparison branch.
            if (_mode.Equals("New"))
            {
                result = false;
            }
            else
            {
                original = (ReceiveFileSettingEntity)_biz.Edit(_user, _file, false);
                result = _biz.IsDifferent(_entity, original);
            }

            return result;
        }

        /// <summary>
        /// 受信ファイル設定画面クラスの新しいインスタンスを初期化します。
        /// </summary>
        public frmReceiveFileSettings()
        {
            // Defaults to New mode with empty keys. The five-argument constructor chains here and
            // then replaces these values.
            Logging.DebugBegan();
            InitializeComponent();
            _mode = "New";
            _user = string.Empty;
            _file = string.Empty;
            _sendOrReceive = string.Empty;

            helpProvider = new HelpProvider();

            // 編集後のユーザコードを初期化します。
            this.EditedUser = string.Empty;
            // 編集後のファイルを初期化します。
            this.EditedFile = string.Empty;
            // 受信ファイル設定エンティティを初期化します。
            _entity = null;
            _treeEntity = new Entity();
        }
        /// <summary>
        /// 受信ファイル設定画面クラスの新しいインスタンスを初期化します。
        /// </summary>
        /// <param name="mode">処理モード(GetDisplayModeを使用してください。)</param>
        /// <param name="user">ユーザコード</param>
        /// <param name="file">受信ファイル名</param>
        public frmReceiveFileSettings(string mode, string user, string file, Logging logger, Entity treeEntity)
            : this()
        {
            // Replaces the defaults set by the chained constructor. The tree entity is later
            // passed to every ValidateCheck call.
            Logging.DebugBegan();

            // 処理モードを初期化します。
            _mode = mode;
            // ユーザコードを初期化します。
            _user = user;
            // 受信ファイルを初期化します。
            _file = file;
            this.EditedUser = user;
            this.EditedFile = file;
            _treeEntity = treeEntity;
        }

        /// <summary>
        /// 画面ロード時に発生するイベントです。
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">イベントデータを格納しているクラス</param>
        protected override void frm_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The wait cursor is reset in both the failure branch and the success branch at the
            // end.
            this.Cursor = Cursors.WaitCursor;

            // The base load runs before the business object is created; the entity is bound only
            // later, in the success branch.
            base.frm_Load(sender, e);

            // 受信ファイル設定ビジネスロジックのインスタンスを取得します。
            _biz = new ReceiveFileSetting();

            // Only the Copy branch fills this list, to show validation errors as soon as the form
            // opens.
            ErrorList errorList = new ErrorList();

            // Set when Edit or Copy cannot load the source record; the form then closes instead of
            // binding.
            bool returnFlag = false;

            // 新規の場合
            if (_mode.Equals("New"))
            {
                // 受信ファイル設定エンティティを取得します。
                _entity = (ReceiveFileSettingEntity)_biz.New(_user);

                // Only the three mode strings here produce an entity. The success branch below
                // expects _entity to be set, because it binds it and reads User and File from it.
                this.ActiveControl = txtFile;
            }
            else if (_mode.Equals("Edit")) // 編集の場合
            {
                // A load failure shows the exception text and closes the form, so an unreadable
                // record never opens for editing.
                try
                {
                    // The file name is the record's key, so it stays fixed while editing; focus
                    // goes to the first editable field instead.
                    txtFile.Enabled = false;

                    // 受信ファイル設定エンティティを取得します。
                    _entity = (ReceiveFileSettingEntity)_biz.Edit(this.EditedUser, this.EditedFile, false);

                    this.ActiveControl = txtZenginFileName;
                }
                catch (Exception ex)
                {
                    // メッセージを表示します。
                    Common.ShowMessageStop(ex.Message, this.Text);
                    returnFlag = true;
                }
            }
            else if (_mode.Equals("Copy")) // コピーの場合
            {
                try
                {
                    // 受信ファイル設定エンティティを取得します。
                    _entity = (ReceiveFileSettingEntity)_biz.Copy(this.EditedUser, this.EditedFile, false);

                    // A copy needs a new file name, so focus starts on the key field.
                    this.ActiveControl = txtFile;
                }
                catch (Exception ex)
                {
                    // メッセージを表示します。
                    Common.ShowMessageStop(ex.Message, this.Text);
                    returnFlag = true;
                }

                // Validation runs only when the copy loaded. It passes true as the third argument,
                // where btnOk_Click passes false, and the errors are marked on the controls before
                // the user edits anything.
                if (!returnFlag)
                {
                    // 妥当性チェックを実行します。
                    errorList.AddRange(_biz.ValidateCheck(_entity, _mode, true, _treeEntity));

                    // エラー表示を行います。
                    setError(errorList);
                }
            }

            // 異常終了の場合
            if (returnFlag)
            {
                // カーソルを元に戻します。
                this.Cursor = Cursors.Default;

                // 画面を閉じます。
                this.Close();
            }
            else
            {
                // プロパティのエンティティへのバインドを行います。
                bindProperties(_entity);

                // Frame 0 is frm_Load itself, so its declaring type is this class. The resource
                // name becomes "Privano.Neo.Zgn.UI.Resources." followed by the HelpIndex resource
                // string.
                string ns = new StackTrace().GetFrame(0).GetMethod().DeclaringType.Namespace;
                string helpResource = $"{ns}.Resources.{Privano.Neo.Zgn.UI.Resources.Statements.HelpIndex}";
                // The stream is disposed as soon as SetHelp returns.
                using (System.IO.Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(helpResource))
                {
                    WindowsUtility.SetHelp(this, stream, helpProvider);
                }

                // 編集後のユーザコードを退避
                this.EditedUser = _entity.User;
                // 編集後のファイルを退避
                this.EditedFile = _entity.File;

                // カーソルを元に戻します。
                this.Cursor = Cursors.Default;
            }
            // This runs on both branches, including after Close in the failure branch.
            Logging.DebugFinishing();
        }

        /// <summary>
        /// 画面が閉じられる前に発生するイベントです。
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">イベントデータを格納しているクラス</param>
        protected override void frm_FormClosing(object sender, FormClosingEventArgs e)
        {
            Logging.DebugBegan();

            // The base handler decides closingConfirmation. A Yes answer sends control into the
            // full OK path, which may set DialogResult and call Close itself.
            base.frm_FormClosing(sender, e);

            if (this.closingConfirmation == DialogResult.Yes)
            {
                // 登録ボタン押下処理を呼び出します。
                btnOk_Click(btnOk, new System.EventArgs());
            }
        }

        /// <summary>
        /// 画面が閉じられたあとのイベントです。
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">イベントデータを格納しているクラス</param>
        protected override void frm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // The DialogResult test comes first, so a form whose load failed, leaving _entity
            // null, closes without touching the entity.
            Logging.DebugBegan();

            // OKボタンを押して、
            // Check処理を実行していない場合にEntityにDataSetがセットされる
            if (this.DialogResult == DialogResult.OK
                    && _entity.GetSource() != null)
            {
                // 編集後のユーザコードを退避
                this.EditedUser = _entity.User;

                // 編集後のファイルを退避
                this.EditedFile = _entity.File;
            }

            // The base cleanup runs first; the help provider is released after it.
            base.frm_FormClosed(sender, e);


            // The provider is set to null after disposal, so a second pass through this handler
            // skips it.
            if (this.helpProvider != null)
            {
                this.helpProvider.Dispose();
                this.helpProvider = null;
            }
        }

        /// <summary>
        /// 登録ボタンを押した場合に発生するイベントです。
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">イベントデータを格納しているクラス</param>
        private void btnOk_Click(object sender, EventArgs e)
        {
            // The button's designer DialogResult is OK, and WinForms applies it to the form on
            // click. Resetting it to None below keeps the form open until every check has passed.
            Logging.DebugBegan();

            // ダイアログ結果の既定値を設定
            this.DialogResult = DialogResult.None;

            // エラー表示のクリア
            clearError();

            // 最初にカーソルを変更する
            this.Cursor = Cursors.WaitCursor;

            // Blocks a second click while the checks and save run; it is enabled again after the
            // try block on every path that reaches it.
            btnOk.Enabled = false;

            // Errors build up in stages: validation runs only if the license check is clean, and
            // the save runs only if validation is clean and the data changed.
            ErrorList errorList = new ErrorList();

            try
            {
                // ライセンスチェックを実行します。
                errorList.AddRange(_biz.CheckLicense(_entity));

                // エラーがあれば
                if (0 < errorList.Count)
                {
                    // エラー一覧メッセージを表示します。
                    Common.ShowMessageError(errorList.GetMessages(), this.Text);
                }
                else
                {
                    // 妥当性チェックを実行します。
                    errorList.AddRange(_biz.ValidateCheck(_entity, _mode, false, _treeEntity));

                    // エラーがあれば
                    if (0 < errorList.Count)
                    {
                        // DialogResult stays None here, so the form stays open and the marked
                        // fields can be corrected.
                        setError(errorList);
                    }
                    else
                    {
                        // Set only when an existing or copied record matches its stored original.
                        // The dialog then closes as Cancel without saving.
                        bool isUnchanged = false;

                        // 編集モードの場合
                        if (!_mode.Equals("New"))
                        {
                            // If reloading the original fails, the exception is dropped and
                            // isUnchanged stays false, so the save still runs.
                            try
                            {
                                // 変更前の受信ファイル設定情報取得
                                // 編集されていない場合は
                                if (!isDataDifferent())
                                {
                                    // キャンセルとして画面を閉じる。
                                    this.DialogResult = DialogResult.Cancel;
                                    isUnchanged = true;
                                }
                            }
                            catch (Exception)
                            {
                            }
                        }

                        // For save errors only the first entry is shown, cast to ErrorInfoEx.
                        if (!isUnchanged)
                        {
                            // データベースに保存します。
                            errorList.AddRange(_biz.Save(_entity));

                            // エラーが存在する場合
                            if (0 < errorList.Count)
                            {
                                // エラー一覧メッセージを表示します。
                                Common.ShowMessageError(((ErrorInfoEx)errorList[0]).Message, this.Text);
                            }
                            else
                            {
                                // 自動閉じモードを保持します。
                                this.DialogResult = DialogResult.OK;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The shared message details are filled only when no fixed message is set yet, so
                // an earlier error's text is kept. The variable part is built from the protocol
                // name, EditedUser, the receive label, EditedFile and the exception text.
                Common common = Common.GetInstance();
                if (string.IsNullOrEmpty(common.FixedMessage))
                {
                    common.ExitCode = 10;
                    common.MessageID = "20401902";

                    common.FixedMessage = common.GetFixedMessage();
                    common.VariableMessage = common.GetVariableMessage(new string[] { Common.GetProtocolName(Common.Protocol.ZENGIN), this.EditedUser,
                 Common.GetSendOrReceive(Common.SendOrReceive.RECEIVE), this.EditedFile, ex.Message });
                    common.Guidance = common.GetGuidance();

                }

                // After an unexpected error the dialog closes as Cancel, and the closing prompt is
                // turned off so the user is not asked again.
                Common.ShowMessageError(ex.Message, this.Text);

                // キャンセルとして画面を閉じます。
                this.DialogResult = DialogResult.Cancel;

                // 画面が閉じられる前に、確認メッセージを出力しません。
                this.ConfirmClosing = false;

            }

            // 正常終了・キャンセルの場合
            btnOk.Enabled = true;

            // カーソルを元に戻します。
            this.Cursor = Cursors.Default;

            // A DialogResult of None means validation or save errors remain, so the form stays
            // open.
            if (this.DialogResult == DialogResult.OK || this.DialogResult == DialogResult.Cancel)
            {
                // 画面を閉じます。
                this.Close();
            }

        }

        /// <summary>
        /// 取消ボタンを押した場合に発生するイベントです。
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">イベントデータを格納しているクラス</param>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            // The close prompt is shown only when the data differs from the stored record. In New
            // mode isDataDifferent returns false, so a new entry closes without a prompt.
            Logging.DebugBegan();

            // 確認メッセージを表示するかどうかのフラグを設定します。
            this.ConfirmClosing = this.isDataDifferent();

            // 画面を閉じます。
            this.Close();
        }

        /// <summary>
        /// Click ボタン押下時に発生するイベントです。
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">イベントデータを格納しているクラス</param>
        private void btnReceiveDataFile_Click(object sender, EventArgs e)
        {
            // The base form's file search puts the chosen path into txtReceiveDataFile.
            Logging.DebugBegan();
            // ファイル検索を行います。
            searchReadFileName(this.Text, txtReceiveDataFile, string.Empty);
        }

        /// <summary>
        /// TextChanged　テキストボックス変更時に発生するイベントです。
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">イベントデータを格納しているクラス</param>
        private void txtZenginFileName_TextChanged(object sender, EventArgs e)
        {
            // Uses _biz, which frm_Load creates before the entity is bound. The trimmed value
            // decides whether txtFileSubInfo accepts input.
            Logging.DebugBegan();

            // 私製ファイル追加情報の入力可否の制御を行います。
            _biz.EnableFileSubInfo(txtFileSubInfo, txtZenginFileName.Text.Trim());
        }

        /// <summary>
        /// Disposes the designer container when present, then lets the base form release its own
        /// resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmReceiveFileSettings));
            this.btnOk = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.grpIndispensability = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
            this.pnlIsCycleControl = new Privano.Neo.Base.Presentation.Controls.EnumPanel();
            this.rdoIsCycleControlFalse = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoIsCycleControlTrue = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.lblIsCycleControl = new System.Windows.Forms.Label();
            this.lblReceiveDataFile = new System.Windows.Forms.Label();
            this.btnReceiveDataFile = new System.Windows.Forms.Button();
            this.txtReceiveDataFile = new System.Windows.Forms.TextBox();
            this.lblRecordLength = new System.Windows.Forms.Label();
            this.txtRecordLength = new System.Windows.Forms.TextBox();
            this.txtFileSubInfo = new System.Windows.Forms.TextBox();
            this.txtFileAccessKey = new System.Windows.Forms.TextBox();
            this.txtZenginFileName = new System.Windows.Forms.TextBox();
            this.lblUser = new System.Windows.Forms.Label();
            this.lblSendOrReceive = new System.Windows.Forms.Label();
            this.lblFileAccessKey = new System.Windows.Forms.Label();
            this.lblSendOrReceiveTitle = new System.Windows.Forms.Label();
            this.lblFileSubInfo = new System.Windows.Forms.Label();
            this.txtFile = new System.Windows.Forms.TextBox();
            this.lblFile = new System.Windows.Forms.Label();
            this.lblZenginFileName = new System.Windows.Forms.Label();
            this.lblUserTitle = new System.Windows.Forms.Label();
            this.tabControl = new System.Windows.Forms.TabControl();
            this.tabPageComm = new System.Windows.Forms.TabPage();
            this.tabPageOption = new System.Windows.Forms.TabPage();
            this.grpNoReceiveFileType = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
            this.pnlIsNoRceiveFile = new Privano.Neo.Base.Presentation.Controls.EnumPanel();
            this.rdoIsNoReceiveFileTrue = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoIsNoReceiveFileFalse = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.lblIsNoReceiveFile = new System.Windows.Forms.Label();
            this.grpEnhancing = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
            this.txtTextLength = new System.Windows.Forms.TextBox();
            this.lblTextLength = new System.Windows.Forms.Label();
            this.pnlCompressID = new Privano.Neo.Base.Presentation.Controls.EnumPanel();
            this.rdoCompressIDFalse = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoCompressIDTrue = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.pnlRecordID = new Privano.Neo.Base.Presentation.Controls.EnumPanel();
            this.rdoRecordIDBinary = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoRecordIDFixed = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.lblCompressID = new System.Windows.Forms.Label();
            this.lblRecordID = new System.Windows.Forms.Label();
            this.tabPageEx = new System.Windows.Forms.TabPage();
            this.grpAnnotation = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
            this.lblComment = new System.Windows.Forms.Label();
            this.nxtComment = new Privano.Neo.UI.NeoMultilineTextBox();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.grpIndispensability.SuspendLayout();
            this.pnlIsCycleControl.SuspendLayout();
            this.tabControl.SuspendLayout();
            this.tabPageComm.SuspendLayout();
            this.tabPageOption.SuspendLayout();
            this.grpNoReceiveFileType.SuspendLayout();
            this.pnlIsNoRceiveFile.SuspendLayout();
            this.grpEnhancing.SuspendLayout();
            this.pnlCompressID.SuspendLayout();
            this.pnlRecordID.SuspendLayout();
            this.tabPageEx.SuspendLayout();
            this.grpAnnotation.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnOk
            // 
            this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnOk, "btnOk");
            this.btnOk.Name = "btnOk";
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // grpIndispensability
            // 
            this.grpIndispensability.AccessibleRole = System.Windows.Forms.AccessibleRole.Window;
            resources.ApplyResources(this.grpIndispensability, "grpIndispensability");
            this.grpIndispensability.Controls.Add(this.pnlIsCycleControl);
            this.grpIndispensability.Controls.Add(this.lblIsCycleControl);
            this.grpIndispensability.Controls.Add(this.lblReceiveDataFile);
            this.grpIndispensability.Controls.Add(this.btnReceiveDataFile);
            this.grpIndispensability.Controls.Add(this.txtReceiveDataFile);
            this.grpIndispensability.Controls.Add(this.lblRecordLength);
            this.grpIndispensability.Controls.Add(this.txtRecordLength);
            this.grpIndispensability.Controls.Add(this.txtFileSubInfo);
            this.grpIndispensability.Controls.Add(this.txtFileAccessKey);
            this.grpIndispensability.Controls.Add(this.txtZenginFileName);
            this.grpIndispensability.Controls.Add(this.lblUser);
            this.grpIndispensability.Controls.Add(this.lblSendOrReceive);
            this.grpIndispensability.Controls.Add(this.lblFileAccessKey);
            this.grpIndispensability.Controls.Add(this.lblSendOrReceiveTitle);
            this.grpIndispensability.Controls.Add(this.lblFileSubInfo);
            this.grpIndispensability.Controls.Add(this.txtFile);
            this.grpIndispensability.Controls.Add(this.lblFile);
            this.grpIndispensability.Controls.Add(this.lblZenginFileName);
            this.grpIndispensability.Controls.Add(this.lblUserTitle);
            this.grpIndispensability.Name = "grpIndispensability";
            this.grpIndispensability.SelectedCheckedValue = null;
            this.grpIndispensability.TabStop = false;
            // 
            // pnlIsCycleControl
            // 
            this.pnlIsCycleControl.Controls.Add(this.rdoIsCycleControlFalse);
            this.pnlIsCycleControl.Controls.Add(this.rdoIsCycleControlTrue);
            resources.ApplyResources(this.pnlIsCycleControl, "pnlIsCycleControl");
            this.pnlIsCycleControl.Name = "pnlIsCycleControl";
            this.pnlIsCycleControl.SelectedCheckedValue = null;
            // 
            // rdoIsCycleControlFalse
            // 
            resources.ApplyResources(this.rdoIsCycleControlFalse, "rdoIsCycleControlFalse");
            this.rdoIsCycleControlFalse.Checked = true;
            this.rdoIsCycleControlFalse.CheckedValue = null;
            this.rdoIsCycleControlFalse.Name = "rdoIsCycleControlFalse";
            this.rdoIsCycleControlFalse.TabStop = true;
            this.rdoIsCycleControlFalse.UseVisualStyleBackColor = true;
            // 
            // rdoIsCycleControlTrue
            // 
            resources.ApplyResources(this.rdoIsCycleControlTrue, "rdoIsCycleControlTrue");
            this.rdoIsCycleControlTrue.CheckedValue = null;
            this.rdoIsCycleControlTrue.Name = "rdoIsCycleControlTrue";
            this.rdoIsCycleControlTrue.UseVisualStyleBackColor = true;
            // 
            // lblIsCycleControl
            // 
            resources.ApplyResources(this.lblIsCycleControl, "lblIsCycleControl");
            this.lblIsCycleControl.Name = "lblIsCycleControl";
            // 
            // lblReceiveDataFile
            // 
            resources.ApplyResources(this.lblReceiveDataFile, "lblReceiveDataFile");
            this.lblReceiveDataFile.Name = "lblReceiveDataFile";
            // 
            // btnReceiveDataFile
            // 
            resources.ApplyResources(this.btnReceiveDataFile, "btnReceiveDataFile");
            this.btnReceiveDataFile.Name = "btnReceiveDataFile";
            this.btnReceiveDataFile.UseVisualStyleBackColor = true;
            this.btnReceiveDataFile.Click += new System.EventHandler(this.btnReceiveDataFile_Click);
            // 
            // txtReceiveDataFile
            // 
            resources.ApplyResources(this.txtReceiveDataFile, "txtReceiveDataFile");
            this.txtReceiveDataFile.Name = "txtReceiveDataFile";
            // 
            // lblRecordLength
            // 
            resources.ApplyResources(this.lblRecordLength, "lblRecordLength");
            this.lblRecordLength.Name = "lblRecordLength";
            // 
            // txtRecordLength
            // 
            resources.ApplyResources(this.txtRecordLength, "txtRecordLength");
            this.txtRecordLength.Name = "txtRecordLength";
            // 
            // txtFileSubInfo
            // 
            resources.ApplyResources(this.txtFileSubInfo, "txtFileSubInfo");
            this.txtFileSubInfo.Name = "txtFileSubInfo";
            // 
            // txtFileAccessKey
            // 
            resources.ApplyResources(this.txtFileAccessKey, "txtFileAccessKey");
            this.txtFileAccessKey.Name = "txtFileAccessKey";
            // 
            // txtZenginFileName
            // 
            resources.ApplyResources(this.txtZenginFileName, "txtZenginFileName");
            this.txtZenginFileName.Name = "txtZenginFileName";
            this.txtZenginFileName.TextChanged += new System.EventHandler(this.txtZenginFileName_TextChanged);
            // 
            // lblUser
            // 
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.Name = "lblUser";
            // 
            // lblSendOrReceive
            // 
            resources.ApplyResources(this.lblSendOrReceive, "lblSendOrReceive");
            this.lblSendOrReceive.Name = "lblSendOrReceive";
            // 
            // lblFileAccessKey
            // 
            resources.ApplyResources(this.lblFileAccessKey, "lblFileAccessKey");
            this.lblFileAccessKey.Name = "lblFileAccessKey";
            // 
            // lblSendOrReceiveTitle
            // 
            resources.ApplyResources(this.lblSendOrReceiveTitle, "lblSendOrReceiveTitle");
            this.lblSendOrReceiveTitle.Name = "lblSendOrReceiveTitle";
            // 
            // lblFileSubInfo
            // 
            resources.ApplyResources(this.lblFileSubInfo, "lblFileSubInfo");
            this.lblFileSubInfo.Name = "lblFileSubInfo";
            // 
            // txtFile
            // 
            resources.ApplyResources(this.txtFile, "txtFile");
            this.txtFile.Name = "txtFile";
            // 
            // lblFile
            // 
            resources.ApplyResources(this.lblFile, "lblFile");
            this.lblFile.Name = "lblFile";
            // 
            // lblZenginFileName
            // 
            resources.ApplyResources(this.lblZenginFileName, "lblZenginFileName");
            this.lblZenginFileName.Name = "lblZenginFileName";
            // 
            // lblUserTitle
            // 
            resources.ApplyResources(this.lblUserTitle, "lblUserTitle");
            this.lblUserTitle.Name = "lblUserTitle";
            // 
            // tabControl
            // 
            this.tabControl.Controls.Add(this.tabPageComm);
            this.tabControl.Controls.Add(this.tabPageOption);
            this.tabControl.Controls.Add(this.tabPageEx);
            resources.ApplyResources(this.tabControl, "tabControl");
            this.tabControl.Name = "tabControl";
            this.tabControl.SelectedIndex = 0;
            // 
            // tabPageComm
            // 
            this.tabPageComm.Controls.Add(this.grpIndispensability);
            resources.ApplyResources(this.tabPageComm, "tabPageComm");
            this.tabPageComm.Name = "tabPageComm";
            this.tabPageComm.UseVisualStyleBackColor = true;
            // 
            // tabPageOption
            // 
            this.tabPageOption.Controls.Add(this.grpNoReceiveFileType);
            this.tabPageOption.Controls.Add(this.grpEnhancing);
            resources.ApplyResources(this.tabPageOption, "tabPageOption");
            this.tabPageOption.Name = "tabPageOption";
            this.tabPageOption.UseVisualStyleBackColor = true;
            // 
            // grpNoReceiveFileType
            // 
            this.grpNoReceiveFileType.Controls.Add(this.pnlIsNoRceiveFile);
            this.grpNoReceiveFileType.Controls.Add(this.lblIsNoReceiveFile);
            resources.ApplyResources(this.grpNoReceiveFileType, "grpNoReceiveFileType");
            this.grpNoReceiveFileType.Name = "grpNoReceiveFileType";
            this.grpNoReceiveFileType.SelectedCheckedValue = null;
            this.grpNoReceiveFileType.TabStop = false;
            // 
            // pnlIsNoRceiveFile
            // 
            resources.ApplyResources(this.pnlIsNoRceiveFile, "pnlIsNoRceiveFile");
            this.pnlIsNoRceiveFile.Controls.Add(this.rdoIsNoReceiveFileTrue);
            this.pnlIsNoRceiveFile.Controls.Add(this.rdoIsNoReceiveFileFalse);
            this.pnlIsNoRceiveFile.Name = "pnlIsNoRceiveFile";
            this.pnlIsNoRceiveFile.SelectedCheckedValue = null;
            // 
            // rdoIsNoReceiveFileTrue
            // 
            resources.ApplyResources(this.rdoIsNoReceiveFileTrue, "rdoIsNoReceiveFileTrue");
            this.rdoIsNoReceiveFileTrue.CheckedValue = null;
            this.rdoIsNoReceiveFileTrue.Name = "rdoIsNoReceiveFileTrue";
            this.rdoIsNoReceiveFileTrue.UseVisualStyleBackColor = true;
            // 
            // rdoIsNoReceiveFileFalse
            // 
            resources.ApplyResources(this.rdoIsNoReceiveFileFalse, "rdoIsNoReceiveFileFalse");
            this.rdoIsNoReceiveFileFalse.Checked = true;
            this.rdoIsNoReceiveFileFalse.CheckedValue = null;
            this.rdoIsNoReceiveFileFalse.Name = "rdoIsNoReceiveFileFalse";
            this.rdoIsNoReceiveFileFalse.TabStop = true;
            this.rdoIsNoReceiveFileFalse.UseVisualStyleBackColor = true;
            // 
            // lblIsNoReceiveFile
            // 
            resources.ApplyResources(this.lblIsNoReceiveFile, "lblIsNoReceiveFile");
            this.lblIsNoReceiveFile.Name = "lblIsNoReceiveFile";
            // 
            // grpEnhancing
            // 
            this.grpEnhancing.AccessibleRole = System.Windows.Forms.AccessibleRole.Window;
            resources.ApplyResources(this.grpEnhancing, "grpEnhancing");
            this.grpEnhancing.Controls.Add(this.txtTextLength);
            this.grpEnhancing.Controls.Add(this.lblTextLength);
            this.grpEnhancing.Controls.Add(this.pnlCompressID);
            this.grpEnhancing.Controls.Add(this.pnlRecordID);
            this.grpEnhancing.Controls.Add(this.lblCompressID);
            this.grpEnhancing.Controls.Add(this.lblRecordID);
            this.grpEnhancing.Name = "grpEnhancing";
            this.grpEnhancing.SelectedCheckedValue = null;
            this.grpEnhancing.TabStop = false;
            // 
            // txtTextLength
            // 
            resources.ApplyResources(this.txtTextLength, "txtTextLength");
            this.txtTextLength.Name = "txtTextLength";
            // 
            // lblTextLength
            // 
            resources.ApplyResources(this.lblTextLength, "lblTextLength");
            this.lblTextLength.Name = "lblTextLength";
            // 
            // pnlCompressID
            // 
            resources.ApplyResources(this.pnlCompressID, "pnlCompressID");
            this.pnlCompressID.Controls.Add(this.rdoCompressIDFalse);
            this.pnlCompressID.Controls.Add(this.rdoCompressIDTrue);
            this.pnlCompressID.Name = "pnlCompressID";
            this.pnlCompressID.SelectedCheckedValue = null;
            // 
            // rdoCompressIDFalse
            // 
            resources.ApplyResources(this.rdoCompressIDFalse, "rdoCompressIDFalse");
            this.rdoCompressIDFalse.Checked = true;
            this.rdoCompressIDFalse.CheckedValue = null;
            this.rdoCompressIDFalse.Name = "rdoCompressIDFalse";
            this.rdoCompressIDFalse.TabStop = true;
            this.rdoCompressIDFalse.UseVisualStyleBackColor = true;
            // 
            // rdoCompressIDTrue
            // 
            resources.ApplyResources(this.rdoCompressIDTrue, "rdoCompressIDTrue");
            this.rdoCompressIDTrue.CheckedValue = null;
            this.rdoCompressIDTrue.Name = "rdoCompressIDTrue";
            this.rdoCompressIDTrue.UseVisualStyleBackColor = true;
            // 
            // pnlRecordID
            // 
            resources.ApplyResources(this.pnlRecordID, "pnlRecordID");
            this.pnlRecordID.Controls.Add(this.rdoRecordIDBinary);
            this.pnlRecordID.Controls.Add(this.rdoRecordIDFixed);
            this.pnlRecordID.Name = "pnlRecordID";
            this.pnlRecordID.SelectedCheckedValue = null;
            // 
            // rdoRecordIDBinary
            // 
            resources.ApplyResources(this.rdoRecordIDBinary, "rdoRecordIDBinary");
            this.rdoRecordIDBinary.CheckedValue = null;
            this.rdoRecordIDBinary.Name = "rdoRecordIDBinary";
            this.rdoRecordIDBinary.UseVisualStyleBackColor = true;
            // 
            // rdoRecordIDFixed
            // 
            resources.ApplyResources(this.rdoRecordIDFixed, "rdoRecordIDFixed");
            this.rdoRecordIDFixed.Checked = true;
            this.rdoRecordIDFixed.CheckedValue = null;
            this.rdoRecordIDFixed.Name = "rdoRecordIDFixed";
            this.rdoRecordIDFixed.TabStop = true;
            this.rdoRecordIDFixed.UseVisualStyleBackColor = true;
            // 
            // lblCompressID
            // 
            resources.ApplyResources(this.lblCompressID, "lblCompressID");
            this.lblCompressID.Name = "lblCompressID";
            // 
            // lblRecordID
            // 
            resources.ApplyResources(this.lblRecordID, "lblRecordID");
            this.lblRecordID.Name = "lblRecordID";
            // 
            // tabPageEx
            // 
            this.tabPageEx.Controls.Add(this.grpAnnotation);
            resources.ApplyResources(this.tabPageEx, "tabPageEx");
            this.tabPageEx.Name = "tabPageEx";
            this.tabPageEx.UseVisualStyleBackColor = true;
            // 
            // grpAnnotation
            // 
            this.grpAnnotation.Controls.Add(this.lblComment);
            this.grpAnnotation.Controls.Add(this.nxtComment);
            resources.ApplyResources(this.grpAnnotation, "grpAnnotation");
            this.grpAnnotation.Name = "grpAnnotation";
            this.grpAnnotation.SelectedCheckedValue = null;
            this.grpAnnotation.TabStop = false;
            // 
            // lblComment
            // 
            resources.ApplyResources(this.lblComment, "lblComment");
            this.lblComment.Name = "lblComment";
            // 
            // nxtComment
            // 
            this.nxtComment.AcceptsReturn = true;
            resources.ApplyResources(this.nxtComment, "nxtComment");
            this.nxtComment.Name = "nxtComment";
            // 
            // frmReceiveFileSettings
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ConfirmClosing = true;
            this.Controls.Add(this.tabControl);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmReceiveFileSettings";
            this.ShowInTaskbar = false;
            this.UseAlternativeDifferenceInspection = true;
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.grpIndispensability.ResumeLayout(false);
            this.grpIndispensability.PerformLayout();
            this.pnlIsCycleControl.ResumeLayout(false);
            this.pnlIsCycleControl.PerformLayout();
            this.tabControl.ResumeLayout(false);
            this.tabPageComm.ResumeLayout(false);
            this.tabPageOption.ResumeLayout(false);
            this.grpNoReceiveFileType.ResumeLayout(false);
            this.grpNoReceiveFileType.PerformLayout();
            this.pnlIsNoRceiveFile.ResumeLayout(false);
            this.pnlIsNoRceiveFile.PerformLayout();
            this.grpEnhancing.ResumeLayout(false);
            this.grpEnhancing.PerformLayout();
            this.pnlCompressID.ResumeLayout(false);
            this.pnlCompressID.PerformLayout();
            this.pnlRecordID.ResumeLayout(false);
            this.pnlRecordID.PerformLayout();
            this.tabPageEx.ResumeLayout(false);
            this.grpAnnotation.ResumeLayout(false);
            this.grpAnnotation.PerformLayout();
            this.ResumeLayout(false);
        }
        #endregion Windows フォーム デザイナで生成されたコード
    }
}
