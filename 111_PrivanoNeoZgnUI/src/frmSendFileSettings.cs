/*
 * Shows a dialog for creating, editing or copying one send-file setting, held in a
 * SendFileSettingEntity that is bound to the controls and handled by a SendFileSetting business
 * object. The constructor only stores the mode, the key pair and the caller's selection. frm_Load
 * then creates the business object and asks it for a blank, stored or copied entity. OK runs a
 * license check, validation, a change check for non-New modes and then Save, and closes once a
 * result is set. After an OK close, EditedUser and EditedFile hold the saved keys for the caller.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Zgn.Biz;
using Privano.Neo.Zgn.Biz.Entities;
using Privano.Neo.Zgn.UI.Resources;

namespace Privano.Neo.Zgn.UI
{
    /// <summary>
    /// フォームクラス・送手信設定
    /// </summary>
    public partial class frmSendFileSettings : frmBindingBase
    {
        #region フィールド

        /// <summary>
        /// Compared by case-sensitive Equals against "New", "Edit" and "Copy"; the default
        /// constructor sets "New".
        /// </summary>
        private string _mode;

        /// <summary>
        /// The original key pair, used by isDataDifferent to reload the stored record for
        /// comparison.
        /// </summary>
        private string _user;

        private string _file;

        private string _sendOrReceive;

        /// <summary>
        /// Created in the default constructor, given the embedded help in frm_Load, and disposed
        /// and set to null in frm_FormClosed.
        /// </summary>
        protected HelpProvider helpProvider;

        /// <summary>
        /// Assigned only in frm_Load, so isDataDifferent and every handler that uses it need Load
        /// to have run.
        /// </summary>
        private SendFileSetting _biz;

        /// <summary>
        /// The working entity bound to the controls; it stays null until frm_Load assigns it.
        /// </summary>
        private SendFileSettingEntity _entity;

        /// <summary>
        /// The caller's current selection, passed to every ValidateCheck call.
        /// </summary>
        private Entity _treeEntity;

        #endregion

        #region プロパティ

        /// <summary>
        /// 修正後の送手信先・データファイル区分を取得するプロパティ
        /// </summary>
        public string EditedUser { get; protected set; }

        /// <summary>
        /// 修正後の送手信DEF・電文ファイルIDを取得するプロパティ
        /// </summary>
        public string EditedFile { get; protected set; }

        /// <summary>
        /// 変更が加えられているか判定する
        /// </summary>
        /// <returns></returns>
        protected override bool isDataDifferent()
        {
            Logging.DebugBegan();
            var result = true;
            SendFileSettingEntity target;

            // New mode has no stored record to compare against, so it reports no change.
            if (_mode.Equals("New")) result = false;
            else
            {
                // Reloads the record by the original key, not the edited one, and lets the
                // business object compare it with the working entity; an exception from Edit
                // reaches the caller.
                target = (SendFileSettingEntity)_biz.Edit(_user, _file, false);
                result = _biz.IsDifferent(_entity, target);
            }
            return result;
        }
        #endregion

        #region コンストラクタ

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public frmSendFileSettings()
        {
            InitializeComponent();
            // A form built with this constructor alone creates a fresh entity with empty keys.
            this._mode = "New";
            this._user = string.Empty;
            this._file = string.Empty;
            this._sendOrReceive = string.Empty;
            this.helpProvider = new HelpProvider();
            this.EditedUser = string.Empty;
            this.EditedFile = string.Empty;
            this._entity = null;
            // Gives ValidateCheck a non-null selection when the caller supplies none.
            this._treeEntity = new Entity();
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="mode">処理区分(New:新規登録Edit:編集Copy:複写による新規登録)</param>
        /// <param name="user">送手信先・データファイル区分</param>
        /// <param name="file">送手信DEF・電文ファイルID</param>
        /// <param name="logger">ロガー</param>
        /// <param name="treeEntity">呼出元で選択されている情報</param>
        public frmSendFileSettings(string mode, string user, string file, Logging logger, Entity treeEntity)
            : this()
        {
            Logging.DebugBegan();
            this._mode = mode;
            this._user = user;
            this._file = file;
            // Load fetches Edit and Copy entities by these values and later overwrites them with
            // the loaded entity's keys.
            this.EditedUser = user;
            this.EditedFile = file;
            this._treeEntity = treeEntity;
        }
        #endregion

        #region イベント

        /// <summary>
        /// フォームロード
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">EventArgs</param>
        protected override void frm_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            Cursor = Cursors.WaitCursor;

            // フレームワーククラスのフォームロードイベント呼び出し
            base.frm_Load(sender, e);

            // Created here rather than in the constructor, so it exists only once the form has
            // loaded.
            this._biz = new SendFileSetting();
            ErrorList errors = new ErrorList();
            var isErr = false;

            if (this._mode.Equals("New"))
            {
                // Only New and Copy focus txtFile, because the file key can be typed only in those
                // modes.
                this._entity = (SendFileSettingEntity)this._biz.New(this._user);
                this.ActiveControl = txtFile;
            }
            else if (_mode.Equals("Edit"))
            {
                try
                {
                    // Disabled before loading, so the file key of an existing record cannot change
                    // in Edit mode.
                    this.txtFile.Enabled = false;  //ファイルは編集不可
                    this._entity = (SendFileSettingEntity)this._biz.Edit(this.EditedUser, this.EditedFile, false);
                    this.ActiveControl = this.txtZenginFileName;
                }
                catch (Exception ex)
                {
                    // A failed load shows the message and marks the form to close without binding.
                    Common.ShowMessageStop(ex.Message, this.Text);
                    isErr = true;
                }
            }
            else if (_mode.Equals("Copy"))
            {
                try
                {
                    this._entity = (SendFileSettingEntity)this._biz.Copy(this.EditedUser, this.EditedFile, false);
                    this.ActiveControl = txtFile;
                }
                catch (Exception ex)
                {
                    Common.ShowMessageStop(ex.Message, this.Text);
                    isErr = true;
                }

                // A copied entity is validated at once with the flag set to true, so problems
                // carried over from the source show on the controls before any edit; the form
                // still opens.
                if (!isErr)
                {
                    //取得したエンティティの妥当性検査
                    errors.AddRange(this._biz.ValidateCheck(this._entity, this._mode, true, this._treeEntity)); //複写を無視して外部参照あるチェック

                    //妥当性検査情報を画面に反映する
                    setError(errors);
                }
            }

            //EntityのデータをUIにバインドする
            if (isErr)
            {
                // Closing inside Load ends the dialog before the user can work with it.
                this.Cursor = Cursors.Default;
                Close();
            }
            else
            {
                this.bindProperties(this._entity);

                // ヘルプファイルを展開する
                Type type = new StackTrace().GetFrame(0).GetMethod().DeclaringType;
                // The resource name has the form "<namespace>.Resources.<Statements.HelpIndex>",
                // where the namespace is that of the class declaring this method.
                string resourceName = string.Format("{0}.Resources.{1}", type.Namespace, Statements.HelpIndex);
                Assembly assembly = Assembly.GetExecutingAssembly();

                // The using block disposes the stream as soon as SetHelp returns.
                using (Stream helpStream = assembly.GetManifestResourceStream(resourceName))
                {
                    WindowsUtility.SetHelp(this, helpStream, this.helpProvider);
                }

                //修正後の送手信先・データファイル区分の初期化（戻りチェック用
                this.EditedUser = this._entity.User;
                // For New and Copy the loaded entity's keys can differ from the constructor
                // arguments.
                this.EditedFile = this._entity.File;

                this.Cursor = Cursors.Default;
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// フォームの閉じる前
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">FormFormClosingEventArgs</param>
        /// <remarks>
        /// 確認メッセージ後の戻りOKはbtnOK_Clickに移管
        /// </remarks>
        protected override void frm_FormClosing(object sender, FormClosingEventArgs e)
        {
            Logging.DebugBegan();
            base.frm_FormClosing(sender, e);

            // When the base confirmation returns Yes, closing runs the full OK path: license
            // check, validation and save.
            if (this.closingConfirmation == DialogResult.Yes) btnOk_Click(this.btnOk, new EventArgs());
        }

        /// <summary>
        /// フォームの閉じた後
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">FormClosedEventArgs</param>
        protected override void frm_FormClosed(object sender, FormClosedEventArgs e)
        {
            Logging.DebugBegan();
            // The keys are updated only after an OK result and only when GetSource returns
            // non-null.
            if (this.DialogResult == DialogResult.OK && this._entity.GetSource() != null)
            {
                this.EditedUser = this._entity.User;
                this.EditedFile = this._entity.File;
            }

            // フレームワーククラスのフォームクローズイベント呼び出し
            base.frm_FormClosed(sender, e);

            if (helpProvider != null)
            {
                // Set to null after Dispose so that it is not disposed a second time.
                helpProvider.Dispose();
                helpProvider = null;
            }
        }

        /// <summary>
        /// ボタンＯＫのクリックイベント
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">EventArgs</param>
        private void btnOk_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // btnOk's designer DialogResult of OK is set on the form before Click runs, so
            // resetting to None keeps the form open until a step below decides the result.
            this.DialogResult = DialogResult.None; //初期化
            this.clearError();

            this.Cursor = Cursors.WaitCursor;
            // Disabled while the save runs so that a second click cannot start it again.
            this.btnOk.Enabled = false;

            ErrorList errors = new ErrorList();
            try
            {
                //ライセンスチェック
                errors.AddRange(this._biz.CheckLicense(this._entity));
                // License errors go to a message box, and validation is skipped.
                if (0 < errors.Count)
                {
                    Common.ShowMessageError(errors.GetMessages(), this.Text);
                }
                else
                {
                    //妥当性検査
                    errors.AddRange(this._biz.ValidateCheck(this._entity, this._mode, false, this._treeEntity)); //外部参照チェックを含めて妥当性検査
                    // This pass uses the flag false, so external reference checks are included;
                    // errors are shown on the controls through setError, not in a message box.
                    if (0 < errors.Count)
                    {
                        setError(errors);
                    }
                    else
                    {
                        //編集モードは変更しているか？
                        if (!this._mode.Equals("New"))
                        {
                            // For Edit and Copy, an unchanged entity ends as Cancel and skips
                            // Save; if the comparison throws, for example because the stored
                            // record is gone, the result stays None and Save runs.
                            try
                            {
                                //変更は加えられているか？
                                if (!this.isDataDifferent()) this.DialogResult = DialogResult.Cancel;
                            }
                            catch (Exception) { }   //元がないのは保存時の状態に委ねる
                        }

                        // Save runs only while no step above has set a result.
                        if (this.DialogResult == DialogResult.None)
                        {
                            //保存
                            errors.AddRange(this._biz.Save(this._entity));
                            if (0 < errors.Count)
                            {
                                // Only the first error is shown, and it is cast to ErrorInfoEx.
                                Common.ShowMessageError(((ErrorInfoEx)errors[0]).Message, this.Text);
                            }
                            else
                            {
                                this.DialogResult = DialogResult.OK;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The shared Common instance's message fields are filled only when no fixed
                // message is set yet, so a message already recorded is kept; they combine the
                // protocol, the edited keys, the send direction and the exception text.
                Common common = Common.GetInstance();
                {
                    if (string.IsNullOrEmpty(common.FixedMessage))
                    {
                        common.ExitCode = 10;
                        common.MessageID = "20401902";
                        common.FixedMessage = common.GetFixedMessage();
                        common.VariableMessage = common.GetVariableMessage(Common.GetProtocolName(Common.Protocol.ZGN),
                                                                            this.EditedUser,
                                                                            Common.GetSendOrReceive(Common.SendOrReceive.SEND),
                                                                            this.EditedFile,
                                                                            ex.Message);
                        common.Guidance = common.GetGuidance();
                    }
                }
                Common.ShowMessageError(ex.Message, this.Text);
                this.DialogResult = DialogResult.Cancel;
                // Cancel with ConfirmClosing turned off lets the form close without the
                // unsaved-changes prompt.
                this.ConfirmClosing = false;   //チェック無しでフォームを閉じるために実装
            }

            this.btnOk.Enabled = true;
            this.Cursor = Cursors.Default;
            // After license or validation errors the result stays None, so the form stays open for
            // correction.
            if (this.DialogResult == DialogResult.OK || this.DialogResult == DialogResult.Cancel) this.Close();

        }


        /// <summary>
        /// ボタンキャンセルのクリックイベントハンドラ
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">EventArgs</param>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The prompt appears only when the working entity differs from the stored record; in
            // New mode the result is false, so the form closes without a prompt.
            this.ConfirmClosing = isDataDifferent();

            this.Close();
        }

        /// <summary>
        /// ファイル選択ボタンクリック
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">EventArgs</param>
        private void btnSendDataFile_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Passes the form title and the send data file box to searchReadFileName, with an
            // empty string as the third argument.
            searchReadFileName(this.Text, this.txtSendDataFile, string.Empty);
        }

        /// <summary>
        /// テキストボックス・電文ファイル名　テキスト変更時
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">EventArgs</param>
        private void txtZenginFileName_TextChanged(object sender, EventArgs e)
        {
        
            Logging.DebugBegan();
            // The business object gets txtFileSubInfo and the trimmed file name on each change.
            // The designer attaches this handler after ApplyResources, and Load creates _biz
            // before binding, so _biz is set before any text change reaches here.
            this._biz.EnableFileSubInfo(this.txtFileSubInfo, this.txtZenginFileName.Text.Trim());
        }
        #endregion

        #region Designer

        #region コンポーネント

        //基本
        private System.Windows.Forms.Button btnOk;
        private System.Windows.Forms.Button btnCancel;

        //個別必須
        private System.Windows.Forms.Label lblUser;             //送手信先・データファイル区分（表示用テキスト）
        private System.Windows.Forms.Label lblSendOrReceiveTitle; //送受信
        /// <summary>
        /// Holds the file key; disabled in Edit mode.
        /// </summary>
        private System.Windows.Forms.TextBox txtFile;
        private System.Windows.Forms.Label lblFile;
        private System.Windows.Forms.Label lblUserTitle;        //送手信先・データファイル区分
        private System.Windows.Forms.Label lblFileAccessKey;    //一連情報MAP
        private System.Windows.Forms.Label lblZenginFileName;   //電文ファイル名（一括伝送）
        private System.Windows.Forms.Label lblSendOrReceive;    //データファイルの送受信（表示用テキスト）
        private System.Windows.Forms.Label lblFileSubInfo;      //ファイル管理情報（ＭＦ録音日）
        private TabControl tabControl;
        private TabPage tabPageComm;
        private TabPage tabPageEx;

        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpIndispensability;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpAnnotation;
        private Privano.Neo.UI.NeoMultilineTextBox nxtComment;
        private Label lblComment;

        /// <summary>
        /// Each text change runs txtZenginFileName_TextChanged, which updates txtFileSubInfo.
        /// </summary>
        private TextBox txtZenginFileName;
        private TextBox txtFileAccessKey;
        private TextBox txtFileSubInfo;

        //データファイル
        private Label lblRecordLength;
        private TextBox txtRecordLength;

        private Label lblSendDataFile;
        private Button btnSendDataFile;
        private TextBox txtSendDataFile;
        private TabPage tabPageOption;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpEnhancing;
        private TextBox txtTextLength;
        private Label lblTextLength;
        /// <summary>
        /// Each EnumPanel holds two radio buttons, and the designer checks the False or Fixed one
        /// first.
        /// </summary>
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlCompressID;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoCompressIDFalse;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoCompressIDTrue;
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlRecordID;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoRecordIDBinary;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoRecordIDFixed;
        private Label lblCompressID;
        private Label lblRecordID;
        private Label lblIsCycleControl;
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlIsCycleControl;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsCycleControlFalse;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsCycleControlTrue;

        #endregion

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            // helpProvider is not added to components, so it is disposed in frm_FormClosed rather
            // than here.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmSendFileSettings));
            this.btnOk = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.grpIndispensability = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
            this.pnlIsCycleControl = new Privano.Neo.Base.Presentation.Controls.EnumPanel();
            this.rdoIsCycleControlFalse = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoIsCycleControlTrue = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.lblIsCycleControl = new System.Windows.Forms.Label();
            this.lblSendDataFile = new System.Windows.Forms.Label();
            this.btnSendDataFile = new System.Windows.Forms.Button();
            this.txtSendDataFile = new System.Windows.Forms.TextBox();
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
            this.grpIndispensability.Controls.Add(this.lblSendDataFile);
            this.grpIndispensability.Controls.Add(this.btnSendDataFile);
            this.grpIndispensability.Controls.Add(this.txtSendDataFile);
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
            // lblSendDataFile
            // 
            resources.ApplyResources(this.lblSendDataFile, "lblSendDataFile");
            this.lblSendDataFile.Name = "lblSendDataFile";
            // 
            // btnSendDataFile
            // 
            resources.ApplyResources(this.btnSendDataFile, "btnSendDataFile");
            this.btnSendDataFile.Name = "btnSendDataFile";
            this.btnSendDataFile.UseVisualStyleBackColor = true;
            this.btnSendDataFile.Click += new System.EventHandler(this.btnSendDataFile_Click);
            // 
            // txtSendDataFile
            // 
            resources.ApplyResources(this.txtSendDataFile, "txtSendDataFile");
            this.txtSendDataFile.Name = "txtSendDataFile";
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
            this.tabPageOption.Controls.Add(this.grpEnhancing);
            resources.ApplyResources(this.tabPageOption, "tabPageOption");
            this.tabPageOption.Name = "tabPageOption";
            this.tabPageOption.UseVisualStyleBackColor = true;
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
            this.pnlCompressID.Controls.Add(this.rdoCompressIDFalse);
            this.pnlCompressID.Controls.Add(this.rdoCompressIDTrue);
            resources.ApplyResources(this.pnlCompressID, "pnlCompressID");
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
            this.pnlRecordID.Controls.Add(this.rdoRecordIDBinary);
            this.pnlRecordID.Controls.Add(this.rdoRecordIDFixed);
            resources.ApplyResources(this.pnlRecordID, "pnlRecordID");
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
            // frmSendFileSettings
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
            this.Name = "frmSendFileSettings";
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

        #endregion

        #endregion
    }
}
