/*
 * Edits the log view's filter and color settings for the main form: how many rows to show,
 * auto-update versus a manual date range, which log kinds and statuses appear, which log IDs are
 * hidden, and five row colors. The caller fills the public properties before showing the form, and
 * Load copies them into the controls while _IsLoad holds back most refreshes. Most control
 * handlers write the private field and the matching frmMain property, then call showLog to redraw
 * the main grid. Apply persists settings through saveSystemSettings and pushes them with
 * filterToMain. Closing also pushes them and saves the window position.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Text.RegularExpressions;
using System.Resources;
using System.Reflection;
using Privano.Neo.UI;

namespace Privano.Neo.Gui
{
    /// <summary>
    /// フィルター条件Formクラス
    /// </summary>
    public partial class frmFilter : Form
    {
        #region define field

        /// <summary>
        /// Set once in the constructor. Most handlers write straight through _NeoMain, so filter
        /// changes reach the main form while this form stays open, without waiting for Apply.
        /// </summary>
        private Common _NeoCommon = null;   // NEOクラス共通情報
        private frmMain _NeoMain = null;    // メインForm情報
        private Logging _NeoLogger = null;  // ログクラス

        /// <summary>
        /// Snapshot of the values as they stood when the form loaded, copied in frmFilter_Load. The
        /// hidden-ID pair is reset again by Apply and by Initialize.
        /// </summary>
        private bool _ExecuteSuccessUndo = false;                 // 実行ログフィルター（成功）
        private bool _ExecuteFailureUndo = false;                 // 実行ログフィルター（失敗）
        private bool _ExecuteCancelUndo = false;                  // 実行ログフィルター（取消）
        private bool _OperationInfoUndo = false;                  // 操作ログフィルター（情報）
        private bool _OperationWarnUndo = false;                  // 操作ログフィルター（警告）
        private bool _OperationErrorUndo = false;                 // 操作ログフィルター（エラー）
        private bool _OperationFatalUndo = false;                 // 操作ログフィルター（致命的）
        private string _ColorLogOddLineUndo = null;               // 使用絵文字色コード(ログ奇数行)
        private string _ColorLogEvenLineUndo = null;              // 使用絵文字色コード(ログ偶数行)
        private string _ColorRetryOkUndo = null;                  // 使用絵文字色コード(再実行OK付与分)
        private string _ColorRetryNgUndo = null;                  // 使用絵文字色コード(再実行NG付与分)
        private string _ColorSelectRowUndo = null;                // 使用絵文字色コード(選択行)
        private bool _IsHiddenLogIDUndo = false;                  // 非表示IDログ表示フラグ
        private ArrayList _HiddenLogIDsUndo = null;               // 非表示ログID

        /// <summary>
        /// Created in frmFilter_Load and disposed in frmFilter_FormClosed.
        /// </summary>
        private HelpProvider _HelpProvider = null;  // ヘルププロバイダ
        /// <summary>
        /// True only while frmFilter_Load runs. Handlers that test it skip paging and redraw work
        /// set off by Load filling the controls.
        /// </summary>
        private bool _IsLoad = false;          // 画面ロード時Flg
        /// <summary>
        /// Set by a color change or Initialize. It makes the next showLog also repaint the schedule
        /// and file-maintenance panes, after which showLog clears it.
        /// </summary>
        private bool _IsChangeColor = false;   // 絵文字色変更Flg

        /// <summary>
        /// Working filter values. The caller seeds them through the properties below before showing
        /// the form, and filterToMain copies them back to frmMain.
        /// </summary>
        private int _DisplayCount = 0;                 // 表示件数
        private bool _IsAutoUpdate = false;            // 自動更新(ON/OFF)
        private string _BeginDateTime = null;          // フィルター期間開始日時表示文字列
        /// <summary>
        /// After btnRange_Click this holds the full date and time. After a picker change it holds
        /// only the picker's value.
        /// </summary>
        private DateTime _BeginDate;                   // フィルター期間開始日時
        private string _BeginTime = null;              // フィルター期間開始時刻
        private string _EndDateTime = null;            // フィルター期間終了日時表示文字列
        private DateTime _EndDate;                     // フィルター期間終了日時
        private string _EndTime = null;                // フィルター期間終了時刻
        private string _LogShowSelect = null;          // フィルター選択ログ
        private bool _ExecuteSuccess = false;          // 実行ログフィルター（成功）
        private bool _ExecuteFailure = false;          // 実行ログフィルター（失敗）
        private bool _ExecuteCancel = false;           // 実行ログフィルター（取消）
        private bool _OperationInfo = false;           // 操作ログフィルター（情報）
        private bool _OperationWarn = false;           // 操作ログフィルター（警告）
        private bool _OperationError = false;          // 操作ログフィルター（エラー）
        private bool _OperationFatal = false;          // 操作ログフィルター（致命的）
        private string _ColorLogOddLine = null;        // 使用絵文字色コード(ログ奇数行)
        private string _ColorLogEvenLine = null;       // 使用絵文字色コード(ログ偶数行)
        private string _ColorRetryOk = null;           // 使用絵文字色コード(再実行OK付与分)
        private string _ColorRetryNg = null;           // 使用絵文字色コード(再実行NG付与分)
        private string _ColorSelectRow = null;         // 使用絵文字色コード(選択行)
        private bool _IsHiddenLogID = false;           // 非表示ログID表示フラグ
        /// <summary>
        /// Treated as a fixed set of slots. Load, Initialize and saveSystemSettings index slots 0
        /// to 99, and unused slots hold null instead of being removed.
        /// </summary>
        private ArrayList _HiddenLogIDs = null;        // 非表示ログID
        /// <summary>
        /// Read in Load to decide whether Apply starts enabled. Overwritten with the Apply button's
        /// state when the Close button is clicked.
        /// </summary>
        private bool _IsApply = false;                 // 変更保存状態
        private DateTime _OperationDate;               // 操作日付
        /// <summary>
        /// Number of days subtracted from _OperationDate to find the start of the auto-update range
        /// in showLog.
        /// </summary>
        private int _LogStragePeriod = 0;              // ログ保管期間

        #endregion

        #region define property

        /// <summary>
        /// 表示件数
        /// </summary>
        public int DisplayCount
        {
            // Load selects the combo entry whose text equals this value. Any value not among 50,
            // 100, 300, 500 or 1000 falls back to the first entry.
            get { return _DisplayCount; }
            set { _DisplayCount = value; }
        }

        /// <summary>
        /// 自動更新(ON/OFF)
        /// </summary>
        public bool IsAutoUpdate
        {
            get { return _IsAutoUpdate; }
            set { _IsAutoUpdate = value; }
        }

        /// <summary>
        /// フィルター期間開始日時表示文字列
        /// </summary>
        public string BeginDateTime
        {
            // Text made of 'yyyy/MM/dd', a space, and the time text, as built by btnRange_Click.
            // showLog builds the same shape when it pushes a range to frmMain.
            get { return _BeginDateTime; }
            set { _BeginDateTime = value; }
        }

        /// <summary>
        /// フィルター期間開始日時
        /// </summary>
        public DateTime BeginDate
        {
            get { return this._BeginDate; }
            set { this._BeginDate = value; }
        }
        
        /// <summary>
        /// フィルター期間開始時刻
        /// </summary>
        public string BeginTime
        {
            get { return this._BeginTime; }
            set { this._BeginTime = value; }
        }

        /// <summary>
        /// フィルター期間終了日時表示文字列
        /// </summary>
        public string EndDateTime
        {
            get { return _EndDateTime; }
            set { _EndDateTime = value; }
        }

        /// <summary>
        /// フィルター期間終了日時
        /// </summary>
        public DateTime EndDate
        {
            get { return _EndDate; }
            set { _EndDate = value; }
        }

        /// <summary>
        /// フィルター期間終了時刻
        /// </summary>
        public string EndTime
        {
            get { return _EndTime; }
            set { _EndTime = value; }
        }        

        /// <summary>
        /// フィルター選択ログ
        /// </summary>
        public string LogShowSelect
        {
            // Holds All, Execute or Operation when set by changedShowSelect. Load hands it to
            // Utilitiy.SetLogShowSelect to check the matching radio button.
            get { return _LogShowSelect; }
            set { _LogShowSelect = value; }
        }

        /// <summary>
        /// 実行ログフィルター（成功）
        /// </summary>
        public bool ExecuteSuccess
        {
            get { return _ExecuteSuccess; }
            set { _ExecuteSuccess = value; }
        }

        /// <summary>
        /// 実行ログフィルター（失敗）
        /// </summary>
        public bool ExecuteFailure
        {
            get { return _ExecuteFailure; }
            set { _ExecuteFailure = value; }
        }

        /// <summary>
        /// 実行ログフィルター（取消）
        /// </summary>
        public bool ExecuteCancel
        {
            get { return _ExecuteCancel; }
            set { _ExecuteCancel = value; }
        }

        /// <summary>
        /// 操作ログフィルター（情報）
        /// </summary>
        public bool OperationInfo
        {
            get { return _OperationInfo; }
            set { _OperationInfo = value; }
        }

        /// <summary>
        /// 操作ログフィルター（警告）
        /// </summary>
        public bool OperationWarn
        {
            get { return _OperationWarn; }
            set { _OperationWarn = value; }
        }

        /// <summary>
        /// 操作ログフィルター（エラー）
        /// </summary>
        public bool OperationError
        {
            get { return _OperationError; }
            set { _OperationError = value; }
        }

        /// <summary>
        /// 操作ログフィルター（致命的）
        /// </summary>
        public bool OperationFatal
        {
            get { return _OperationFatal; }
            set { _OperationFatal = value; }
        }

        /// <summary>
        /// 使用絵文字色コード(ログ奇数行)
        /// </summary>
        public string ColorLogOddLine
        {
            // The color codes are six hex digits with no '#' and no alpha. Load adds a 0x prefix
            // before ColorTranslator.FromHtml, and the color handlers store the last six digits of
            // Color.Name.
            get { return _ColorLogOddLine; }
            set { _ColorLogOddLine = value; }
        }

        /// <summary>
        /// 使用絵文字色コード(ログ偶数行)
        /// </summary>
        public string ColorLogEvenLine
        {
            get { return _ColorLogEvenLine; }
            set { _ColorLogEvenLine = value; }
        }
        
        /// <summary>
        /// 使用絵文字色コード(再実行OK付与分)
        /// </summary>
        public string ColorRetryOk
        {
            get { return _ColorRetryOk; }
            set { _ColorRetryOk = value; }
        }

        /// <summary>
        /// 使用絵文字色コード(再実行NG付与分)
        /// </summary>
        public string ColorRetryNg
        {
            get { return _ColorRetryNg; }
            set { _ColorRetryNg = value; }
        }

        /// <summary>
        /// 使用絵文字色コード(選択行)
        /// </summary>
        public string ColorSelectRow
        {
            get { return _ColorSelectRow; }
            set { _ColorSelectRow = value; }
        }
        
        /// <summary>
        /// 非表示ログID表示フラグ
        /// </summary>
        public bool IsHiddenLogID
        {
            get { return this._IsHiddenLogID; }
            set { this._IsHiddenLogID = value; }
        }

        /// <summary>
        /// 非表示ログID
        /// </summary>
        public ArrayList HiddenLogIDs
        {
            // Must hold at least 100 slots before Load runs, because Load reads indexes 0 to 99
            // without checking Count. A null slot means the slot is unused.
            get { return this._HiddenLogIDs; }
            set { this._HiddenLogIDs = value; }
        }

        /// <summary>
        /// 変更保存状態
        /// </summary>
        public bool IsApply
        {
            get { return _IsApply; }
            set { _IsApply = value; }
        }

        /// <summary>
        /// 操作日付
        /// </summary>
        public DateTime OperationDate
        {
            // With LogStragePeriod, this sets where the auto-update range starts in showLog and
            // which date setDateTime puts into both pickers.
            get { return _OperationDate; }
            set { _OperationDate = value; }
        }

        /// <summary>
        /// ログ保管期間
        /// </summary>
        public int LogStragePeriod
        {
            get { return _LogStragePeriod; }
            set { _LogStragePeriod = value; }
        }

        #endregion

        #region method

        /// <summary>
        /// フィルター期間開始日時Control設定
        /// </summary>
        /// <param name="beginDateTime">日時</param>
        public void SetBeginDate(DateTime beginDateTime)
        {
            // Called by btnBeginDateTime_Click. Utilitiy.SetDate puts the value into the begin
            // picker and begin time box. If the picker value changes, pkrBeginDate_ValueChanged
            // runs and stores it in _BeginDate.
            Logging.DebugBegan();
            Utilitiy.SetDate(beginDateTime, pkrBeginDate, txtBeginTime);
        }

        /// <summary>
        /// フィルター期間終了日時Control設定
        /// </summary>
        /// <param name="endDateTime">日時</param>
        public void SetEndDate(DateTime endDateTime)
        {
            // End-side twin of SetBeginDate, called by btnEndDateTime_Click.
            Logging.DebugBegan();
            Utilitiy.SetDate(endDateTime, pkrEndDate, txtEndTime);
        }

        /// <summary>
        /// 非表示ログ表示Button状態変更
        /// </summary>
        private void enabledIsCheckedNonDisplay()
        {
            Logging.DebugBegan();
            try
            {
                // The ID list and its Add and Delete buttons can be used only when hiding is
                // chosen. With rdoDisplay checked, the whole panel is disabled.
                if (rdoDisplay.Checked)
                {
                    pnlNonDisplay.Enabled = false;
                }
                else
                {
                    pnlNonDisplay.Enabled = true;
                    // Enabling of Add and Delete depends on how many IDs are listed.
                    Utilitiy.EnabledListButton(lstNonDisplayLog.Items.Count, btnAddList, btnDeleteList);
                }
                // The flag goes to frmMain on every call, so a radio switch takes effect before
                // the caller's showLog runs.
                this._IsHiddenLogID = rdoNonDisplay.Checked;
                this._NeoMain.IsHiddenLogID = this._IsHiddenLogID;
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
        }

        /// <summary>
        /// log表示
        /// </summary>
        private void showLog()
        {
            Logging.DebugBegan();
            try
            {

                // 処理中にマウスポインタを待機中にする
                Cursor = Cursors.WaitCursor;

                // Empty combo text means nothing is selected, so the count falls back to the first
                // default, 50.
                if (string.IsNullOrEmpty(this.cboDisplayCount.Text))
                {
                    this._DisplayCount = Common.TryParseInt(this._DefaultDisplayCountItems[0]);
                }
                else
                {
                    this._DisplayCount = Common.TryParseInt(this.cboDisplayCount.Text);
                }
                this._NeoMain.DisplayCount = this._DisplayCount;

                string beginDate = string.Empty;
                string beginTime = string.Empty;
                string beginDateTime = string.Empty;
                string endDate = string.Empty;
                string endTime = string.Empty;
                string endDateTime = string.Empty;
                // Auto-update ignores the pickers. The range runs from LogStragePeriod days before
                // _OperationDate at 0:00:00.000 to the end of the current day by the clock. For a
                // period of 30, the begin date is 30 days before the operation date.
                if (this.rdoOn.Checked)
                {
                    beginDate += this._OperationDate.AddDays(-1 * this._LogStragePeriod).ToString("yyyy/MM/dd");
                    beginTime += "0:00:00.000";
                    beginDateTime += string.Format("{0} {1}", beginDate, beginTime);
                    endDate += DateTime.Now.ToString("yyyy/MM/dd");
                    endTime += "23:59:59.999";
                    endDateTime += string.Format("{0} {1}", endDate, endTime);
                }
                else
                {
                    // Manual mode takes the dates from the pickers and the times from the text
                    // boxes.
                    beginDate += string.Format("{0:yyyy/MM/dd}", this.pkrBeginDate.Value);
                    // The argument is a string, so the HH:mm:ss.fff specifier has no effect and
                    // the time is used exactly as typed. validateDateTime is what limits its
                    // shape.
                    beginTime += string.Format("{0:HH:mm:ss.fff}", this.txtBeginTime.Text);
                    beginDateTime += string.Format("{0} {1}", beginDate, beginTime);
                    endDate += string.Format("{0:yyyy/MM/dd}", this.pkrEndDate.Value);
                    endTime += string.Format("{0:HH:mm:ss.fff}", this.txtEndTime.Text);
                    endDateTime += string.Format("{0} {1}", endDate, endTime);
                }
                // Both the parsed DateTime and the raw strings go to frmMain. What an unparsable
                // string yields depends on Common.TryParseDateTime.
                this._NeoMain.BeginDate = Common.TryParseDateTime(beginDateTime);
                this._NeoMain.BeginTime = beginTime;
                this._NeoMain.BeginDateTime = beginDateTime;
                this._NeoMain.EndDate = Common.TryParseDateTime(endDateTime);
                this._NeoMain.EndTime = endTime;
                this._NeoMain.EndDateTime = endDateTime;

                // This empty list is passed when hidden IDs are to be shown, so no ID is filtered
                // out. Otherwise the shared _HiddenLogIDs slot list goes through.
                ArrayList hiddenLogIDs = new ArrayList();
                // The log-kind radio decides which flags reach ShowLog. Execute forces the four
                // operation flags to false, Operation forces the three execute flags to false, and
                // All passes every checkbox as it stands.
                if (this.rdoAll.Checked)
                {
                    this._NeoMain.ShowLog(this.chkOperationInfo.Checked,
                                          this.chkOperationWarn.Checked,
                                          this.chkOperationError.Checked,
                                          this.chkOperationFatal.Checked,
                                          this.chkExecuteSuccess.Checked,
                                          this.chkExecuteFailure.Checked,
                                          this.chkExecuteCancel.Checked,
                                          this.rdoDisplay.Checked ? hiddenLogIDs : this._HiddenLogIDs,
                                          this.rdoNonDisplay.Checked);

                }
                else if (this.rdoExecute.Checked)
                {
                    this._NeoMain.ShowLog(false,
                                          false,
                                          false,
                                          false,
                                          this.chkExecuteSuccess.Checked,
                                          this.chkExecuteFailure.Checked,
                                          this.chkExecuteCancel.Checked,
                                          this.rdoDisplay.Checked ? hiddenLogIDs : this._HiddenLogIDs,
                                          this.rdoNonDisplay.Checked);
                }
                else
                {
                    // Reached when rdoOperation is the checked radio. Only the operation-status
                    // checkboxes are passed through.
                    this._NeoMain.ShowLog(this.chkOperationInfo.Checked,
                                          this.chkOperationWarn.Checked,
                                          this.chkOperationError.Checked,
                                          this.chkOperationFatal.Checked,
                                          false,
                                          false,
                                          false,
                                          this.rdoDisplay.Checked ? hiddenLogIDs : this._HiddenLogIDs,
                                          this.rdoNonDisplay.Checked);
                }

                // ログ表示を更新
                if (this._IsChangeColor == true)
                {
                    // 次回スケジュール表示を更新
                    this._NeoMain.RepaintNextSchedulePane();
                    // 定期ファイル操作情報ログ表示を更新
                    this._NeoMain.RepaintFileMaintenancePane();
                    // Cleared after the extra repaint, so later filter-only refreshes skip the
                    // side panes until another color change.
                    this._IsChangeColor = false;
                }
            }
            catch (Exception e)
            {
                // Any failure, including one from frmMain.ShowLog, is only debug-logged. The
                // finally block still restores the cursor.
                Logging.DebugException(e);
            }
            finally
            {
                // マウスポインタを待機中から元に戻す
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// 値が変更されているか判定
        /// </summary>
        /// <returns></returns>
        private bool changedValues()
        {
            Logging.DebugBegan();
            bool ret = true;
            try
            {
                if (this._ExecuteSuccessUndo != this._ExecuteSuccess) return ret;
                if (this._ExecuteFailureUndo != this._ExecuteFailure) return ret;
                if (this._ExecuteCancelUndo != this._ExecuteCancel) return ret;
                if (this._OperationInfoUndo != this._OperationInfo) return ret;
                if (this._OperationWarnUndo != this._OperationWarn) return ret;
                if (this._OperationErrorUndo != this._OperationError) return ret;
                if (this._OperationFatalUndo != this._OperationFatal) return ret;
                if (!this._ColorLogOddLineUndo.Equals(this._ColorLogOddLine)) return ret;
                if (!this._ColorLogEvenLineUndo.Equals(this._ColorLogEvenLine)) return ret;
                if (!this._ColorRetryOkUndo.Equals(this._ColorRetryOk)) return ret;
                if (!this._ColorRetryNgUndo.Equals(this._ColorRetryNg)) return ret;
                if (!this._ColorSelectRowUndo.Equals(this._ColorSelectRow)) return ret;
                if (this._IsHiddenLogIDUndo != this._IsHiddenLogID) return ret;
                if (this._HiddenLogIDsUndo != this._HiddenLogIDs) return ret;
                ret = false;
            }
            catch (Exception e)
            {
                this._NeoLogger.OperationID = "10201706";
                this._NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                this._NeoLogger.OperationAppend(e.Message);
            }
            return ret;
        }

        /// <summary>
        /// システム設定情報を保存
        /// </summary>
        /// <returns></returns>
        private bool saveSystemSettings()
        {
            Logging.DebugBegan();
            bool ret = false;
            // Setting name to string value, handed to Utilitiy.SetSetting together with a success
            // message ID and a failure message ID.
            Dictionary<string, string> clmMap = new Dictionary<string, string>();
            try
            {
                // システム環境値取得（フィルター）
                clmMap.Add("LogShowSelect", Common.TryParseString(this._LogShowSelect));
                // Booleans and strings are converted with Common.TryParseString before storage.
                clmMap.Add("ExecuteSuccess", Common.TryParseString(this._ExecuteSuccess));
                clmMap.Add("ExecuteFailure", Common.TryParseString(this._ExecuteFailure));
                clmMap.Add("ExecuteCancel", Common.TryParseString(this._ExecuteCancel));
                clmMap.Add("OperationInfo", Common.TryParseString(this._OperationInfo));
                clmMap.Add("OperationWarn", Common.TryParseString(this._OperationWarn));
                clmMap.Add("OperationError", Common.TryParseString(this._OperationError));
                clmMap.Add("OperationFatal", Common.TryParseString(this._OperationFatal));
                clmMap.Add("IsHiddenLogID", Common.TryParseString(this._IsHiddenLogID));
                // Writes HiddenLogID1 through HiddenLogID100 from slots 0 to 99, null slots
                // included. A list with fewer than 100 slots throws here, and the catch turns that
                // into a false return with nothing saved.
                for (int i = 0; i <= 99; i++)
                {
                    clmMap.Add("HiddenLogID" + Common.TryParseString(i + 1), Common.TryParseString(this._HiddenLogIDs[i]));    
                }
                
                // システム環境値取得（表示色）
                clmMap.Add("ColorLogOddLine", Common.TryParseString(this._ColorLogOddLine));
                clmMap.Add("ColorLogEvenLine", Common.TryParseString(this._ColorLogEvenLine));
                clmMap.Add("ColorRetryOk", Common.TryParseString(this._ColorRetryOk));
                clmMap.Add("ColorRetryNg", Common.TryParseString(this._ColorRetryNg));
                clmMap.Add("ColorSelectRow", Common.TryParseString(this._ColorSelectRow));

                // On success, a pending settings update shows a restart notice and disables Apply.
                // If IsSettingUpdate is false, Apply stays enabled, but the method still returns
                // true.
                if (Utilitiy.SetSetting(this._NeoCommon, this._NeoLogger, clmMap, "10201702", "10201703"))
                {
                    if (this._NeoCommon.IsSettingUpdate)
                    {
                        // 再起動通知
                        string msg = string.Empty;
                        // The notice joins three fixed messages with line breaks.
                        this._NeoCommon.MessageID = "10201702";
                        msg += this._NeoCommon.GetFixedMessage() + Environment.NewLine;
                        this._NeoCommon.MessageID = "10201714";
                        msg += this._NeoCommon.GetFixedMessage() + Environment.NewLine;
                        this._NeoCommon.MessageID = "10201715";
                        msg += this._NeoCommon.GetFixedMessage();
                        Common.ShowMessageInfo(msg, this.Text);

                        // Nothing in this form enables Apply again after this point.
                        this.btnApply.Enabled = false;
                    }
                    ret = true;
                }
                else
                {
                    // On failure, message 10201703 is shown and false is returned, so
                    // btnApply_Click does not push values to frmMain.
                    this._NeoCommon.MessageID = "10201703";
                    Common.ShowMessageInfo(this._NeoCommon.GetFixedMessage(), this.Text);
                }
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            return ret;
        }

        /// <summary>
        /// システム設定情報をメインに反映
        /// </summary>
        private void copySystemSettingsToMain()
        {
            Logging.DebugBegan();
            try
            {
                this._NeoMain.LogShowSelect = this._LogShowSelect;
                this._NeoMain.ExecuteSuccess = this._ExecuteSuccess;
                this._NeoMain.ExecuteFailure = this._ExecuteFailure;
                this._NeoMain.ExecuteCancel = this._ExecuteCancel;
                this._NeoMain.OperationInfo = this._OperationInfo;
                this._NeoMain.OperationWarn = this._OperationWarn;
                this._NeoMain.OperationError = this._OperationError;
                this._NeoMain.OperationFatal = this._OperationFatal;
                this._NeoMain.ColorLogOddLine = this._ColorLogOddLine;
                this._NeoMain.ColorLogEvenLine = this._ColorLogEvenLine;
                this._NeoMain.ColorRetryOk = this._ColorRetryOk;
                this._NeoMain.ColorRetryNg = this._ColorRetryNg;
                this._NeoMain.ColorSelectRow = this._ColorSelectRow;
                this._NeoMain.IsHiddenLogID = this._IsHiddenLogID;
                this._NeoMain.HiddenLogIDs = this._HiddenLogIDs;
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
        }

        /// <summary>
        /// 日付時刻検証
        /// </summary>
        /// <param name="sender"></param>
        /// <returns></returns>
        private bool validateDateTime(object sender)
        {
            Logging.DebugBegan();
            bool isSuccess = false;

            // sender must be a TextBox. Both callers pass txtBeginTime or txtEndTime, and the
            // box's name picks which error message ID is shown.
            TextBox txtBox = (TextBox)sender;
            string message = txtBox.Name.Equals("txtBeginTime")
                                    ? "10201709"
                                    : "10201711";

            // Text is checked twice, first by Common.CheckDateTime and then by the pattern below.
            // Either failure shows the same message, refocuses the box and returns false.
            if (!Common.CheckDateTime(txtBox.Text))
            {
                _NeoCommon.MessageID = message;
                Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                txtBox.Focus();
                return isSuccess;
            }

            // Accepts H or HH for hours 0 to 23, m or mm and s or ss for 0 to 59, and an optional
            // dot with one to three fraction digits. '7:5:9' and '23:59:59.999' pass. '24:00:00'
            // fails because a leading 2 must be followed by ':' or by 0 to 3. '1:00:00.1234' fails
            // on the fourth fraction digit.
            Regex rgxTime = new Regex(@"^(([0-9])|([0-1][0-9]|[2][0-3])):(([0-9])|([0-5][0-9])):(([0-9])|([0-5][0-9]))([.]([0-9]{1,3})|)$");
            if (!rgxTime.IsMatch(txtBox.Text))
            {
                _NeoCommon.MessageID = message;
                Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                txtBox.Focus();
                return isSuccess;
            }

            isSuccess = true;
            return isSuccess;
        }

        /// <summary>
        /// 選択ログ表示制御
        /// </summary>
        private void changedShowSelect()
        {
            Logging.DebugBegan();

            // 実行ログ・操作ログの選択状態に応じてグループ制御する
            if (this.rdoAll.Checked)
            {
                grpExecuteLogFiltering.Enabled = true;
                grpOperationLogFiltering.Enabled = true;
                // These strings are what saveSystemSettings persists under LogShowSelect.
                this._LogShowSelect = "All";
            }
            else if (this.rdoExecute.Checked)
            {
                grpExecuteLogFiltering.Enabled = true;
                grpOperationLogFiltering.Enabled = false;
                this._LogShowSelect = "Execute";
            }
            else
            {
                grpOperationLogFiltering.Enabled = true;
                grpExecuteLogFiltering.Enabled = false;
                // The else branch is reached with rdoOperation checked, and only the
                // operation-status group stays enabled.
                this._LogShowSelect = "Operation";
            }
            this._NeoMain.LogShowSelect = this._LogShowSelect;

            // 表示件数を1ページのみに変更し、内容を更新する
            this._NeoMain.PageIndex = 1;
            // Paging goes back to one page before the redraw, so the new selection is not shown at
            // a stale page index.
            this._NeoMain.PageIndexMax = 1;
            this.showLog();
        }

        /// <summary>
        /// 非表示ログリストを編集
        /// </summary>
        private void editNonDisplayLogList()
        {
            Logging.DebugBegan();
            // Removing index 0 Count times empties the list box before it is rebuilt from the
            // slots.
            int count = this.lstNonDisplayLog.Items.Count;
            for (int i = 0; i < count; i++)
            {
                this.lstNonDisplayLog.Items.RemoveAt(0);
            }
            // Only non-null slots are listed. The list box is Sorted, so the display order does
            // not follow slot order.
            for (int i = 0; i < this._HiddenLogIDs.Count; i++)
            {
                if(this._HiddenLogIDs[i] != null)
                {
                    // The list box items are the same objects held in _HiddenLogIDs.
                    // btnDeleteList_Click depends on this when it matches them by reference.
                    this.lstNonDisplayLog.Items.Add(this._HiddenLogIDs[i]);
                }
            }
        }

        /// <summary>
        /// 初期値を返却
        /// </summary>
        /// <param name="targetName">要素名</param>
        /// <returns>設定リソース値</returns>
        private string getNeoFilterDefaultValue(string targetName)
        {
            Logging.DebugBegan();
            string ret = string.Empty;

            try
            {
                Assembly assm = Assembly.GetExecutingAssembly();
                // Looks up the NeoFilterDefaultValues resource set in this assembly.
                ResourceManager rm = new ResourceManager("Neo.Resources.NeoFilterDefaultValues", assm);
                // Appending to string.Empty turns a missing resource's null into an empty string,
                // so callers' ToLower and Length calls never see null. A lookup exception is
                // debug-logged and also yields an empty string.
                ret += rm.GetString(targetName);
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            return ret;
        }

        /// <summary>
        /// Public helper that acts only in auto-update mode. It puts _OperationDate into both
        /// pickers, with the whole-day times 0:00:00.000 and 23:59:59.999. In manual mode it
        /// changes nothing.
        /// </summary>
        public void setDateTime()
        {
            if (this.rdoOn.Checked)
            {
                this.pkrBeginDate.Value = this._OperationDate;
                this.txtBeginTime.Text = "0:00:00.000";
                this.pkrEndDate.Value = this._OperationDate;
                this.txtEndTime.Text = "23:59:59.999";
            }
        }

        /// <summary>
        /// メインに適応
        /// </summary>
        private void filterToMain()
        {
            Logging.DebugBegan();
            try
            {
                // Pushes every working value to frmMain in one pass, including display count, date
                // range, filters, hidden IDs and colors. Called by Apply after a successful save
                // and on every close.
                this._NeoMain.DisplayCount = this._DisplayCount;
                this._NeoMain.IsAutoUpdate = this._IsAutoUpdate;
                this._NeoMain.BeginDateTime = this._BeginDateTime;
                this._NeoMain.BeginDate = this._BeginDate;
                this._NeoMain.BeginTime = this._BeginTime;
                this._NeoMain.EndDateTime = this._EndDateTime;
                this._NeoMain.EndDate = this._EndDate;
                this._NeoMain.EndTime = this._EndTime;
                this._NeoMain.LogShowSelect = this._LogShowSelect;
                this._NeoMain.ExecuteSuccess = this._ExecuteSuccess;
                this._NeoMain.ExecuteFailure = this._ExecuteFailure;
                this._NeoMain.ExecuteCancel = this._ExecuteCancel;
                this._NeoMain.OperationInfo = this._OperationInfo;
                this._NeoMain.OperationWarn = this._OperationWarn;
                this._NeoMain.OperationError = this._OperationError;
                this._NeoMain.OperationFatal = this._OperationFatal;
                this._NeoMain.IsHiddenLogID = this._IsHiddenLogID;
                this._NeoMain.HiddenLogIDs = this._HiddenLogIDs;
                this._NeoMain.ColorLogOddLine = this._ColorLogOddLine;
                this._NeoMain.ColorLogEvenLine = this._ColorLogEvenLine;
                this._NeoMain.ColorRetryOk = this._ColorRetryOk;
                this._NeoMain.ColorRetryNg = this._ColorRetryNg;
                this._NeoMain.ColorSelectRow = this._ColorSelectRow;
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
        }

        #endregion

        #region event processing
        #region define field
        /// <summary>
        /// Choices for the display-count combo, in list order. Index 0 is the fallback used by Load
        /// and showLog, and the value Initialize selects.
        /// </summary>
        private string[] _DefaultDisplayCountItems = { "50", "100", "300", "500", "1000" };

        #endregion

        #region define constructor
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmFilter()
        {
            Logging.DebugBegan();
            // The controls must exist before any field below is set. Load fills them later from
            // the properties.
            InitializeComponent();
            // Common and frmMain are reached through their GetInstance methods, so this form edits
            // the object frmMain.GetInstance returns.
            this._NeoCommon = Common.GetInstance();
            this._NeoMain = frmMain.GetInstance();
            this._NeoLogger = new Logging();
            // Starts empty. Load appends exactly 100 entries, one per slot.
            this._HiddenLogIDsUndo = new ArrayList();
            this._HelpProvider = null;
            this._IsLoad = false;
            this._IsChangeColor = false;
        }
        #endregion

        #region define event
        /// <summary>
        /// Form_Load
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmFilter_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                // Set before any control is touched, so handlers that test _IsLoad skip their
                // paging and redraw while values are copied in.
                this._IsLoad = true;

                // 表示件数
                int i = 0;
                int j = 0;
                // i walks the defaults alongside item, and j keeps the index whose text equals
                // DisplayCount, or 0 if none does. For a DisplayCount of 300, j ends at 2.
                foreach (string item in this._DefaultDisplayCountItems)
                {
                    this.cboDisplayCount.Items.Add(this._DefaultDisplayCountItems[i]);
                    if (this._DefaultDisplayCountItems[i].Equals(this._DisplayCount.ToString()))
                    {
                        j = i;
                    }
                    i++;
                }
                // This raises cboDisplayCount_SelectedIndexChanged. That handler stores the count
                // but skips paging and redraw because _IsLoad is set.
                this.cboDisplayCount.SelectedIndex = j;

                // 自動更新
                if (this._IsAutoUpdate)
                {
                    this.rdoOn.Checked = true;
                }
                else
                {
                    this.rdoOff.Checked = true;
                }
                // The date-range controls and the range button are usable only in manual mode.
                this.pnlUpdateOFF.Enabled = this.rdoOff.Checked;
                this.btnRange.Enabled = this.rdoOff.Checked;
                
                // 期間フィルター
                this.pkrBeginDate.Value = this._BeginDate;
                this.txtBeginTime.Text = this._BeginTime;
                this.pkrEndDate.Value = this._EndDate;
                this.txtEndTime.Text = this._EndTime;

                // 実行ログフィルター・操作ログフィルター
                Utilitiy.SetLogShowSelect(
                        this.rdoAll, this.rdoExecute, this.rdoOperation, this._LogShowSelect);

                // 実行ログフィルター
                this.chkExecuteSuccess.Checked = this._ExecuteSuccess;
                // Each checkbox gets its value, and the starting value is recorded in its Undo
                // field. These checkbox handlers do not test _IsLoad.
                this._ExecuteSuccessUndo = this._ExecuteSuccess;
                this.chkExecuteFailure.Checked = this._ExecuteFailure;
                this._ExecuteFailureUndo = this._ExecuteFailure;
                this.chkExecuteCancel.Checked = this._ExecuteCancel;
                this._ExecuteCancelUndo = this._ExecuteCancel;

                // 操作ログフィルター
                this.chkOperationInfo.Checked = this._OperationInfo;
                this._OperationInfoUndo = this._OperationInfo;
                this.chkOperationWarn.Checked = this._OperationWarn;
                this._OperationWarnUndo = this._OperationWarn;
                this.chkOperationError.Checked = this._OperationError;
                this._OperationErrorUndo = this._OperationError;
                this.chkOperationFatal.Checked = this._OperationFatal;
                this._OperationFatalUndo = this._OperationFatal;

                // 非表示ログID
                this.rdoNonDisplay.Checked = this._IsHiddenLogID;
                // When the flag is true, checking rdoNonDisplay unchecks rdoDisplay and runs
                // rdoDisplay_CheckedChanged. The list box is still empty at that moment, so that
                // handler updates panel state without redrawing.
                this._IsHiddenLogIDUndo = this._IsHiddenLogID;
                // Called directly because no radio event fires when the value is unchanged, and
                // the panel state must still match.
                this.enabledIsCheckedNonDisplay();
                // Fills the list box and builds a separate Undo list with the same 100 slots,
                // keeping nulls in place.
                for (int k = 0; k <= 99; k++)
                {
                    if (this._HiddenLogIDs[k] != null)
                    {
                        this.lstNonDisplayLog.Items.Add(this._HiddenLogIDs[k]);
                        this._HiddenLogIDsUndo.Add(this._HiddenLogIDs[k]);
                    }
                    else
                    {
                        this._HiddenLogIDsUndo.Add(null);
                    }
                }

                // 表示色
                this.btnColorLogOddLine.BackColor = ColorTranslator.FromHtml("0x" + this._ColorLogOddLine);
                // Each color button's background shows its stored code, parsed through
                // ColorTranslator.FromHtml with a 0x prefix, and each code is recorded as its Undo
                // value.
                this._ColorLogOddLineUndo = this._ColorLogOddLine;
                this.btnColorLogEvenLine.BackColor = ColorTranslator.FromHtml("0x" + this._ColorLogEvenLine);
                this._ColorLogEvenLineUndo = this._ColorLogEvenLine;
                this.btnColorRetryOk.BackColor = ColorTranslator.FromHtml("0x" + this._ColorRetryOk);
                this._ColorRetryOkUndo = this._ColorRetryOk;
                this.btnColorRetryNg.BackColor = ColorTranslator.FromHtml("0x" + this._ColorRetryNg);
                this._ColorRetryNgUndo = this._ColorRetryNg;
                this.btnColorSelectRow.BackColor = ColorTranslator.FromHtml("0x" + this._ColorSelectRow);
                this._ColorSelectRowUndo = this._ColorSelectRow;

                // コンポーネントにイベントを適用
                Utilitiy.SetCommonEventFilter(this);

                // ヘルプの設定
                this._HelpProvider = new HelpProvider();
                // The help provider is released in frmFilter_FormClosed.
                Utilitiy.SetHelp(this, this._HelpProvider);

                Utilitiy.EnabledListButton(this.lstNonDisplayLog.Items.Count, this.btnAddList, this.btnDeleteList);

                // Apply starts enabled only if the caller passed IsApply as true.
                this.btnApply.Enabled = this._IsApply;
            }
            catch (Exception ex)
            {
                // A failure logs operation 10201701 as an error, clears _IsLoad and returns before
                // focus is set and before the closing debug trace.
                this._NeoLogger.OperationID = "10201701";
                this._NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                this._NeoLogger.OperationAppend(ex.Message);
                this._IsLoad = false;
                return;
            }

            // Focus starts on the display-count combo.
            this.ActiveControl = cboDisplayCount;
            this.Cursor = Cursors.Default;

            Logging.DebugFinishing();
            this._IsLoad = false;
        }

        /// <summary>
        /// Form_FormClosed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmFilter_FormClosed(object sender, FormClosedEventArgs e)
        {
            Logging.DebugBegan();
            // ヘルプを解放
            if (this._HelpProvider != null)
            {
                // Created only in a Load that got past the help setup, hence the null check.
                this._HelpProvider.Dispose();
            }
        }

        /// <summary>
        /// frmFilter_FormClosing
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmFilter_FormClosing(object sender, FormClosingEventArgs e)
        {
            Logging.DebugBegan();
            try
            {
                // Runs on every close path, so working values reach frmMain even without Apply.
                // Writing them to the settings store still needs Apply.
                this.filterToMain();
                // 位置を保存
                Dictionary<string, string> clmMap = new Dictionary<string, string>();
                // Only the window position is saved here. Filter settings are persisted only
                // through saveSystemSettings.
                clmMap.Add("FilterLocationX", Common.TryParseString(this.DesktopLocation.X));
                clmMap.Add("FilterLocationY", Common.TryParseString(this.DesktopLocation.Y));
                Utilitiy.SetSetting(this._NeoCommon, this._NeoLogger, clmMap,
                                                "10201702",
                                                "10201703");
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
        #endregion

        #region button event
        /// <summary>
        /// 適用ボタン
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnApply_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // システム設定情報を保存
            if (this.saveSystemSettings())
            {
                // After a successful save, the hidden-ID Undo values take the current flag and the
                // same list instance as _HiddenLogIDs, not a copy.
                this._IsHiddenLogIDUndo = this._IsHiddenLogID;
                this._HiddenLogIDsUndo = this._HiddenLogIDs;
                // Runs only when saving succeeded, so a failed save leaves frmMain with whatever
                // the handlers already pushed.
                this.filterToMain();
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// 初期化ボタン
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnInitialize_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // 初期化
            this._NeoCommon.MessageID = "10201713";
            // The default button is Cancel, and choosing Cancel leaves every setting untouched.
            if (MessageBox.Show(this._NeoCommon.GetFixedMessage(), this.Text, MessageBoxButtons.OKCancel,
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Cancel)
            {
                return;
            }
            // The combo and rdoOn changes below raise their own handlers, which can redraw before
            // the remaining defaults are set. The showLog at the end redraws with all of them in
            // place.
            this.Cursor = Cursors.WaitCursor;

            // 表示件数
            this.cboDisplayCount.SelectedIndex = 0;

            // 自動更新
            this.rdoOn.Checked = true;

            // フィルタ期間
            Utilitiy.SetDefaultDateTime(this.pkrBeginDate, this.txtBeginTime,
                                this.pkrEndDate, this.txtEndTime);
            
            // 実行ログフィルター・操作ログフィルター
            this._LogShowSelect = this.getNeoFilterDefaultValue("LogShowSelect");
            // The defaults come from the NeoFilterDefaultValues resources. Each one is written to
            // the field, the control and frmMain.
            Utilitiy.SetLogShowSelect(this.rdoAll, this.rdoExecute, this.rdoOperation, this._LogShowSelect);
            this._NeoMain.LogShowSelect = this._LogShowSelect;

            // Resource text is lowercased before Common.TryParseBool. A missing resource arrives
            // as an empty string.
            this._ExecuteSuccess = Common.TryParseBool(this.getNeoFilterDefaultValue("ExecuteSuccess").ToLower());
            this.chkExecuteSuccess.Checked = this._ExecuteSuccess;
            this._NeoMain.ExecuteSuccess = this._ExecuteSuccess;
            this._ExecuteFailure = Common.TryParseBool(this.getNeoFilterDefaultValue("ExecuteFailure").ToLower());
            this.chkExecuteFailure.Checked = this._ExecuteFailure;
            this._NeoMain.ExecuteFailure = this._ExecuteFailure;
            this._ExecuteCancel = Common.TryParseBool(this.getNeoFilterDefaultValue("ExecuteCancel").ToLower());
            this.chkExecuteCancel.Checked = this._ExecuteCancel;
            this._NeoMain.ExecuteCancel = this._ExecuteCancel;

            this._OperationInfo = Common.TryParseBool(this.getNeoFilterDefaultValue("OperationInfo").ToLower());
            this.chkOperationInfo.Checked = this._OperationInfo;
            this._NeoMain.OperationInfo = this._OperationInfo;
            this._OperationWarn = Common.TryParseBool(this.getNeoFilterDefaultValue("OperationWarn").ToLower());
            this.chkOperationWarn.Checked = this._OperationWarn;
            this._NeoMain.OperationWarn = this._OperationWarn;
            this._OperationError = Common.TryParseBool(this.getNeoFilterDefaultValue("OperationError").ToLower());
            this.chkOperationError.Checked = this._OperationError;
            this._NeoMain.OperationError = this._OperationError;
            this._OperationFatal = Common.TryParseBool(this.getNeoFilterDefaultValue("OperationFatal").ToLower());
            this.chkOperationFatal.Checked = this._OperationFatal;
            this._NeoMain.OperationFatal = this._OperationFatal;

            // 非表示ログID表示
            this._IsHiddenLogID = Common.TryParseBool(this.getNeoFilterDefaultValue("IsHiddenLogID").ToLower());
            // Both radios are set explicitly, so the group ends in the default state whatever it
            // was before.
            this.rdoNonDisplay.Checked = this._IsHiddenLogID;
            this.rdoDisplay.Checked = !this._IsHiddenLogID;
            this._IsHiddenLogIDUndo = this._IsHiddenLogID;
            this._NeoMain.IsHiddenLogID = this._IsHiddenLogID;
            this.enabledIsCheckedNonDisplay();
            // Every slot is cleared, then refilled only from default values exactly 8 characters
            // long. The list keeps the same slot count.
            for (int i = 0; i <= 99; i++)
            {
                this._HiddenLogIDs[i] = null;
                string keyStr = this.getNeoFilterDefaultValue("HiddenLogID" + (i + 1).ToString());
                if (keyStr.Length == 8)
                {
                    this._HiddenLogIDs[i] = keyStr;
                }
            }
            // The Undo field and frmMain receive the same list instance, not a copy.
            this._HiddenLogIDsUndo = this._HiddenLogIDs;
            this._NeoMain.HiddenLogIDs = this._HiddenLogIDs;
            this.editNonDisplayLogList();

            // 表示色
            this._ColorLogOddLine = this.getNeoFilterDefaultValue("ColorLogOddLine");
            this.btnColorLogOddLine.BackColor = ColorTranslator.FromHtml("0x" + this._ColorLogOddLine);
            this._NeoMain.ColorLogOddLine = this._ColorLogOddLine;

            this._ColorLogEvenLine = this.getNeoFilterDefaultValue("ColorLogEvenLine");
            this.btnColorLogEvenLine.BackColor = ColorTranslator.FromHtml("0x" + this._ColorLogEvenLine);
            this._NeoMain.ColorLogEvenLine = this._ColorLogEvenLine;

            this._ColorRetryOk = this.getNeoFilterDefaultValue("ColorRetryOk");
            this.btnColorRetryOk.BackColor = ColorTranslator.FromHtml("0x" + this._ColorRetryOk);
            this._NeoMain.ColorRetryOk = this._ColorRetryOk;
            this._ColorRetryNg = this.getNeoFilterDefaultValue("ColorRetryNg");
            this.btnColorRetryNg.BackColor = ColorTranslator.FromHtml("0x" + this._ColorRetryNg);
            this._NeoMain.ColorRetryNg = this._ColorRetryNg;

            // 選択行を更新
            this._ColorSelectRow = this.getNeoFilterDefaultValue("ColorSelectRow");
            this.btnColorSelectRow.BackColor = ColorTranslator.FromHtml("0x" + this._ColorSelectRow);
            this._NeoMain.ColorSelectRow = this._ColorSelectRow;
            // SetDefaultCellColor is called once after all five colors are set. _IsChangeColor
            // makes the showLog below also repaint the side panes.
            this._NeoMain.SetDefaultCellColor();
            this._IsChangeColor = true;

            // ログ表示更新
            this.showLog();
            // The defaults are now live in frmMain but not persisted. Apply must be pressed to
            // save them.
            Cursor = Cursors.Default;
            Logging.DebugFinishing();
        }

        /// <summary>
        /// 閉じるボタン
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnClose_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Hands the Apply button's enabled state to frmMain, so a later instance of this form
            // can restore it through IsApply.
            this._IsApply = this.btnApply.Enabled;
            this._NeoMain.IsApply = this._IsApply;
            // Close raises FormClosing, which pushes all values through filterToMain and saves the
            // window position.
            this.Close();
        }
        #endregion

        #region comboBox event

        /// <summary>
        /// cboDisplayCount
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboDisplayCount_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Runs during Load as well, so the count is stored even then. Paging and redraw happen
            // only outside Load.
            this._DisplayCount = Common.TryParseInt(this.cboDisplayCount.Text);
            this._NeoMain.DisplayCount = this._DisplayCount;
            if (!this._IsLoad)
            {
                this._NeoMain.PageIndex = 2;
                this._NeoMain.PageIndexMax = 2;
                // ログ表示更新
                this.showLog();
            }
        }
        #endregion

        #region radioButton event

        /// <summary>
        /// rdoOn
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdoOn_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Only rdoOn has this handler, but it fires when rdoOn becomes checked or unchecked,
            // so it also covers switching to rdoOff.
            if (!this._IsLoad)
            {
                // Grid表示開始と最終情報に反映
                if (this.rdoOn.Checked)
                {
                    // Auto mode locks the manual range controls and collapses paging to one page.
                    this.pnlUpdateOFF.Enabled = false;
                    this.btnRange.Enabled = false;
                    this._NeoMain.PageIndex = 1;
                    this._NeoMain.PageIndexMax = 1;
                }
                else
                {
                    this.pnlUpdateOFF.Enabled = true;
                    this.btnRange.Enabled = true;
                }
                this._IsAutoUpdate = this.rdoOn.Checked;
                this._NeoMain.IsAutoUpdate = this._IsAutoUpdate;
                // frmMain is told about the mode switch before the redraw, so showLog builds the
                // auto or manual range to match.
                this._NeoMain.ChangedIsAuto(this._IsAutoUpdate);

                // ログ表示更新
                this.showLog();
            }
        }
        #endregion

        #region dateTimePicker event

        /// <summary>
        /// pkrBeginDate
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void pkrBeginDate_ValueChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // The picker value is converted to text and checked with Common.CheckDateTime. On
            // failure, message 10201708 is shown, focus returns to the picker, and _BeginDate
            // keeps its old value.
            if (!Common.CheckDateTime(Common.TryParseString(this.pkrBeginDate.Value)))
            {
                this._NeoCommon.MessageID = "10201708";
                Common.ShowMessageError(this._NeoCommon.GetFixedMessage(), this.Text);
                this.pkrBeginDate.Focus();
                return;
            }
            // Only the field changes here. frmMain receives the new range on btnRange_Click or
            // filterToMain.
            this._BeginDate = this.pkrBeginDate.Value;
        }
        #endregion

        #region button event (frmFilter)
        /// <summary>
        /// btnBeginDateTime
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnBeginDateTime_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Needs at least one selected row in the main form's operation grid, otherwise nothing
            // happens.
            if (this._NeoMain.dgvOperation.SelectedRows.Count < 1) return;
            // Uses the first selected row's LogDateTime cell. A null cell is ignored.
            if (this._NeoMain.dgvOperation.SelectedRows[0].Cells["LogDateTime"].Value != null)
            {
                string targetDateTime = this._NeoMain.dgvOperation.SelectedRows[0].Cells["LogDateTime"].Value.ToString();

                this.SetBeginDate(Common.TryParseDateTime(targetDateTime));
            }
        }
        #endregion

        #region dateTimePicker event

        /// <summary>
        /// pkrEndDate
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void pkrEndDate_ValueChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Same check as the begin picker, using message 10201710 and leaving _EndDate
            // unchanged on failure.
            if (!Common.CheckDateTime(Common.TryParseString(this.pkrEndDate.Value)))
            {
                this._NeoCommon.MessageID = "10201710";
                Common.ShowMessageError(this._NeoCommon.GetFixedMessage(), this.Text);
                this.pkrEndDate.Focus();
                return;
            }
            this._EndDate = this.pkrEndDate.Value;
        }
        #endregion

        #region button event (frmFilter)
        /// <summary>
        /// btnEndDateTime
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEndDateTime_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Same as the begin button: the first selected row's LogDateTime fills the end picker
            // and end time box.
            if (this._NeoMain.dgvOperation.SelectedRows.Count < 1) return;
            if (this._NeoMain.dgvOperation.SelectedRows[0].Cells["LogDateTime"].Value != null)
            {
                string targetDateTime = this._NeoMain.dgvOperation.SelectedRows[0].Cells["LogDateTime"].Value.ToString();

                this.SetEndDate(Common.TryParseDateTime(targetDateTime));
            }
        }
        #endregion

        #region button event (Filter)

        /// <summary>
        /// btnRange
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRange_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Both time boxes must pass validateDateTime, which shows its own message and
            // refocuses the failing box.
            if (!this.validateDateTime(txtBeginTime)) return;

            if (!this.validateDateTime(txtEndTime)) return;

            // Forces manual mode. If rdoOn was checked, this raises rdoOn_CheckedChanged, which
            // also redraws.
            this.rdoOn.Checked = false;
            string beginDate = string.Format("{0:yyyy/MM/dd}", this.pkrBeginDate.Value);
            // As in showLog, the format specifier has no effect on a string, so the time is the
            // validated text. A time of 8:30:00 stays unpadded after the date and space.
            string beginTime = string.Format("{0:HH:mm:ss.fff}", this.txtBeginTime.Text);
            DateTime beginDateTime = Common.TryParseDateTime(beginDate + " " + beginTime);
            string endDate = string.Format("{0:yyyy/MM/dd}", this.pkrEndDate.Value);
            string endTime = string.Format("{0:HH:mm:ss.fff}", this.txtEndTime.Text);
            DateTime endDateTime = Common.TryParseDateTime(endDate + " " + endTime);

            // Equal begin and end are accepted. Only a begin strictly later than the end is
            // refused, and then no field is changed.
            if (beginDateTime > endDateTime)
            {
                this._NeoCommon.MessageID = "10201712";
                Common.ShowMessageWarn(this._NeoCommon.GetFixedMessage(), this.Text);
                this.pkrBeginDate.Focus();
                return;
            }
            // The strings, the parsed DateTimes and the raw time texts are all stored, then
            // mirrored to frmMain before the redraw.
            this._BeginDateTime = string.Format("{0} {1}", beginDate, beginTime);
            this._BeginDate = beginDateTime;
            this._BeginTime = beginTime;
            this._EndDateTime = string.Format("{0} {1}", endDate, endTime);
            this._EndDate = endDateTime;
            this._EndTime = endTime;
            this._NeoMain.BeginDateTime = this._BeginDateTime;
            this._NeoMain.BeginDate = this._BeginDate;
            this._NeoMain.BeginTime = this._BeginTime;
            this._NeoMain.EndDateTime = this._EndDateTime;
            this._NeoMain.EndDate = this._EndDate;
            this._NeoMain.EndTime = this._EndTime;

            // ログ表示更新
            this.showLog();
        }
        #endregion

        #region radioButton event
        /// <summary>
        /// rdoAll
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdoAll_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            if (!this._IsLoad)
            {
                // Each radio handler acts only when its radio becomes checked, so a switch runs
                // changedShowSelect once, not again for the radio that was unchecked.
                if (this.rdoAll.Checked)
                {
                    this.changedShowSelect();
                }
            }
        }

        /// <summary>
        /// rdoExecute
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdoExecute_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            if (!this._IsLoad)
            {
                if (this.rdoExecute.Checked)
                {
                    this.changedShowSelect();
                }
            }
        }

        /// <summary>
        /// rdoOperation
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdoOperation_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            if (!this._IsLoad)
            {
                if (this.rdoOperation.Checked)
                {
                    this.changedShowSelect();
                }
            }
        }
        #endregion

        #region checkBox event (Execute)

        /// <summary>
        /// chkExecuteSuccess
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkExecuteSuccess_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Unlike the radio handlers, this one does not test _IsLoad, so a value change made by
            // Load or Initialize also triggers showLog.
            this._ExecuteSuccess = this.chkExecuteSuccess.Checked;
            this._NeoMain.ExecuteSuccess = this._ExecuteSuccess;
            // ログ表示更新
            this.showLog();
        }

        /// <summary>
        /// chkExecuteCancel
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkExecuteCancel_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Same pattern as the other status checkboxes: field, frmMain, then redraw.
            this._ExecuteCancel = this.chkExecuteCancel.Checked;
            this._NeoMain.ExecuteCancel = this._ExecuteCancel;
            // ログ表示更新
            this.showLog();
        }

        /// <summary>
        /// chkExecuteFailure
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkExecuteFailure_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this._ExecuteFailure = this.chkExecuteFailure.Checked;
            this._NeoMain.ExecuteFailure = this._ExecuteFailure;
            // ログ表示更新
            this.showLog();
        }
        #endregion

        #region checkbox event (Operation)

        /// <summary>
        /// chkOperationInfo
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkOperationInfo_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Operation-status checkboxes follow the execute ones: store, mirror to frmMain,
            // redraw. showLog still drops these flags when the Execute radio is selected.
            this._OperationInfo = this.chkOperationInfo.Checked;
            this._NeoMain.OperationInfo = this._OperationInfo;
            // ログ表示更新
            this.showLog();
        }

        /// <summary>
        /// chkOperationWarn
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkOperationWarn_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this._OperationWarn = this.chkOperationWarn.Checked;
            this._NeoMain.OperationWarn = this._OperationWarn;
            // ログ表示更新
            this.showLog();
        }

        /// <summary>
        /// chkOperationError
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkOperationError_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this._OperationError = this.chkOperationError.Checked;
            this._NeoMain.OperationError = this._OperationError;
            // ログ表示更新
            this.showLog();
        }

        /// <summary>
        /// chkOperationFatal
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkOperationFatal_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this._OperationFatal = this.chkOperationFatal.Checked;
            this._NeoMain.OperationFatal = this._OperationFatal;
            // ログ表示更新
            this.showLog();
        }
        #endregion
        
        #region radioButton event (nonDisplayLog)
        /// <summary>
        /// rdoDisplay
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdoDisplay_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Only rdoDisplay has this handler, but it fires on both checking and unchecking, so
            // it also handles rdoNonDisplay.
            this.enabledIsCheckedNonDisplay();
            // With no hidden IDs listed, switching modes cannot change which logs appear, so the
            // redraw is skipped.
            if (this.lstNonDisplayLog.Items.Count > 0)
            {
                // ログ表示更新
                this.showLog();
            }
        }
        #endregion

        #region ListBox event
        /// <summary>
        /// ListBox_SelectedIndexChanged
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lstNonDisplayLog_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Delete depends on the list having items, not on a selection. btnDeleteList_Click
            // checks the selection itself.
            this.btnDeleteList.Enabled = (this.lstNonDisplayLog.Items.Count > 0) ? true : false;
        } 
        #endregion

        #region button event (filterNonDisplayLog)

        /// <summary>
        /// btnAddList
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnAddList_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.Cursor = Cursors.WaitCursor;
            Utilitiy.EnabledListButton(this.lstNonDisplayLog.Items.Count, this.btnAddList, this.btnDeleteList);
            frmAddLogID frm = new frmAddLogID();
            frm.StartPosition = FormStartPosition.CenterParent;
            // The dialog gets the shared slot list. On OK, its HiddenLogIDs replaces ours, and on
            // any other result nothing changes.
            frm.HiddenLogIDs = this._HiddenLogIDs;
            frm.Main = this._NeoMain;
            if (frm.ShowDialog() == DialogResult.OK)
            {
                this.Cursor = Cursors.WaitCursor;
                // The selection index from before the dialog, plus one, is reselected after the
                // rebuild. With no prior selection, -1 becomes 0 and the first item is selected.
                int index = this.lstNonDisplayLog.SelectedIndex;
                this._HiddenLogIDs = frm.HiddenLogIDs;
                this.editNonDisplayLogList();
                // ログ表示更新
                this.showLog();
                this.lstNonDisplayLog.SelectedIndex = index + 1;
                Utilitiy.EnabledListButton(this.lstNonDisplayLog.Items.Count, this.btnAddList, this.btnDeleteList);
                this.Cursor = Cursors.Default;
            }
            // The dialog is disposed whatever its result.
            frm.Dispose();
            this.Cursor = Cursors.Default;
        }

        /// <summary>
        /// btnDeleteList
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnDeleteList_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            string msg = string.Empty;
            int count = this.lstNonDisplayLog.SelectedItems.Count;
            // With nothing selected, message 10201754 and its guidance text are shown, and nothing
            // is removed.
            if (count < 1)
            {
                this._NeoCommon.MessageID = "10201754";
                msg += this._NeoCommon.GetFixedMessage() + Environment.NewLine;
                msg += Environment.NewLine;
                msg += this._NeoCommon.GetGuidance();
                Common.ShowMessageWarn(msg, this.Text);
                return;
            }
            string targetLogID = string.Empty;
            ArrayList selectedLogID = new ArrayList();
            // Collects the selected objects for removal and joins their text with ', ' for the
            // confirmation prompt.
            for (int i = 0; i < count; i++)
            {
                selectedLogID.Add(this.lstNonDisplayLog.SelectedItems[i]);
                if (!string.IsNullOrEmpty(targetLogID))
                {
                    targetLogID += ", ";
                }
                targetLogID += Common.TryParseString(this.lstNonDisplayLog.SelectedItems[i]);
            }
            this._NeoCommon.MessageID = "10000021";
            msg = string.Empty;
            msg += this._NeoCommon.GetVariableMessage(targetLogID);
            // The default button is Cancel, and Cancel removes nothing.
            if (MessageBox.Show(msg, this.Text, MessageBoxButtons.OKCancel,
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Cancel)
            {
                return;
            }
            for(int j = 0; j< this._HiddenLogIDs.Count; j++)
            {
                for (int k = 0; k < selectedLogID.Count; k++)
                {
                    // == on object compares references. It matches because the list box items are
                    // the same instances editNonDisplayLogList copied from _HiddenLogIDs. A
                    // matching slot becomes null, so the slot count stays fixed.
                    if (this._HiddenLogIDs[j] == selectedLogID[k])
                    {
                        this._HiddenLogIDs[j] = null;
                    }
                }
            }
            // The list box is rebuilt from the slots before the buttons and the grid are
            // refreshed.
            this.editNonDisplayLogList();

            Utilitiy.EnabledListButton(this.lstNonDisplayLog.Items.Count, this.btnAddList, this.btnDeleteList);

            // ログ表示更新
            this.showLog();
        }
        #endregion

        #region button event (colorDialog)
        /// <summary>
        /// btnColorLogOddLine
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnColorLogOddLine_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // The button shows the picked color at once, before the code is checked.
            this.btnColorLogOddLine.BackColor = Utilitiy.ShowColorDialog(this.btnColorLogOddLine.BackColor);

            // For a color built from ARGB, Color.Name is its hex value, for example 'ff336699'. A
            // name shorter than 8 characters, such as a known color's name like 'Red', returns
            // here with nothing stored. Substring(2, 6) drops the alpha, giving '336699'.
            string color = this.btnColorLogOddLine.BackColor.Name;
            if(color.Length < 8)
            {
                return;
            }
            string colorCode = color.Substring(2, 6);
            // Only a real change sets _IsChangeColor, pushes the code to frmMain, resets the
            // default cell colors and redraws.
            if (!this._ColorLogOddLine.Equals(colorCode))
            {
                this._IsChangeColor = true;
                this._ColorLogOddLine = colorCode;
                this._NeoMain.ColorLogOddLine = this._ColorLogOddLine;
                this._NeoMain.SetDefaultCellColor();
                // ログ表示更新
                this.showLog();
            }
        }

        /// <summary>
        /// btnColorLogEvenLine
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnColorLogEvenLine_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnColorLogEvenLine.BackColor = Utilitiy.ShowColorDialog(this.btnColorLogEvenLine.BackColor);

            string color = this.btnColorLogEvenLine.BackColor.Name;
            if (color.Length < 8)
            {
                return;
            }
            string colorCode = color.Substring(2, 6);
            // Same steps as the odd-line handler, for the even-line color.
            if (!this._ColorLogEvenLine.Equals(colorCode))
            {
                this._IsChangeColor = true;
                this._ColorLogEvenLine = colorCode;
                this._NeoMain.ColorLogEvenLine = this._ColorLogEvenLine;
                this._NeoMain.SetDefaultCellColor();
                // ログ表示更新
                this.showLog();
            }
        }

        /// <summary>
        /// btnColorRetryOk
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnColorRetryOk_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnColorRetryOk.BackColor = Utilitiy.ShowColorDialog(this.btnColorRetryOk.BackColor);

            string color = this.btnColorRetryOk.BackColor.Name;
            if (color.Length < 8)
            {
                return;
            }
            string colorCode = color.Substring(2, 6);
            // Unlike the two line colors, this does not call SetDefaultCellColor. Only frmMain's
            // property changes before the redraw.
            if (!this._ColorRetryOk.Equals(colorCode))
            {
                this._IsChangeColor = true;
                this._ColorRetryOk = colorCode;
                this._NeoMain.ColorRetryOk = this._ColorRetryOk;
                // ログ表示更新
                this.showLog();
            }
        }

        /// <summary>
        /// btnColorRetryNg
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnColorRetryNg_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnColorRetryNg.BackColor = Utilitiy.ShowColorDialog(this.btnColorRetryNg.BackColor);

            string color = this.btnColorRetryNg.BackColor.Name;
            if (color.Length < 8)
            {
                return;
            }
            string colorCode = color.Substring(2, 6);
            // Same steps as the retry-OK handler, for the retry-NG color.
            if (!this._ColorRetryNg.Equals(colorCode))
            {
                this._IsChangeColor = true;
                this._ColorRetryNg = colorCode;
                this._NeoMain.ColorRetryNg = this._ColorRetryNg;
                // ログ表示更新
                this.showLog();
            }
        }

        /// <summary>
        /// btnColorSelectRow
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnColorSelectRow_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.btnColorSelectRow.BackColor = Utilitiy.ShowColorDialog(this.btnColorSelectRow.BackColor);

            string color = this.btnColorSelectRow.BackColor.Name;
            if (color.Length < 8)
            {
                return;
            }
            string colorCode = color.Substring(2, 6);
            // Same steps again for the selected-row color, also without SetDefaultCellColor.
            if (!this._ColorSelectRow.Equals(colorCode))
            {
                this._IsChangeColor = true;
                this._ColorSelectRow = colorCode;
                this._NeoMain.ColorSelectRow = this._ColorSelectRow;
                // ログ表示更新
                this.showLog();
            }
        }
        #endregion

        #region textBox event
        /// <summary>
        /// txtBeginTime
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtBeginTime_Leave(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Valid text is trimmed into _BeginTime. frmMain receives it through btnRange_Click or
            // filterToMain.
            if (this.validateDateTime(this.txtBeginTime))
            {
                this._BeginTime = this.txtBeginTime.Text.Trim();
                return;
            }
            // On invalid text, focus is pulled back to the box after validateDateTime has shown
            // its error.
            this.ActiveControl = this.txtBeginTime;
        }

        /// <summary>
        /// txtEndTime
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtEndTime_Leave(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // End-time twin of the begin handler: valid text is trimmed into _EndTime, invalid
            // text keeps the focus here.
            if (this.validateDateTime(this.txtEndTime))
            {
                this._EndTime = this.txtEndTime.Text.Trim();
                return;
            }
            this.ActiveControl = this.txtEndTime;
        }
        #endregion

        #endregion
    }
}
