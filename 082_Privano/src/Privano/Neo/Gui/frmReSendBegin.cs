/*
 * Shows a re-send dialog and then starts NeoJxClient.exe as a hidden process. The caller fills
 * MessageID, DataFile and Paramater before the form loads. On load, the form reads the system
 * settings and splits Paramater into the user, file and send-or-receive values, then shows them.
 * The data file can be changed through a file dialog or the text box. OK saves the
 * connect-end-notified choice, builds a command line from the collected values, starts the process
 * and closes the form.
 */
using System;
using System.Diagnostics;
using System.Text;
using System.Windows.Forms;
using System.Collections.Generic;
using Privano.Neo.UI;

namespace Privano.Neo.Gui
{
    /// <summary>
    /// 再送信フォームクラス。
    /// </summary>
    public partial class frmReSendBegin : Form
    {
        // フィールドの宣言
        private Common _NeoCommon;
        /// <summary>
        /// Each log call first sets OperationID and OperationStatus, and OperationAppend writes
        /// them.
        /// </summary>
        private Logging _NeoLogger;

        /// <summary>
        /// These start empty and are appended to while parsing, so a repeated option adds its value
        /// to the earlier one.
        /// </summary>
        private string _User;
        private string _File;

        /// <summary>
        /// btnOK_Click compares this exactly with "Send" or "Receive" to choose the data-file
        /// option name.
        /// </summary>
        private string _SendOrReceive;
        /// <summary>
        /// When this is true, btnOK_Click adds " -IsTraceOn On" to the command line.
        /// </summary>
        private bool _IsOutputNetworkTrace;
        /// <summary>
        /// This only sets the checkbox at load; OK saves the checkbox state, not this field.
        /// </summary>
        private bool _IsConnectEndNotified;

        /// <summary>
        /// This is null until Load creates it and is disposed in FormClosed.
        /// </summary>
        private HelpProvider _HelpProvider;

        #region パラメータの宣言

        private string _Protocol;
        /// <summary>
        /// プロトコルに使用するプロパティ。
        /// </summary>
        public string Protocol
        {
            get { return _Protocol; }
            set { _Protocol = value; }
        }
        /// <summary>
        /// This is passed as the -MessageID option; a null value gives an empty quoted value.
        /// </summary>
        private string _MessageID;
        /// <summary>
        /// メッセージＩＤに使用するプロパティ。
        /// </summary>
        public string MessageID
        {
            get { return _MessageID; }
            set { _MessageID = value; }
        }
        /// <summary>
        /// This holds the caller's initial value and is updated from txtDataFileName; OK sends it
        /// as the send or receive data-file option.
        /// </summary>
        private string _DataFile;
        /// <summary>
        /// データファイルに使用するプロパティ。
        /// </summary>
        public string DataFile
        {
            get { return _DataFile; }
            set { _DataFile = value; }
        }
        /// <summary>
        /// This is the raw option string that Load parses; if it is null, Split throws inside the
        /// try and the failure is logged.
        /// </summary>
        private string _Paramater;
        /// <summary>
        /// パラメータに使用するプロパティ。
        /// </summary>
        public string Paramater
        {
            get { return _Paramater; }
            set { _Paramater = value; }
        }

        #endregion 

        #region コンストラクタ

        /// <summary>
        /// 再送信フォームクラスのコンストラクタ。
        /// </summary>
        public frmReSendBegin()
        {
            Logging.DebugBegan();

            InitializeComponent();
            // Common is a shared instance; Load uses it to read the system settings, and
            // btnDataFileName_Click uses it to get the file filter.
            _NeoCommon = Common.GetInstance();
            _NeoLogger = new Logging();

            // These must start empty rather than null because Load appends to them with +=.
            _User = string.Empty;
            _File = string.Empty;

            _SendOrReceive = string.Empty;
            _IsOutputNetworkTrace = false;
            _IsConnectEndNotified = false;

            _HelpProvider = null;
        }

        #endregion // コンストラクタ

        #region フォームイベント

        private void frmReSendBegin_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The settings document must be loaded before the GetSystemSettings lookups below.
            _NeoCommon.GetSystemSettingsDocument();

            _IsOutputNetworkTrace = Common.TryParseBool(Common.GetSystemSettings("IsOutputNetworkTrace"));
            _IsConnectEndNotified = Common.TryParseBool(Common.GetSystemSettings("IsConnectEndNotified"));

            // コマンドライン引数からパラメータを取得する。
            try
            {
                // パラメータを取得する。
                string[] args = Paramater.Split(new string[] { " -" }, StringSplitOptions.RemoveEmptyEntries);

                // Splitting on " -" removes the dash from every token after the first. For
                // example, "-User u1 -File f1 -SendOrReceive Send" becomes "-User u1", "File f1"
                // and "SendOrReceive Send", which is the token shape the prefix tests below match.
                System.Collections.ArrayList parameters = new System.Collections.ArrayList();
                parameters = Common.GetExtend2Paramaters(args, false);

                // Each entry is matched by its prefix at position 0, and entries with no known
                // prefix are ignored.
                for (int i = 0; i < parameters.Count; i++)
                {
                    // ファイル送受信
                    if (parameters[i].ToString().IndexOf("-User ") == 0)
                    {
                        this._User += Common.ReplaceString(parameters[i].ToString(), "-User ");
                    }
                    else if (parameters[i].ToString().ToString().IndexOf("File ") == 0)
                    {
                        this._File += Common.ReplaceString(parameters[i].ToString(), "File ");
                    }
                    else if (parameters[i].ToString().ToString().IndexOf("SendOrReceive ") == 0)
                    {
                        this._SendOrReceive += Common.ReplaceString(parameters[i].ToString(), "SendOrReceive ");
                    }
                }
            }
            catch (Exception ex)
            {
                // After a parsing failure, the values collected so far are logged and the form
                // still finishes loading.
                _NeoLogger.OperationID = "10201871";
                _NeoLogger.OperationStatus = Logging.OperationStatusType.OperationFail;
                _NeoLogger.OperationAppend(_User, _File, ex.Message);
            }

            
            // The send controls are made visible whatever the parsed direction is.
            lblUser.Text = this._User;
            lblFile.Text = this._File;
            lblSend.Visible = true;
            lblSendDataFileName.Visible = true;
            txtDataFileName.Visible = true;
            txtDataFileName.Text = this._DataFile;

            // 接続終了の通知
            chkIsConnectEndNotified.Checked = _IsConnectEndNotified;

            // 共通のイベントを設定
            Utilitiy.SetCommonEvent(this);
            // ヘルププロバイダを設定
            _HelpProvider = new System.Windows.Forms.HelpProvider();
            Utilitiy.SetHelp(this, _HelpProvider);

            // Focus starts on the OK button.
            this.ActiveControl = btnOK;

            Logging.DebugFinishing();
        }

        private void frmReSendBegin_FormClosed(object sender, FormClosedEventArgs e)
        {
            Logging.DebugBegan();

            _HelpProvider.Dispose();
        }

        #endregion

        #region フォームコントロールイベント

        private void btnOK_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // 入力値を取得する。
            Dictionary<string, string> settings = new Dictionary<string, string>();
            // Only the checkbox value is saved; the two IDs are passed to SetSetting along with
            // the logger.
            settings.Add("IsConnectEndNotified", this.chkIsConnectEndNotified.Checked.ToString());
            Utilitiy.SetSetting(this._NeoCommon, this._NeoLogger, settings, "10201873", "10201874");

            // プロセスの起動
            try
            {
                // For user u1, file f1, Send, data d.dat and message m, this builds ` -Starter gui
                // -User "u1" -File "f1" -SendOrReceive "Send" -SendDataFileName "d.dat" -MessageID
                // "m"  -ExclusiveControl wait`.
                StringBuilder arguments = new StringBuilder();
                // 処理の起点が実行された方法は GUI
                arguments.Append(" -Starter gui ");

                arguments.AppendFormat("-{0} \"{1}\" ", OptionType.User.ToString(), this._User);
                arguments.AppendFormat("-{0} \"{1}\" ", OptionType.File.ToString(), this._File);
                arguments.AppendFormat("-{0} \"{1}\" ", OptionType.SendOrReceive.ToString(), this._SendOrReceive);
                // The comparison is case-sensitive, so any other value, such as BoxReceive, adds
                // no data-file option.
                if (this._SendOrReceive.Equals("Send"))
                {
                    arguments.AppendFormat("-{0} \"{1}\" ", "SendDataFileName", this._DataFile);
                }
                else if (this._SendOrReceive.Equals("Receive"))
                {
                    arguments.AppendFormat("-{0} \"{1}\" ", "ReciveDataFileName", this._DataFile);
                }
                arguments.AppendFormat("-{0} \"{1}\" ", "MessageID", this._MessageID);

                if (this._IsOutputNetworkTrace)
                {
                    arguments.Append(" -IsTraceOn On");
                }
                // The text is only found if one of the quoted values contains it, so "wait" is
                // normally appended.
                if (arguments.ToString().IndexOf("-ExclusiveControl") == -1)
                {
                    arguments.Append(" -ExclusiveControl wait");
                }

                // UseShellExecute is false, so the path from GetAssembly is started directly, with
                // no window.
                ProcessStartInfo psInfo = new ProcessStartInfo(Common.GetAssembly(@"NeoJxClient.exe"));
                psInfo.Arguments = arguments.ToString();
                psInfo.CreateNoWindow = true;
                psInfo.UseShellExecute = false;
                psInfo.WindowStyle = ProcessWindowStyle.Hidden;

                // The form does not wait for the process to exit.
                Process.Start(psInfo);

                // The form closes only after a successful start; if the start fails, it stays open
                // for another try.
                Close();
            }
            catch (Exception ex)
            {
                _NeoLogger.OperationID = "10101001";
                _NeoLogger.OperationStatus = Logging.OperationStatusType.OperationFail;
                _NeoLogger.OperationAppend(ex.Message);
            }
            finally
            {
                System.GC.Collect();
            }

            Logging.DebugFinishing();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            Close();
        }

        private void btnDataFileName_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // GetFixedMessage reads the MessageID of the shared Common, so the ID must be set
            // before that call.
            _NeoCommon.MessageID = "10201870";
            string filter = _NeoCommon.GetFixedMessage();

            Utilitiy.OpenFileDialog(this.openFileDialog, filter, txtDataFileName, this);
            // This copies the text box as it is after the dialog, without the trimming that the
            // Leave handler applies.
            _DataFile = txtDataFileName.Text;
        }

        private void txtDataFileName_Leave(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The value is trimmed, so spaces typed around the path are not sent.
            _DataFile = txtDataFileName.Text.Trim();
        }

        #endregion // フォームコントロールイベント
    }
}
