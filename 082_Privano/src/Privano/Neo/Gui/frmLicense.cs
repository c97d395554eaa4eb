/*
 * Lets the user view and change a serial number and a 32-character license key, which is split
 * across eight four-character boxes, and writes both back through License. The Load handler reads
 * the stored license and fills the boxes. It keeps the loaded serial and key as undo snapshots and
 * disables OK, and any later text change enables OK again. OK runs checkEntry, whose result is
 * held in _IsError, and closing then saves unless that flag is set; Cancel compares the input with
 * the snapshots and asks about saving only if they differ. Every message is read from the shared
 * Common instance right after setting its MessageID.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using Privano.Neo.Properties;
using Privano.Neo.UI;

namespace Privano.Neo.Gui
{
    /// <summary>
    /// ライセンス登録画面
    /// </summary>
    public class frmLicense : Form
    {
        #region * フィールド定義

        /// <summary>
        /// Shared Common instance; every call here sets MessageID before reading message text from
        /// it, so that order must be kept.
        /// </summary>
        private Common _NeoCommon;
        /// <summary>
        /// License object read in Load, written in saveSystemSettings, and used for every check in
        /// checkEntry.
        /// </summary>
        private License _NeoLicense;
        /// <summary>
        /// Outcome of the latest checkEntry call, true when a check failed. FormClosing reads it to
        /// keep the form open. It starts false, so a close before any checkEntry sees no error.
        /// </summary>
        private bool _IsError;
        private HelpProvider _HelpProvider;
        /// <summary>
        /// Serial number and key as loaded, or emptied by showUI in product mode 0. changedValues
        /// compares the current input against these to decide whether Cancel must ask about saving.
        /// </summary>
        private string _SerialNumberUndo;
        private string _LicenseKeyUndo;
        /// <summary>
        /// Name put into the restart message shown after a save; set by the caller through NeoName.
        /// </summary>
        private string _NeoName;

        #endregion

        #region * コントロール定義

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.PictureBox pictureBox;
        private System.Windows.Forms.GroupBox grpLicense;
        private System.Windows.Forms.Label lblOptionTitle;
        private System.Windows.Forms.Label lblLicenseKeyTitle;
        private System.Windows.Forms.Label lblSerialNumberTitle;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Label lblLimitDate;
        private System.Windows.Forms.Label lblLimitDateTitle;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.ErrorProvider errorProvider;
        private System.Windows.Forms.Label lblNotice;
        private System.Windows.Forms.RichTextBox rxtOption;
        private System.Windows.Forms.Label lblLimitDateTo;
        private System.Windows.Forms.TextBox txtSerialNumber;
        private Privano.Neo.UI.NeoLicenseTextBox nxtKey7;
        private Privano.Neo.UI.NeoLicenseTextBox nxtKey6;
        private Privano.Neo.UI.NeoLicenseTextBox nxtKey5;
        private Privano.Neo.UI.NeoLicenseTextBox nxtKey4;
        private Privano.Neo.UI.NeoLicenseTextBox nxtKey3;
        private Privano.Neo.UI.NeoLicenseTextBox nxtKey2;
        private Privano.Neo.UI.NeoLicenseTextBox nxtKey1;
        private Privano.Neo.UI.NeoLicenseTextBox nxtKey0;

        #endregion

        #region * プロパティ定義

        /// <summary>
        /// NEO名
        /// </summary>
        public string NeoName
        {
            get { return _NeoName; }
            set { _NeoName = value; }
        }

        #endregion

        #region * メソッド

        /// <summary>
        /// 入力チェック
        /// </summary>
        /// <param name="licenseKey">ライセンスキー</param>
        private void checkEntry(string licenseKey)
        {
            // Runs the checks as a chain that stops at the first failure: empty serial, serial
            // validity, serial OS, then key validity against that serial. Only the empty-serial
            // case marks the box without a warning dialog; the others warn and attach guidance
            // text. Icons from an earlier run are cleared first so they don't stay on fields that
            // are now valid.
            Logging.DebugBegan();
            this._IsError = false;
            errorProvider.Clear();
            try
            {
                // シリアルNo
                if (string.IsNullOrEmpty(this.txtSerialNumber.Text))
                {
                    this._IsError = true;
                    _NeoCommon.MessageID = "10201918";
                    errorProvider.SetError(this.txtSerialNumber, _NeoCommon.GetFixedMessage());
                }
                else
                {
                    // シリアルNo値妥当性チェック
                    if (!this._NeoLicense.ValidateSerialNo(this.txtSerialNumber.Text))
                    {
                        // 入力したシリアルNo値は正しくありません
                        this._IsError = true;
                        _NeoCommon.MessageID = "10201920";
                        Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                        errorProvider.SetError(this.txtSerialNumber, _NeoCommon.GetGuidance());
                    }
                    else
                    {
                        // シリアルNo 動作OSチェック
                        if (!this._NeoLicense.CheckSerialNoOS(this.txtSerialNumber.Text))
                        {
                            // 入力したシリアルNo値を使用できる動作OSではありません
                            this._IsError = true;
                            _NeoCommon.MessageID = "10201912";
                            Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                            errorProvider.SetError(this.txtSerialNumber, _NeoCommon.GetGuidance());
                        }
                        else
                        {
                            // ライセンスキー値妥当性チェック
                            if (!this._NeoLicense.ValidateLicenseKey(licenseKey, this.txtSerialNumber.Text))
                            {
                                // 入力したライセンスキー値は正しくありません
                                this._IsError = true;
                                _NeoCommon.MessageID = "10201914";
                                Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                                // showUI disables the serial box for nonzero product modes, so the
                                // icon goes on it only while it is editable; the key's icon always
                                // goes on the last key box.
                                if (this.txtSerialNumber.Enabled)
                                {
                                    errorProvider.SetError(this.txtSerialNumber, _NeoCommon.GetGuidance());
                                }
                                errorProvider.SetError(this.nxtKey7, _NeoCommon.GetGuidance());
                            }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // An exception is logged and leaves _IsError as it stood at the throw, which is
                // false unless a check had already failed.
                Logging.DebugException(e);
                return;
            }
        }

        /// <summary>
        /// システム設定を保存する
        /// </summary>
        /// <param name="licenseKey">ライセンスキー</param>
        private void saveSystemSettings(string licenseKey)
        {
            // Copies the entered key and serial into License, stamps today as the renewal date and
            // persists them with WriteSettingInformation. The restart notice appears only after
            // the write returns, since an exception goes straight to the log.
            Logging.DebugBegan();
            try
            {
                this._NeoLicense.LicenseKey = licenseKey;
                this._NeoLicense.SerialNo = this.txtSerialNumber.Text;
                DateTime dtToday = DateTime.Now;
                // In a custom format string '/' is the current culture's date separator, so the
                // stored separator follows the culture rather than always being a slash.
                this._NeoLicense.LicenseRenewalDate = dtToday.ToString("yyyy/MM/dd");
                this._NeoLicense.WriteSettingInformation();
                _NeoCommon.MessageID = "10201913"; // {0}を再起動してください。
                // Puts the fixed message and the variable message for the same ID, filled with
                // _NeoName, on two lines.
                Common.ShowMessageInfo(string.Empty + _NeoCommon.GetFixedMessage() + Environment.NewLine + _NeoCommon.GetVariableMessage(new string[] { this._NeoName }), this.Text);
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
                return;
            }
        }

        /// <summary>
        /// 変更値有無チェック
        /// </summary>
        /// <param name="licenseKey">ライセンスキー</param>
        private bool changedValues(string licenseKey)
        {
            // Returns true as soon as the serial or the key differs from its snapshot, and false
            // only when both match exactly, since string Equals is ordinal and case-sensitive. If
            // a snapshot is null, Equals throws; the catch leaves the result true, so Cancel then
            // asks about saving.
            Logging.DebugBegan();
            bool isChanged = true;
            try
            {
                if (!this._SerialNumberUndo.Equals(this.txtSerialNumber.Text))
                {
                    return isChanged;
                }
                if (!this._LicenseKeyUndo.Equals(licenseKey))
                {
                    return isChanged;
                }
                isChanged = false;
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            return isChanged;
        }

        /// <summary>
        /// UI制御
        /// </summary>
        private void showUI()
        {
            // Adjusts the form to License.ProductMode. In mode 0 the option list is hidden, and
            // the serial, all eight key boxes and both snapshots are emptied, so changedValues
            // later compares against empty strings. In any other mode the serial box is restyled
            // to look read-only and disabled.
            Logging.DebugBegan();
            try
            {
                if (this._NeoLicense.ProductMode == 0)
                {
                    this.lblOptionTitle.Visible = false;
                    this.rxtOption.Visible = false;
                    _SerialNumberUndo = string.Empty;
                    this.txtSerialNumber.Text = this._SerialNumberUndo;
                    this._LicenseKeyUndo = string.Empty;
                    this.nxtKey0.Text = string.Empty;
                    this.nxtKey1.Text = string.Empty;
                    this.nxtKey2.Text = string.Empty;
                    this.nxtKey3.Text = string.Empty;
                    this.nxtKey4.Text = string.Empty;
                    this.nxtKey5.Text = string.Empty;
                    this.nxtKey6.Text = string.Empty;
                    this.nxtKey7.Text = string.Empty;
                    // The three limit-date labels are hidden only when LimitDate equals this exact
                    // string; the same test runs in both branches.
                    if (this._NeoLicense.LimitDate.Equals("255255/255/255"))
                    {
                        this.lblLimitDateTitle.Visible = false;
                        this.lblLimitDate.Visible = false;
                        this.lblLimitDateTo.Visible = false;
                    }
                }
                else
                {
                    // A background and border matching the form make the disabled box read like a
                    // label, and TabStop false keeps focus out of it.
                    this.txtSerialNumber.BackColor = this.BackColor;
                    this.txtSerialNumber.BorderStyle = BorderStyle.None;
                    this.txtSerialNumber.TabStop = false;
                    this.txtSerialNumber.Enabled = false;
                    if (this._NeoLicense.LimitDate.Equals("255255/255/255"))
                    {
                        this.lblLimitDateTitle.Visible = false;
                        this.lblLimitDate.Visible = false;
                        this.lblLimitDateTo.Visible = false;
                    }
                }
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
                return;
            }
        }

        /// <summary>
        /// ライセンスキー設定
        /// </summary>
        private void setLicense(string licenseKey)
        {
            // Splits the key into eight four-character pieces at offsets 0, 4, up to 28, so it
            // needs at least 32 characters, and characters past 32 are ignored. A shorter key
            // throws at the first piece that runs past the end. With 10 characters, boxes 0 and 1
            // get characters 0 to 7, Substring(8, 4) throws because 8 + 4 > 10, and boxes 2 to 7
            // keep their old text. The exception is only logged.
            Logging.DebugBegan();
            try
            {
                this.nxtKey0.Text = licenseKey.Substring(0, 4);
                this.nxtKey1.Text = licenseKey.Substring(4, 4);
                this.nxtKey2.Text = licenseKey.Substring(8, 4);
                this.nxtKey3.Text = licenseKey.Substring(12, 4);
                this.nxtKey4.Text = licenseKey.Substring(16, 4);
                this.nxtKey5.Text = licenseKey.Substring(20, 4);
                this.nxtKey6.Text = licenseKey.Substring(24, 4);
                this.nxtKey7.Text = licenseKey.Substring(28, 4);
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
                return;
            }
        }

        #endregion

        #region * メソッド(ユーザー操作)

        /// <summary>
        /// ライセンスキー戻り値
        /// </summary>
        private string getLicense()
        {
            // Concatenates the eight boxes in order, the reverse of setLicense. The result has 32
            // characters only when every box holds four; empty boxes simply make it shorter.
            Logging.DebugBegan();
            string licenseKey = string.Empty;
            try
            {
                licenseKey += this.nxtKey0.Text;
                licenseKey += this.nxtKey1.Text;
                licenseKey += this.nxtKey2.Text;
                licenseKey += this.nxtKey3.Text;
                licenseKey += this.nxtKey4.Text;
                licenseKey += this.nxtKey5.Text;
                licenseKey += this.nxtKey6.Text;
                licenseKey += this.nxtKey7.Text;
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            return licenseKey;
        }

        #endregion

        #region * 初期化

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmLicense()
        {
            // Snapshots start empty rather than null so changedValues can compare before Load
            // replaces them; the help provider is created only in Load.
            Logging.DebugBegan();

            InitializeComponent();
            _NeoCommon = Common.GetInstance();
            this._NeoLicense = new License();
            this._HelpProvider = null;
            this._LicenseKeyUndo = string.Empty;
            this._SerialNumberUndo = string.Empty;
        }

        /// <summary>
        /// Load処理
        /// </summary>
        private void frmLicense_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Runs before any License property is read below.
            this._NeoLicense.SetLicenseProperty();
            // [Neo]アイコン設定
            Icon icon = new Icon(Properties.Resources.neo, 48, 48);
            this.pictureBox.Image = icon.ToBitmap();
            // [シリアルNo]値設定
            this._SerialNumberUndo = this._NeoLicense.SerialNo;
            this.txtSerialNumber.Text = this._SerialNumberUndo;
            // [ライセンスキー]値設定
            this._LicenseKeyUndo = this._NeoLicense.LicenseKey;
            // Filling the boxes fires their TextChanged handlers, which enable OK; that is why OK
            // is disabled again at the end of Load.
            this.setLicense(this._LicenseKeyUndo);
            // [オプション機能一覧]値設定
            string option = string.Empty;
            // Options are joined with a newline between entries and none after the last: entries
            // A, B, C give A, newline, B, newline, C. An empty list leaves the box empty.
            int iIndex = this._NeoLicense.OptionList.Count;
            for (int i = 0; i < iIndex; i++)
            {
                option += this._NeoLicense.OptionList[i];
                if (i < iIndex - 1)
                {
                    option += Environment.NewLine;
                }
            }
            this.rxtOption.Text = option;
            // [利用許諾期限日]値設定
            this.lblLimitDate.Text = this._NeoLicense.LimitDate;

            // [製品モード]評価版、体験版、ライセンス種別からその他の場合は、アラートを表示する
            // License Type
            int intLicenseType = 0;
            // Only the return values are used, kept as license type, limit count and product mode
            // type for GetLicenseTypeName; the out values are discarded.
            intLicenseType = this._NeoLicense.GetLicenseInformation(1, out int licenseTypeValue);
            int intLimitCount = 0;
            intLimitCount = this._NeoLicense.GetLicenseInformation(2, out int limitCountValue);
            int intProductModeType = 0;
            intProductModeType = this._NeoLicense.GetLicenseInformation(8, out int productModeTypeValue);
            string strLicenseTypeName = string.Empty;
            strLicenseTypeName += this._NeoLicense.GetLicenseTypeName(intLicenseType, intLimitCount, intProductModeType, this.Text, false);
            this.lblNotice.Visible = false;
            // The notice label appears only when GetLicenseTypeName returns a non-empty name, and
            // is then moved to the front of the z-order.
            if (!string.IsNullOrEmpty(strLicenseTypeName))
            {
                this.lblNotice.Text = strLicenseTypeName;
                this.lblNotice.Visible = true;
                this.lblNotice.BringToFront();
            }
            // showUI may clear the boxes and fire more TextChanged events, so it must stay before
            // the line that disables OK.
            showUI();
            Utilitiy.SetCommonEvent(this);
            this._HelpProvider = new HelpProvider();
            Utilitiy.SetHelp(this, this._HelpProvider);
            // OK starts disabled after all programmatic text changes, so only a later edit by the
            // user enables it.
            this.btnOK.Enabled = false;
            this.Cursor = Cursors.Default;

            Logging.DebugFinishing();
        }

        #endregion

        #region * イベント(コントロール)

        /// <summary>
        /// クロージング処理
        /// </summary>
        private void frmLicense_FormClosing(object sender, FormClosingEventArgs e)
        {
            Logging.DebugBegan();

            // Decides whether closing saves. A Cancel result saves only if the input differs from
            // the snapshots, the user answers Yes to saving, checkEntry passes, and the user
            // answers Yes to the restart prompt. Any other result saves unless _IsError is set,
            // which blocks the close.
            string licenseKey = this.getLicense();
            // The restart prompt text is built now because MessageID is overwritten for the save
            // question below.
            _NeoCommon.MessageID = "10201916";
            string msg = _NeoCommon.GetFixedMessage() + Environment.NewLine;
            msg += _NeoCommon.GetGuidance();

            if (this.DialogResult == System.Windows.Forms.DialogResult.Cancel)
            {
                // 変更値有にて「キャンセル」した場合は、保存確認を表示する
                if (this.changedValues(licenseKey))
                {
                    _NeoCommon.MessageID = "10201614";
                    // No closes without saving, Yes validates and continues, and Cancel or any
                    // other answer keeps the form open.
                    DialogResult dgrSave = MessageBox.Show(_NeoCommon.GetFixedMessage(), this.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning);
                    switch (dgrSave)
                    {
                        // いいえ
                        case DialogResult.No:
                            break;
                        // はい
                        case DialogResult.Yes:
                            this.checkEntry(licenseKey);
                            // A failed check keeps the form open so the user can correct the
                            // fields checkEntry marked.
                            if (this._IsError)
                            {
                                e.Cancel = true;
                                break;
                            }
                            // Second prompt: Yes saves and closes, No closes without saving,
                            // Cancel keeps the form open.
                            DialogResult dgrReboot = MessageBox.Show(msg, this.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                            switch (dgrReboot)
                            {
                                // いいえ
                                case DialogResult.No:
                                    break;
                                // はい
                                case DialogResult.Yes:
                                    this.saveSystemSettings(licenseKey);
                                    break;
                                // キャンセル
                                case DialogResult.Cancel:
                                    e.Cancel = true;
                                    break;
                                // default
                                default:
                                    break;
                            }
                            break;
                        // キャンセル
                        default:
                            e.Cancel = true;
                            break;
                    }
                }
            }
            else
            {
                // Reached for OK and any other result that is not Cancel. _IsError holds whatever
                // the latest checkEntry left, so an entry that failed in btnOK_Click stops the
                // close here.
                if (this._IsError)
                {
                    e.Cancel = true;
                    return;
                }
                this.saveSystemSettings(licenseKey);
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// フォームが閉じられたときに発生する
        /// </summary>
        private void frmLicense_FormClosed(object sender, FormClosedEventArgs e)
        {
            Logging.DebugBegan();
            // Disposes the help provider created in Load.
            this._HelpProvider.Dispose();
        }

        /// <summary>
        /// [確定]ボタン押下
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            // Validates the concatenated key and the serial. On failure it returns without calling
            // Close, and FormClosing also cancels a close while _IsError is set. On success, Close
            // leads to FormClosing, which saves.
            Logging.DebugBegan();
            string licenseKey = this.getLicense();
            this.checkEntry(licenseKey);
            if (this._IsError)
            {
                return;
            }
            this.Close();

            Logging.DebugFinishing();
        }

        /// <summary>
        /// [キャンセル]ボタン押下
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // btnCancel's DialogResult is Cancel, so FormClosing takes the branch that compares
            // against the snapshots.
            this.Close();
        }

        /// <summary>
        /// シリアルNoのTextChanged
        /// </summary>
        private void txtSerialNumber_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Any edit enables OK, including edits made by code during Load, which is why Load
            // disables OK afterwards.
            this.btnOK.Enabled = true;
        }

        #region -------//ライセンスキー

        /// <summary>
        /// [Key0]のTextChanged
        /// </summary>
        private void nxtKey0_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // All eight key boxes have this same handler.
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// [Key1]のTextChanged
        /// </summary>
        private void nxtKey1_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// [Key2]のTextChanged
        /// </summary>
        private void nxtKey2_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// [Key3]のTextChanged
        /// </summary>
        private void nxtKey3_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// [Key4]のTextChanged
        /// </summary>
        private void nxtKey4_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// [Key5]のTextChanged
        /// </summary>
        private void nxtKey5_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// [Key6]のTextChanged
        /// </summary>
        private void nxtKey6_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// [Key7]のTextChanged
        /// </summary>
        private void nxtKey7_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnOK.Enabled = true;
        }

        #endregion

        #endregion

        #region * デザイナ

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Disposes the designer container, which owns errorProvider; the help provider is
            // disposed in FormClosed instead.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// コントロールの初期化
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmLicense));
            this.grpLicense = new System.Windows.Forms.GroupBox();
            this.nxtKey7 = new Privano.Neo.UI.NeoLicenseTextBox();
            this.nxtKey6 = new Privano.Neo.UI.NeoLicenseTextBox();
            this.nxtKey5 = new Privano.Neo.UI.NeoLicenseTextBox();
            this.nxtKey4 = new Privano.Neo.UI.NeoLicenseTextBox();
            this.nxtKey3 = new Privano.Neo.UI.NeoLicenseTextBox();
            this.nxtKey2 = new Privano.Neo.UI.NeoLicenseTextBox();
            this.nxtKey1 = new Privano.Neo.UI.NeoLicenseTextBox();
            this.nxtKey0 = new Privano.Neo.UI.NeoLicenseTextBox();
            this.txtSerialNumber = new System.Windows.Forms.TextBox();
            this.lblLimitDateTo = new System.Windows.Forms.Label();
            this.rxtOption = new System.Windows.Forms.RichTextBox();
            this.lblLimitDate = new System.Windows.Forms.Label();
            this.lblLimitDateTitle = new System.Windows.Forms.Label();
            this.lblOptionTitle = new System.Windows.Forms.Label();
            this.lblLicenseKeyTitle = new System.Windows.Forms.Label();
            this.lblSerialNumberTitle = new System.Windows.Forms.Label();
            this.btnOK = new System.Windows.Forms.Button();
            this.pictureBox = new System.Windows.Forms.PictureBox();
            this.btnCancel = new System.Windows.Forms.Button();
            this.errorProvider = new System.Windows.Forms.ErrorProvider(this.components);
            this.lblNotice = new System.Windows.Forms.Label();
            this.grpLicense.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.SuspendLayout();
            // 
            // grpLicense
            // 
            this.grpLicense.AccessibleRole = System.Windows.Forms.AccessibleRole.Window;
            this.grpLicense.Controls.Add(this.nxtKey7);
            this.grpLicense.Controls.Add(this.nxtKey6);
            this.grpLicense.Controls.Add(this.nxtKey5);
            this.grpLicense.Controls.Add(this.nxtKey4);
            this.grpLicense.Controls.Add(this.nxtKey3);
            this.grpLicense.Controls.Add(this.nxtKey2);
            this.grpLicense.Controls.Add(this.nxtKey1);
            this.grpLicense.Controls.Add(this.nxtKey0);
            this.grpLicense.Controls.Add(this.txtSerialNumber);
            this.grpLicense.Controls.Add(this.lblLimitDateTo);
            this.grpLicense.Controls.Add(this.rxtOption);
            this.grpLicense.Controls.Add(this.lblLimitDate);
            this.grpLicense.Controls.Add(this.lblLimitDateTitle);
            this.grpLicense.Controls.Add(this.lblOptionTitle);
            this.grpLicense.Controls.Add(this.lblLicenseKeyTitle);
            this.grpLicense.Controls.Add(this.lblSerialNumberTitle);
            resources.ApplyResources(this.grpLicense, "grpLicense");
            this.grpLicense.Name = "grpLicense";
            this.grpLicense.TabStop = false;
            // 
            // nxtKey7
            // 
            resources.ApplyResources(this.nxtKey7, "nxtKey7");
            this.nxtKey7.Name = "nxtKey7";
            this.nxtKey7.NeoMaximumIndex = 7;
            this.nxtKey7.NeoMinimumIndex = 0;
            this.nxtKey7.NeoThisIndex = 7;
            this.nxtKey7.TextChanged += new System.EventHandler(this.nxtKey7_TextChanged);
            // 
            // nxtKey6
            // 
            resources.ApplyResources(this.nxtKey6, "nxtKey6");
            this.nxtKey6.Name = "nxtKey6";
            this.nxtKey6.NeoMaximumIndex = 7;
            this.nxtKey6.NeoMinimumIndex = 0;
            this.nxtKey6.NeoThisIndex = 6;
            this.nxtKey6.TextChanged += new System.EventHandler(this.nxtKey6_TextChanged);
            // 
            // nxtKey5
            // 
            resources.ApplyResources(this.nxtKey5, "nxtKey5");
            this.nxtKey5.Name = "nxtKey5";
            this.nxtKey5.NeoMaximumIndex = 7;
            this.nxtKey5.NeoMinimumIndex = 0;
            this.nxtKey5.NeoThisIndex = 5;
            this.nxtKey5.TextChanged += new System.EventHandler(this.nxtKey5_TextChanged);
            // 
            // nxtKey4
            // 
            resources.ApplyResources(this.nxtKey4, "nxtKey4");
            this.nxtKey4.Name = "nxtKey4";
            this.nxtKey4.NeoMaximumIndex = 7;
            this.nxtKey4.NeoMinimumIndex = 0;
            this.nxtKey4.NeoThisIndex = 4;
            this.nxtKey4.TextChanged += new System.EventHandler(this.nxtKey4_TextChanged);
            // 
            // nxtKey3
            // 
            resources.ApplyResources(this.nxtKey3, "nxtKey3");
            this.nxtKey3.Name = "nxtKey3";
            this.nxtKey3.NeoMaximumIndex = 7;
            this.nxtKey3.NeoMinimumIndex = 0;
            this.nxtKey3.NeoThisIndex = 3;
            this.nxtKey3.TextChanged += new System.EventHandler(this.nxtKey3_TextChanged);
            // 
            // nxtKey2
            // 
            resources.ApplyResources(this.nxtKey2, "nxtKey2");
            this.nxtKey2.Name = "nxtKey2";
            this.nxtKey2.NeoMaximumIndex = 7;
            this.nxtKey2.NeoMinimumIndex = 0;
            this.nxtKey2.NeoThisIndex = 2;
            this.nxtKey2.TextChanged += new System.EventHandler(this.nxtKey2_TextChanged);
            // 
            // nxtKey1
            // 
            resources.ApplyResources(this.nxtKey1, "nxtKey1");
            this.nxtKey1.Name = "nxtKey1";
            this.nxtKey1.NeoMaximumIndex = 7;
            this.nxtKey1.NeoMinimumIndex = 0;
            this.nxtKey1.NeoThisIndex = 1;
            this.nxtKey1.TextChanged += new System.EventHandler(this.nxtKey1_TextChanged);
            // 
            // nxtKey0
            // 
            resources.ApplyResources(this.nxtKey0, "nxtKey0");
            this.nxtKey0.Name = "nxtKey0";
            this.nxtKey0.NeoMaximumIndex = 7;
            this.nxtKey0.NeoMinimumIndex = 0;
            this.nxtKey0.NeoThisIndex = 0;
            this.nxtKey0.TextChanged += new System.EventHandler(this.nxtKey0_TextChanged);
            // 
            // txtSerialNumber
            // 
            this.txtSerialNumber.BackColor = System.Drawing.Color.White;
            resources.ApplyResources(this.txtSerialNumber, "txtSerialNumber");
            this.txtSerialNumber.Name = "txtSerialNumber";
            this.txtSerialNumber.TextChanged += new System.EventHandler(this.txtSerialNumber_TextChanged);
            // 
            // lblLimitDateTo
            // 
            resources.ApplyResources(this.lblLimitDateTo, "lblLimitDateTo");
            this.lblLimitDateTo.Name = "lblLimitDateTo";
            // 
            // rxtOption
            // 
            this.rxtOption.BackColor = System.Drawing.SystemColors.Control;
            this.rxtOption.BorderStyle = System.Windows.Forms.BorderStyle.None;
            resources.ApplyResources(this.rxtOption, "rxtOption");
            this.rxtOption.Name = "rxtOption";
            this.rxtOption.ReadOnly = true;
            // 
            // lblLimitDate
            // 
            resources.ApplyResources(this.lblLimitDate, "lblLimitDate");
            this.lblLimitDate.Name = "lblLimitDate";
            // 
            // lblLimitDateTitle
            // 
            resources.ApplyResources(this.lblLimitDateTitle, "lblLimitDateTitle");
            this.lblLimitDateTitle.Name = "lblLimitDateTitle";
            // 
            // lblOptionTitle
            // 
            resources.ApplyResources(this.lblOptionTitle, "lblOptionTitle");
            this.lblOptionTitle.Name = "lblOptionTitle";
            // 
            // lblLicenseKeyTitle
            // 
            resources.ApplyResources(this.lblLicenseKeyTitle, "lblLicenseKeyTitle");
            this.lblLicenseKeyTitle.Name = "lblLicenseKeyTitle";
            // 
            // lblSerialNumberTitle
            // 
            resources.ApplyResources(this.lblSerialNumberTitle, "lblSerialNumberTitle");
            this.lblSerialNumberTitle.Name = "lblSerialNumberTitle";
            // 
            // btnOK
            // 
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // pictureBox
            // 
            resources.ApplyResources(this.pictureBox, "pictureBox");
            this.pictureBox.Name = "pictureBox";
            this.pictureBox.TabStop = false;
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // errorProvider
            // 
            this.errorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink;
            this.errorProvider.ContainerControl = this;
            // 
            // lblNotice
            // 
            resources.ApplyResources(this.lblNotice, "lblNotice");
            this.lblNotice.ForeColor = System.Drawing.Color.Black;
            this.lblNotice.Name = "lblNotice";
            // 
            // frmLicense
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lblNotice);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.pictureBox);
            this.Controls.Add(this.grpLicense);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmLicense";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmLicense_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmLicense_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmLicense_FormClosing);
            this.grpLicense.ResumeLayout(false);
            this.grpLicense.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
    }
}
