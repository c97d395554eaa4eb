/*
 * Edits one file-monitor setting record in a dialog with two modes. The full constructor creates
 * the shared Common instance, a Setting and a fresh entity, then stores the trimmed keys. Load
 * either fetches the existing record and keeps a copy as a baseline ("Edit"), or builds a new one
 * ("New"). It then binds the entity to the controls and enables or hides option areas by flow type
 * and protocol. OK saves through Setting only when something changed or the record is new, and
 * maps errors back onto controls or closes the dialog. The caller reads DialogResult, FileMonitor
 * and Flow afterwards.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo.Base.Presentation;
using NeoBaseBiz = Privano.Neo.Base.BusinessLogics;
using Privano.Neo.FileMonitor.Biz;
using Privano.Neo.FileMonitor.Biz.Entities;
using Privano.Neo.UI;

namespace Privano.Neo.FileMonitor.UI
{
    public partial class frmFileMonitorSettings : frmBindingBase
    {

        /// <summary>
        /// Compared against the exact strings "Edit" and "New"; any other value skips both branches
        /// in Load and binds the entity created in the constructor.
        /// </summary>
        string _Mode;
#region データ受け渡し
        /// <summary>
        /// モード
        /// </summary>
        public string Mode
        {
            get { return this._Mode; }
            set
            {
                this._Mode = value;
            }
        }
        string _User;
        /// <summary>
        /// ユーザ名
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public string User
        {
            get { return this._User; }
            set
            {
                this._User = value;
            }
        }
        /// <summary>
        /// After a successful OK with a file key of "box", this is replaced by a resource string,
        /// so callers should read Flow only after the dialog closes.
        /// </summary>
        string _Flow;
        /// <summary>
        /// フロー名
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public string Flow
        {
            get { return this._Flow; }
            set
            {
                this._Flow = value;
            }
        }
        /// <summary>
        /// Overwritten with the trimmed text of txtFileMonitor when OK succeeds or a fatal save
        /// error closes the dialog, which is how a newly entered name reaches the caller.
        /// </summary>
        string _FileMonitor;
        /// <summary>
        /// ファイル監視名
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public string FileMonitor
        {
            get { return this._FileMonitor; }
            set
            {
                this._FileMonitor = value;
            }
        }
#endregion

        /// <summary>
        /// Only the argument constructor creates these; the Load, OK and difference paths all
        /// depend on them, and FormClosed drops the references.
        /// </summary>
        Common _Common = null;
        Setting _Setting = null;

        /// <summary>
        /// _Entity is the bound working record; entity is a copy taken at Load in Edit mode and
        /// serves as the unchanged baseline for isDataDifferent. In New mode it stays null.
        /// </summary>
        SettingEntities _Entity;
        SettingEntities entity;

        /// <summary>
        /// 起動データ受け渡し用
        /// </summary>
        string _Protocol;
        string _File;
        Common.FlowType _Type;
        /// <summary>
        /// Replaced wholesale by the list Save returns, so any earlier instance is discarded on
        /// each OK.
        /// </summary>
        ErrorList _errorInfoList;

        /// <summary>
        /// Sets only defaults; the TabPageController must be built after InitializeComponent
        /// because it wraps the tabControl that call creates.
        /// </summary>
        public frmFileMonitorSettings()
        {
            InitializeComponent();
            this._Mode = "New";
            this._Protocol = string.Empty;
            this._User = string.Empty;
            this._File = string.Empty;
            this._Flow = string.Empty;
            this._Type = Common.FlowType.CommFlow;
            this._FileMonitor = string.Empty;
            this._errorInfoList = new ErrorList();

            this._TabPageController = new Privano.Neo.UI.TabPageController(this.tabControl);
        }

        /// <summary>
        /// 宛先フォルダ用ダイアログタイトル
        /// </summary>
        private string _OpenFileDialogTitle;

        /// <summary>
        /// フォルダ監視用ヘルプ
        /// </summary>
        private HelpProvider _helpProvider;

        /// <summary>
        /// タブページ制御
        /// </summary>
        private Privano.Neo.UI.TabPageController _TabPageController;

        /// <summary>
        /// Every string argument except mode is trimmed, so a null name or key throws here.
        /// </summary>
        public frmFileMonitorSettings(string mode, string protocol, string userName, string fileName, string flowName, Common.FlowType flowType, string fileMonitorName)
            : this()
        {
            this._Common = Common.GetInstance();
            this._Setting = new Setting();
            this._Entity = new SettingEntities();
            
            // The message ID must be set before GetFixedMessage, because that call reads the text
            // selected by the current ID; the result becomes the file dialog title.
            this._Common.MessageID = "10201308";
            this._OpenFileDialogTitle = this._Common.GetFixedMessage();
            
            this._Mode = mode;
            this._Protocol = protocol.Trim();
            this._User = userName.Trim();
            this._File = fileName.Trim();
            this._Flow = flowName.Trim();
            this._Type = flowType;
            this._FileMonitor = fileMonitorName.Trim();
        }

        /// <summary>
        /// エラー設定コントロールの制御
        /// </summary>
        /// <param name="flowType">フロー種別</param>
        private void SetControlErrorSettings(Common.FlowType flowType)
        {
            try
            {
                // ReceiveFlow forces the Start option and locks out Force. SendFlow enables both
                // without changing the selection. Any other flow type leaves the buttons as they
                // are.
                if (flowType == Common.FlowType.ReceiveFlow)
                {
                    this.rdoErrorSettingsStart.Enabled = true;
                    this.rdoErrorSettingsStart.Checked = true;
                    this.rdoErrorSettingsForce.Enabled = false;
                }
                else if (flowType == Common.FlowType.SendFlow)
                {
                    this.rdoErrorSettingsStart.Enabled = true;
                    this.rdoErrorSettingsForce.Enabled = true;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// FormLoadEvent
        /// </summary>
        /// <param name="sender">オブジェクト</param>
        /// <param name="e">イベントデータ</param>
        private void frmFileMonitorSettings_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            try
            {
                // ヘルププロバイダ設定
                HelpProvider help = new HelpProvider();
                this._helpProvider = help;

                // Frame 0 is this method, so its declaring type gives this form's namespace, which
                // prefixes the embedded help resource name.
                StackTrace st = new StackTrace();

                Type t = st.GetFrame(0).GetMethod().DeclaringType;

                string helpIndex = string.Format("{0}.Resources.{1}", t.Namespace, Privano.Neo.FileMonitor.UI.Resources.Statements.HelpIndex);

                using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(helpIndex))
                {
                    WindowsUtility.SetHelp(this, stream, this._helpProvider);
                }

                // The name field is locked in Edit because it is one of the keys passed to
                // Setting.Edit. A null DataSet or an empty first table closes the dialog with OK
                // before any binding.
                if (_Mode == "Edit")
                {
                    txtFileMonitor.Enabled = false;
                    _Entity = (SettingEntities)this._Setting.Edit(this._Protocol, this._User, this._File, this._Flow, this._FileMonitor);
                    DataSet dt = (DataSet)this._Entity.GetSource();
                    if (dt == null)
                    {
                        this.DialogResult = DialogResult.OK;
                        this.Cursor = Cursors.Default;
                        this.Close();
                        return;
                    }

                    if (dt.Tables[0].Rows.Count <= 0)
                    {
                        this.DialogResult = DialogResult.OK;
                        this.Cursor = Cursors.Default;
                        this.Close();
                        return;
                    }
                    else
                    {
                        // This copy is taken before binding, so later edits to _Entity can be
                        // compared against it.
                        entity = this._Setting.Copy(this._Entity);
                    }
                }
                else if (_Mode == "New")
                {
                    txtFileMonitor.Enabled = true;
                    this._Entity = (SettingEntities)this._Setting.New(this._Protocol, this._User, this._File, this._Flow);
                }
                bindProperties(this._Entity);
                // Both option groups are enabled or disabled from the flow type and protocol
                // together, independent of the values bound just before.
                grpError.Enabled = Utilitiy.EnabledErrorSettings(_Type, this._Protocol);
                grpReceiveServer.Enabled = Utilitiy.EnabledReceiveServerSettings(_Type, this._Protocol);
                // Index 1 is tabPageOption, the second page added to tabControl; it is hidden for
                // the FAX protocol or the literal "None".
                if (this._Protocol.Equals(Common.Protocol.cFAX.ToString()) || this._Protocol.Equals("None"))
                {
                    _TabPageController.ChangeTabPageVisible(1, false);
                }
                
                // アクティブコントロールを指定
                if (rdoIsActiveTrue.Checked)
                {
                    this.ActiveControl = rdoIsActiveTrue;  
                }
                else
                {
                    this.ActiveControl = rdoIsActiveFalse;
                }

            }
            catch (Exception ex)
            {
                // Any failure during load is logged and reported, but the form stays open with
                // whatever was bound so far.
                Logging.DebugException(ex);
                Utility.PutError("10202320", new string[] { ex.Message });
            }

        }

        protected override bool isDataDifferent()
        {
            // New always reports no difference, so btnOK_Click saves through its separate New
            // branch. In Edit mode, Prepare runs on the working entity before it is compared with
            // the Load-time copy.
            if (_Mode == "New") return false;
            
            this._Entity.Prepare();
            return this._Setting.IsDifferent(this._Entity, this.entity);
        }

        protected override void frm_FormClosing(object sender, FormClosingEventArgs e)
        {
            base.frm_FormClosing(sender, e);
            // A Yes answer to the closing confirmation runs the full OK path, including save and
            // error handling.
            if (this.closingConfirmation == DialogResult.Yes)
            {
                this.btnOK_Click(this.btnOK, new EventArgs());
            }
        }

        private void frmFileMonitorSettings_FormClosed(object sender, FormClosedEventArgs e)
        {
            // References are cleared before the base close handling runs, and the help provider is
            // disposed last.
            Logging.DebugBegan();
            try
            {
                if (this._Entity != null)
                {
                    this._Entity = null;
                }
                if (this._Setting != null)
                {
                    this._Setting = null;
                }
                if (this._Common != null)
                {
                    this._Common = null;
                }
                this.frm_FormClosed(sender, e);

                //ヘルププロバイダ破棄
                this._helpProvider.Dispose();
                this._helpProvider = null;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                Utility.PutError("10202320", new string[] { ex.Message });
            }
        }

        /// <summary>
        /// 宛先フォルダ往信分表示ラジオボタンが変更時
        /// </summary>
        /// <param name="sender">オブジェクト</param>
        /// <param name="e">イベントデータ</param>
        private void rdoFolder_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // The two radio buttons toggle together, so handling only the folder button's change
            // keeps file and folder inputs mutually exclusive.
            this.txtFolder.Enabled = this.rdoTargetFolder.Checked;
            this.btnFolder.Enabled = this.rdoTargetFolder.Checked;
            this.txtFile.Enabled = !this.rdoTargetFolder.Checked;
            this.btnFile.Enabled = !this.rdoTargetFolder.Checked;
        }

        /// <summary>
        /// 宛先フォルダ選択ボタン押下時
        /// </summary>
        /// <param name="sender">オブジェクト</param>
        /// <param name="e">イベントデータ</param>
        private void btnFolder_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            Utilitiy.FolderBrowserDialog(this.folderBrowserDialog, this.txtFolder);
        }

        /// <summary>
        /// 宛先ファイル選択ボタン押下時
        /// </summary>
        /// <param name="sender">オブジェクト</param>
        /// <param name="e">イベントデータ</param>
        private void btnFile_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            Utilitiy.OpenFileDialog(this.openFileDialog, this._OpenFileDialogTitle, this.txtFile, this);
        }

        /// <summary>
        /// OKボタン押下時
        /// </summary>
        /// <param name="sender">オブジェクト</param>
        /// <param name="e">イベントデータ</param>
        private void btnOK_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Reset first so the dialog stays open unless a later branch sets a result explicitly.
            this.DialogResult = DialogResult.None;

            try
            {
                this.Cursor = Cursors.WaitCursor;

                this.clearError();

                /* ▼エラー情報 */
                this._errorInfoList.Clear();
                /* ▲エラー情報 */
                bool isDataDifferenceIgnoreLock = isDataDifferent();
                // Edit with changes and New both save. Edit without changes saves nothing, leaving
                // the cleared list empty, so it falls to the Cancel result below.
                if (isDataDifferenceIgnoreLock)
                {
                    this._errorInfoList = this._Setting.Save(this._Entity);
                }
                else if (_Mode == "New")
                {
                    this._errorInfoList = this._Setting.Save(this._Entity);
                }

                if (_errorInfoList.Count > 0)
                {
                    foreach (ErrorInfo err in this._errorInfoList)
                    {
                        foreach (string element in err.ElementNames)
                        {
                            // The first error naming Write, Read or License shows a message, logs
                            // it and closes the dialog at once; no other error in the list is
                            // marked on the form.
                            if (element == "Write" || element == "Read" || element == "License")
                            {
                                this._Common.MessageID = err.ErrorCode;
                                Common.ShowMessageError(string.Format("{0}{1}{2}", this._Common.GetFixedMessage(), Environment.NewLine, this._Common.GetVariableMessage(new string[] { err.ErrorMessage })), this.Text);
                                Utility.PutError(err.ErrorCode, new string[] { err.ErrorMessage });
                                this.Cursor = Cursors.Default;
                                this._FileMonitor = this.txtFileMonitor.Text.Trim();

                                //一覧画面でロックを解除しないでダイアログを開いた場合
                                //[閉じる]ボタンではエラーでダイアログが閉じない
                                //[閉じる]ボタン押下情報を一覧画面に通知するため
                                this.DialogResult = DialogResult.OK;

                                this.Close();
                                return;
                            }
                        }
                    }

                    // Ordinary validation errors are marked on their controls, and DialogResult
                    // stays None so the user can correct them.
                    setError(this._errorInfoList);
                }
                else
                {
                    if (_File.Equals("box"))
                    {
                        this._Flow = Privano.Neo.FileMonitor.UI.Resources.Statements.JxBox;
                    }

                    this.Cursor = Cursors.Default;
                    this._FileMonitor = this.txtFileMonitor.Text.Trim();
                   

                    // Example: Edit with a change gives OK, New gives OK, and Edit with no change
                    // gives Cancel, so the caller can tell whether anything was saved.
                    if (isDataDifferenceIgnoreLock) //変更してOK時
                    {
                        this.DialogResult = DialogResult.OK;
                    }
                    else if (_Mode.Equals("New")) //新規時
                    {
                        this.DialogResult = DialogResult.OK;
                    }
                    else
                    {
                        this.DialogResult = DialogResult.Cancel;
                    }

                    this.Close();
                }
            }
            catch (Exception ex)
            {
                // An exception during save is logged and reported; DialogResult remains None, so
                // the form stays open.
                Logging.DebugException(ex);
                Utility.PutError("10202320", new string[] { ex.Message });
            }
            // Restores the cursor on every path that does not return early, including after an
            // exception.
            this.Cursor = Cursors.Default;
        }

        /// <summary>
        /// キャンセルボタン押下時
        /// </summary>
        /// <param name="sender">オブジェクト</param>
        /// <param name="e">イベントデータ</param>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Closing goes through frm_FormClosing, where a Yes to the confirmation runs the OK
            // handler before the form closes.
            this.Close();
        }
    }
}
