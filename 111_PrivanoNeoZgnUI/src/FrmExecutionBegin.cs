/*
 * Shows the details of one transfer job and launches an external client process for it. The caller
 * sets the properties before showing the form, and Load copies them into the controls. The Leave
 * handlers and the browse button copy edits back into the fields. OK validates those fields, saves
 * two system settings and builds the client's command line. FormClosing repeats the validation, so
 * a dialog closed through OK with bad values stays open.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Privano.Neo.Base.Presentation;
using Privano.Neo.UI;
using Privano.Neo.Zgn.UI.Resources;
using System.IO;
using System.Diagnostics;

namespace Privano.Neo.Zgn.UI
{
    public partial class frmExecutionBegin : Form
    {
        #region メンバ変数定義
        /// <summary>
        /// The shared Common instance supplies system settings and fixed messages; the logger
        /// records the operation log entry when a launch fails.
        /// </summary>
        private Common _NeoCommon;
        private Logging _NeoLogger;

        /// <summary>
        /// Both flags are reloaded from system settings in Load and shown in the check boxes; OK
        /// saves the check box states, not these fields.
        /// </summary>
        private bool _IsDisconnect;
        private bool _IsConnectEndNotified;

        private HelpProvider _HelpProvider;

        /// <summary>
        /// Set by the caller before the form is shown; _DataFileName and _CycleNo are also
        /// rewritten by the edit handlers and are what OK and FormClosing validate.
        /// </summary>
        private string _Protocol;
        private string _User;
        private string _File;
        private string _SendOrReceive;
        private string _DataFileName;
        private string _CycleNo;
        private bool _IsCycleControl;
        #endregion

        #region プロパティ定義

        /// <summary>
        /// プロトコル名
        /// </summary>
        public string Protocol
        {
            get { return _Protocol; }
            set { _Protocol = value; }
        }

        /// <summary>
        /// ユーザー名
        /// </summary>
        public string User
        {
            get { return _User; }
            set { _User = value; }
        }

        /// <summary>
        /// ファイル名
        /// </summary>
        public string File
        {
            get { return _File; }
            set { _File = value; }
        }

        /// <summary>
        /// 送受信
        /// </summary>
        public string SendOrReceive
        {
            get { return _SendOrReceive; }
            set { _SendOrReceive = value; }
        }

        /// <summary>
        /// データファイル名
        /// </summary>
        public string DataFileName
        {
            get { return _DataFileName; }
            set { _DataFileName = value; }
        }
        /// <summary>
        /// サイクル数
        /// </summary>
        public string CycleNo
        {
            get { return _CycleNo; }
            set { _CycleNo = value; }
        }
        /// <summary>
        /// サイクル制御しているか
        /// </summary>
        public bool IsCycleControl
        {
            get { return _IsCycleControl; }
            set { _IsCycleControl = value; }
        }
        #endregion

        #region イベント処理

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmExecutionBegin()
        {
            Logging.DebugBegan();

            this.InitializeComponent();

            this._NeoCommon = Common.GetInstance();
            this._NeoLogger = new Logging();

            this._HelpProvider = null;

            this._IsConnectEndNotified = false;

            this._Protocol = string.Empty;
            this._User = string.Empty;
            this._File = string.Empty;
            this._SendOrReceive = string.Empty;
            this._DataFileName = string.Empty;
            this._CycleNo = string.Empty;
            this._IsCycleControl = false;
        }

        /// <summary>
        /// 起動時処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmExecutionBegin_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The settings document is loaded first so that the two GetSystemSettings reads below
            // see current values.
            this._NeoCommon.GetSystemSettingsDocument();

            this._IsDisconnect = Common.TryParseBool(Common.GetSystemSettings("IsDisconnect"));
            this._IsConnectEndNotified = Common.TryParseBool(Common.GetSystemSettings("IsConnectEndNotified"));

            this.lblUser.Text = this._User;
            this.lblFile.Text = this._File;
            // Only "Send", "Receive" and "ReReceive" are handled; any other value leaves the label
            // text and the visibility of the panel and labels as the designer set them.
            switch (this._SendOrReceive)
            {
                case "Send":
                    this.lblSendOrReceive.Text = Privano.Neo.Zgn.UI.Resources.Statements.Send;
                    this.lblSendDataFileName.Visible = true;
                    this.lblReceiveDataFileName.Visible = false;
                    this.pnlReceiveType.Visible = false;
                    break;
                case "Receive":
                case "ReReceive":
                    this.lblSendOrReceive.Text = Privano.Neo.Zgn.UI.Resources.Statements.Receive;
                    this.lblSendDataFileName.Visible = false;
                    this.lblReceiveDataFileName.Visible = true;
                    this.pnlReceiveType.Visible = true;
                    break;
            }
            this.txtCycleNumber.Text = this._CycleNo;
            // The cycle box can be edited only under cycle control; otherwise it just displays the
            // CycleNo passed in.
            this.txtCycleNumber.Enabled = this._IsCycleControl;
            this.txtDataFileName.Text = this._DataFileName;
            this.chkIsConnectEndNotified.Checked = this._IsConnectEndNotified;
            this.chkIsDisconnect.Checked = this._IsDisconnect;
            // The designer pre-checks the normal execution radio button, so only "ReReceive"
            // changes the default here.
            if (_SendOrReceive.Equals("Receive"))
            {
                this.rdoReceiveTypeExecution.Checked = true;
            }
            else if (_SendOrReceive.Equals("ReReceive"))
            {
                this.rdoReceiveTypeReExecution.Checked = true;
            }
            Utilitiy.SetCommonEvent(this);

            this._HelpProvider = new HelpProvider();
            // Frame 0 is this method, so its declaring type gives this form's namespace, which
            // prefixes the embedded help resource name.
            Type type = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().DeclaringType;
            string resourceName = string.Format(
                "{0}.Resources.{1}",
                type.Namespace,
                Privano.Neo.Zgn.UI.Resources.Statements.HelpIndex);
            // The stream is disposed as soon as SetHelp returns.
            using (Stream helpFile =
                Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName))
            {
                WindowsUtility.SetHelp(this, helpFile, this._HelpProvider);
            }

            // Puts initial focus on OK.
            this.ActiveControl = this.btnOK;
            this.Cursor = Cursors.Default;

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 画面を閉じるときに
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmExecutionBegin_FormClosing(object sender, FormClosingEventArgs e)
        {
            // btnOK has DialogResult OK, so clicking it closes the form even after its handler
            // warns and returns; this check uses the same two rules to cancel that close and keep
            // the dialog open.
            if (
            (this.DialogResult == DialogResult.OK
            && string.IsNullOrEmpty(_DataFileName)) ||
            (this.DialogResult == DialogResult.OK
            && !Common.IsNumeric(_CycleNo)
            ))
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// 画面が閉じたとき
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmExecutionBegin_FormClosed(object sender, FormClosedEventArgs e)
        {
            Logging.DebugBegan();

            // The HelpProvider created in Load is released here.
            this._HelpProvider.Dispose();
        }
        #endregion

        /// <summary>
        /// OKボタン押下時
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnOK_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The data file is checked first; only one warning is shown per click, and focus moves
            // to the offending box.
            if (string.IsNullOrEmpty(_DataFileName))
            {
                // データファイルを入力してください
                this._NeoCommon.MessageID = "10201870";
                Common.ShowMessageWarn(this._NeoCommon.GetFixedMessage(), this.Text);
                this.txtDataFileName.Focus();
                return;
            }
            // What counts as numeric is decided by Common.IsNumeric; a blank cycle number fails
            // here.
            if (!Common.IsNumeric(_CycleNo))
            {
                // サイクル数を入力してください
                this._NeoCommon.MessageID = "10206208";
                Common.ShowMessageWarn(this._NeoCommon.GetFixedMessage(), this.Text);
                this.txtCycleNumber.Focus();
                return;
            }

            // システム設定情報の更新
            Dictionary<string, string> settings = new Dictionary<string, string>();
            // Boolean.ToString stores the flag as "True" or "False".
            settings.Add("IsConnectEndNotified", this.chkIsConnectEndNotified.Checked.ToString());
            Utilitiy.SetSetting(_NeoCommon, _NeoLogger, settings, "10201850", "10201851");

            // A fresh dictionary is built so that each setting is saved in its own call with its
            // own pair of message IDs.
            settings = new Dictionary<string, string>();
            settings.Add("IsDisconnect", this.chkIsDisconnect.Checked.ToString());
            Utilitiy.SetSetting(_NeoCommon, _NeoLogger, settings, "10201852", "10201853");

            try
            {
                ProcessStartInfo paramProcessInfo = new ProcessStartInfo(
                    Common.GetAssembly("NeoZgnClient.exe"));

                // Example: user u, file f, Send, data file C:\d\, cycle 3, disconnect on gives
                // -Starter gui -User "u" -File "f" -SendOrReceive "Send" -SendDataFileName
                // "C:\d\\" -CycleNo "3" -DisConnect "On", with a trailing space.
                string argments = string.Empty;
                argments += "-Starter gui ";
                argments += string.Format("-{0} \"{1}\" ", "User", EscapeArgument(this._User));
                argments += string.Format("-{0} \"{1}\" ", "File", EscapeArgument(this._File));
                if (this._SendOrReceive.Equals("Send"))
                {
                    argments += string.Format("-{0} \"{1}\" ", "SendOrReceive", this._SendOrReceive);
                    argments += string.Format("-{0} \"{1}\" ", "SendDataFileName", EscapeArgument(this._DataFileName));
                }
                else if (this._SendOrReceive.Equals("Receive") ||
                       (this._SendOrReceive.Equals("ReReceive")))
                {
                    // For receiving jobs the radio buttons, not the value passed in, choose
                    // between "Receive" and "ReReceive".
                    if (this.rdoReceiveTypeExecution.Checked)
                    {
                        argments += string.Format("-{0} \"{1}\" ", "SendOrReceive", "Receive");
                    }
                    else if (this.rdoReceiveTypeReExecution.Checked)
                    {
                        argments += string.Format("-{0} \"{1}\" ", "SendOrReceive", "ReReceive");
                    }
                    argments += string.Format("-{0} \"{1}\" ", "ReceiveDataFileName", EscapeArgument(this._DataFileName));
                }
                // The cycle number and the DisConnect flag are appended for every kind, even when
                // no SendOrReceive argument was written.
                argments += string.Format("-{0} \"{1}\" ", "CycleNo", EscapeArgument(this._CycleNo));
                if (chkIsDisconnect.Checked)
                {
                    argments += string.Format("-{0} \"{1}\" ", "DisConnect", "On");
                }
                else
                {
                    argments += string.Format("-{0} \"{1}\" ", "DisConnect", "Off");
                }
                // The client runs without a console window; UseShellExecute false starts the
                // executable directly.
                paramProcessInfo.CreateNoWindow = true;
                paramProcessInfo.WindowStyle = ProcessWindowStyle.Hidden;
                paramProcessInfo.UseShellExecute = false;
                paramProcessInfo.Arguments = argments;
                Process.Start(paramProcessInfo);

                // Both fields were validated above, so the FormClosing check lets this close
                // through.
                this.Close();
            }
            catch (Exception excptn)
            {
                // A launch failure is written to the operation log, tagged with the user
                // name, and shown to the user while the dialog stays open.
                this._NeoLogger.OperationID = "10101002";
                this._NeoLogger.UserName = this._User;
                this._NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                this._NeoLogger.OperationAppend(excptn.Message);
                Common.ShowMessageWarn(excptn.Message, this.Text);
                // Clearing the result stops the OK button's DialogResult from closing the dialog.
                this.DialogResult = DialogResult.None;
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 引用符で囲む引数値をエスケープする
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        private static string EscapeArgument(string value)
        {
            // Null and empty values are returned unchanged and become "" on the command line.
            if (string.IsNullOrEmpty(value))
            {
                return value;
            }
            // Follows the standard Windows argument parsing rules: the backslashes before each
            // quote are doubled and the quote is escaped, so a\"b becomes a\\\"b.
            string escaped = Regex.Replace(value, @"(\\*)""", @"$1$1\""");
            // Trailing backslashes are doubled so they do not escape the closing quote that the
            // caller adds: C:\d\ becomes C:\d\\.
            return Regex.Replace(escaped, @"(\\+)$", @"$1$1");
        }

        /// <summary>
        /// キャンセルボタン押下時
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            this.Close();
        }


        /// <summary>
        /// データファイル参照ボタン押下時
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnDataFileName_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The fixed message for this ID is used as the file dialog's title.
            this._NeoCommon.MessageID = "10201800";
            string title = this._NeoCommon.GetFixedMessage();

            Utilitiy.OpenFileDialog(this.openFileDialog, title, this.txtDataFileName, this);

            // The field is refreshed from the text box the dialog helper was given; unlike the
            // Leave handler, this copy is not trimmed.
            this._DataFileName = this.txtDataFileName.Text;
        }

        /// <summary>
        /// サイクル数編集後
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtCycleNumber_Leave(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The trimmed text is what OK validates and passes as CycleNo; until the box loses
            // focus the field keeps the value the caller set.
            this._CycleNo = this.txtCycleNumber.Text.Trim();
        }
        /// <summary>
        /// データファイル編集後
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtDataFileName_Leave(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Trimmed so that a name made only of spaces counts as empty in the OK and FormClosing
            // checks.
            this._DataFileName = this.txtDataFileName.Text.Trim();
        }
    }
}
