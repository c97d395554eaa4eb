/*
 * Shows one scheduled run in a dialog and lets the user move it to a new day, hour and minute. A
 * parameterized constructor stores the run's identity, its times and a settings DataSet. On Load,
 * the first settings row fills the read-only labels, or every input is disabled when that table is
 * empty. The OK button validates the entry with CheckEntry, marks failing controls through
 * errorProvider, and keeps the dialog open through FormClosing while _errorInfoList holds errors.
 * When the values differ from the original time, CheckSaveSettings picks by list type whether
 * SaveSettings writes a change row into the Watch change list and then rebuilds the next-run list.
 */
using System;
using System.Data;
using System.Reflection;

using Privano.Neo.Base.Presentation;
using Privano.Neo.Schedule.Biz;
using static Privano.Neo.Schedule.Biz.Watch;

namespace Privano.Neo.Schedule.UI
{
    /// <summary>
    /// 変更フォームクラスです。
    /// </summary>
    public partial class frmScheduleChange : System.Windows.Forms.Form
    {
        #region フィールド

        /// <summary>
        /// 監視状態画面の種類
        /// </summary>
        private ListType _listtype;

        /// <summary>
        /// スケジュール設定
        /// </summary>
        private DataSet _dsSetting;

        /// <summary>
        /// ユーザ名
        /// </summary>
        private string _userName;

        /// <summary>
        /// ファイル名
        /// </summary>
        private string _fileName;

        /// <summary>
        /// フロー名
        /// </summary>
        private string _flowName;

        /// <summary>
        /// スケジュール名
        /// </summary>
        private string _scheduleName;

        /// <summary>
        /// プロトコル名
        /// </summary>
        private string _protocolName;

        /// <summary>
        /// スケジュール日時
        /// </summary>
        private DateTime _scheduleDateTime;

        /// <summary>
        /// 状態
        /// </summary>
        private string _status;

        /// <summary>
        /// 繰り返し日時
        /// </summary>
        private string _interval;

        /// <summary>
        /// 前回の日時
        /// </summary>
        private DateTime _prevDateTime;

        /// <summary>
        /// 前回のスケジュール日時
        /// </summary>
        private DateTime _prevScheduleDateTime;

        /// <summary>
        /// ヘルプ コンポーネント
        /// </summary>
        protected System.Windows.Forms.HelpProvider _helpProvider;

        /// <summary>
        /// 初期日付
        /// </summary>
        private DateTime DATETIME_INIT;

        /// <summary>
        /// エラー情報リスト
        /// </summary>
        private ErrorList _errorInfoList = new ErrorList();
        #endregion

        #region メソッド

        #region コンストラクタ

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public frmScheduleChange()
        {
            // Must run first so that the designer controls exist before any field or control is
            // touched.
            this.InitializeComponent();

            // 初期日付
            this.DATETIME_INIT = System.DateTime.Parse("1900/01/01 00:00:00");

            // _dsSetting stays null here, so Load and CheckEntry, which both read Tables[0], rely
            // on one of the parameterized constructors having supplied a DataSet.
            this._dsSetting = null;
            this._userName = string.Empty;
            this._fileName = string.Empty;
            this._flowName = string.Empty;
            this._scheduleName = string.Empty;
            this._protocolName = string.Empty;
            this._scheduleDateTime = this.DATETIME_INIT;
            this._status = string.Empty;
            // Both previous times start at the same initial date as DATETIME_INIT; the
            // ten-argument constructor leaves _prevScheduleDateTime at this value.
            this._prevDateTime = System.DateTime.Parse("1900/01/01 00:00:00");
            this._prevScheduleDateTime = System.DateTime.Parse("1900/01/01 00:00:00");
        }

        /// <summary>
        /// 各画面情報コンストラクタ
        /// </summary>
        /// <param name="listtype">監視状態画面の種類</param>
        /// <param name="dsSetting">スケジュール設定情報</param>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザ</param>
        /// <param name="file">ファイル</param>
        /// <param name="flow">フロー</param>
        /// <param name="schedule">スケジュール</param>
        /// <param name="scheduleDateTime">スケジュール日時</param>
        /// <param name="status">状態</param>
        /// <param name="prevDateTime">前回の日時</param>
        public frmScheduleChange(ListType listtype, DataSet dsSetting,
                    string protocol, string user, string file, string flow, string schedule, DateTime scheduleDateTime,
                    string status, DateTime prevDateTime)
            : this()
        {
            // 初期日付
            this.DATETIME_INIT = System.DateTime.Parse("1900/01/01 00:00:00");

            this._listtype = listtype;
            this._dsSetting = dsSetting;

            // Trim is called on every name, so none of these arguments may be null; the trimmed
            // values later act as match keys in the change list.
            this._protocolName = protocol.Trim();
            this._userName = user.Trim();
            this._fileName = file.Trim();
            this._flowName = flow.Trim();
            this._scheduleName = schedule.Trim();

            // _scheduleDateTime is the time being changed: the labels show it, ChangedValues
            // compares against it, and SaveSettings uses it to locate or create the change row.
            this._scheduleDateTime = scheduleDateTime;
            this._status = status;
            this._prevDateTime = prevDateTime;
        }

        /// <summary>
        /// 各画面情報コンストラクタ
        /// </summary>
        /// <param name="listtype">監視状態画面の種類</param>
        /// <param name="dsSetting">スケジュール設定情報</param>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザ</param>
        /// <param name="file">ファイル</param>
        /// <param name="flow">フロー</param>
        /// <param name="schedule">スケジュール</param>
        /// <param name="scheduleDateTime">スケジュール日時</param>
        /// <param name="status">状態</param>
        /// <param name="prevDateTime">前回の日時</param>
        /// <param name="prevScheduleDateTime">前回のスケジュール日時</param>
        public frmScheduleChange(ListType listtype, DataSet dsSetting,
                    string protocol, string user, string file, string flow, string schedule, DateTime scheduleDateTime,
                    string status, DateTime prevDateTime, DateTime prevScheduleDateTime)
            : this()
        {
            // 初期日付
            this.DATETIME_INIT = System.DateTime.Parse("1900/01/01 00:00:00");

            // Same as the ten-argument constructor, but it also records the previous scheduled
            // time, which CheckSaveSettings passes to watch.CheckChangeStatus.
            this._listtype = listtype;
            this._dsSetting = dsSetting;

            this._protocolName = protocol.Trim();
            this._userName = user.Trim();
            this._fileName = file.Trim();
            this._flowName = flow.Trim();
            this._scheduleName = schedule.Trim();

            this._scheduleDateTime = scheduleDateTime;
            this._status = status;
            this._prevDateTime = prevDateTime;
            // _interval is not set by any constructor; SetChangeData copies it from the settings
            // row during Load.
            this._prevScheduleDateTime = prevScheduleDateTime;
        }
        #endregion

        #region イベント

        /// <summary>
        /// 本フォームロードイベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベント引数</param>
        private void frmScheduleChange_Load(object sender, EventArgs e)
        {
            // An empty first table means the selected run has no settings row, so an error is
            // shown and only Cancel stays usable.
            Logging.DebugBegan();
            // スケジュール一覧から選択したスケジュールの情報が無い場合
            if (this._dsSetting.Tables[0].Rows.Count < 1)
            {
                // メッセージ表示
                Common.ShowMessageError(Resources.Statements.MessageOfNotSettingData, this.Text);

                // 無効
                this.SetDisabled();
            }
            else
            {
                // 変更情報初期表示
                this.SetChangeData(this._dsSetting);
            }

            // Focus starts on the date picker, whether or not the inputs were disabled.
            this.ActiveControl = this.dtpChangeDate;

            this._helpProvider = new System.Windows.Forms.HelpProvider();
            // Frame 0 is this method, so its declaring type is this form, and the help resource
            // name is built from this form's namespace.
            Type type = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().DeclaringType;
            string resourceName = $"{type.Namespace}.Resources.{Resources.Statements.HelpIndex}";
            using (System.IO.Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName))
            {
                // The stream is disposed when the using block ends, so SetHelp has to finish
                // reading it inside this call.
                WindowsUtility.SetHelp(this, stream, this._helpProvider);
            }
        }

        /// <summary>
        /// 変更情報初期表示イベント
        /// </summary>
        /// <param name="dsSetting">スケジュール設定情報</param>
        private void SetChangeData(DataSet dsSetting)
        {
            string executedDateTime = string.Empty;

            // The labels keep the original date and time, while the picker and combos start at the
            // same values for the user to edit.
            this.lblChangePrevDate.Text = this._scheduleDateTime.ToString("yyyy/MM/dd");
            this.dtpChangeDate.Value = this._scheduleDateTime;
            this.lblChangePrevHour.Text = this._scheduleDateTime.ToString("HH:mm");
            // Two-digit text such as "07" and "05" for a 07:05 run; ChangedValues later compares
            // the combos against these same formats.
            this.cboChangeHour.Text = this._scheduleDateTime.ToString("HH");
            this.cboChangeMinute.Text = this._scheduleDateTime.ToString("mm");

            BusinessLogics logics = new BusinessLogics();
            // Status and result codes go through BusinessLogics conversion before they are
            // displayed.
            this.lblStatus.Text = logics.ConvertStatus(this._status);
            this.lblSchedule.Text = this._scheduleName;
            this.lblUser.Text = this._userName;
            this.lblFlow.Text = this._flowName;

            // Only the first row of the first table is read; Load has already ensured that at
            // least one row exists.
            DataRow dr = dsSetting.Tables[0].Rows[0];
            DateTime excutedDateTime = (DateTime)dr["ExecutedDateTime"];
            // A value equal to the initial date marks a run that has never executed, so the label
            // is left blank instead of showing that date.
            if (this.DATETIME_INIT == excutedDateTime)
            {
                executedDateTime = string.Empty;
            }
            else
            {
                executedDateTime = excutedDateTime.ToString("yyyy/MM/dd HH:mm");
            }
            this.lblExecutedDateTime.Text = executedDateTime;
            this.lblExecutedResult.Text = logics.ConvertResult(dr["ExecutedResult"].ToString());

            // Kept for SaveSettings, which copies it into column 9 when it inserts a new change
            // row.
            this._interval = dr["Interval"].ToString();

            // Setting the picker value and combo text above may raise ValueChanged or TextChanged,
            // and those handlers enable OK, so OK is turned off again at the end to keep it
            // disabled until the user edits something.
            this.btnOK.Enabled = false;
            this.btnCancel.Enabled = true;
        }

        /// <summary>
        /// 無効にするイベント
        /// </summary>
        private void SetDisabled()
        {
            string executedDateTime = string.Empty;

            this.lblChangePrevDate.Text = "";
            // Every input and label is cleared or disabled, leaving Cancel as the only way out of
            // the dialog.
            this.dtpChangeDate.Enabled = false;
            this.lblChangePrevHour.Text = "";
            this.cboChangeHour.Text = "";
            this.cboChangeHour.Enabled = false;
            this.cboChangeMinute.Text = "";
            this.cboChangeMinute.Enabled = false;

            this.lblStatus.Text = "";
            this.lblSchedule.Text = "";
            this.lblUser.Text = "";
            this.lblFlow.Text = "";
            this.lblExecutedDateTime.Text = "";
            this.lblExecutedResult.Text = "";

            this.btnOK.Enabled = false;
            this.btnCancel.Enabled = true;
        }

        /// <summary>
        /// 値が変更されているかのチェックイベント
        /// </summary>
        /// <returns>チェック結果</returns>
        private bool ChangedValues()
        {
            Logging.DebugBegan();
            // The checks stop at the first difference: picker value, then hour text, then minute
            // text. Only when all three match does the method return false.
            bool bRtn = true;

            // The full picker Value is compared, time part included, against the original schedule
            // time.
            if (this.dtpChangeDate.Value != this._scheduleDateTime)
            {
                return bRtn;
            }

            if (this.cboChangeHour.Text != this._scheduleDateTime.ToString("HH"))
            {
                return bRtn;
            }

            if (this.cboChangeMinute.Text != this._scheduleDateTime.ToString("mm"))
            {
                return bRtn;
            }

            // Reached only when date, hour and minute all match the original, so btnOK_Click skips
            // saving but still closes the dialog with OK.
            bRtn = false;
            return bRtn;
        }

        /// <summary>
        /// エラーチェックイベント
        /// </summary>
        /// <returns>エラーリスト</returns>
        private ErrorList CheckEntry()
        {
            // A fresh list is built on every call; btnOK_Click replaces _errorInfoList with it.
            // One control can collect more than one entry.
            ErrorList errorInfoList = new ErrorList();

            string conponentName = string.Empty;
            string errorType = string.Empty;
            Common common = Common.GetInstance();
            string errorMessage = string.Empty;

            // 時
            string hour = this.cboChangeHour.Text;
            conponentName = "cboChangeHour";
            // Hour must parse as an integer in the range 0 to 23. Empty or non-numeric text, or an
            // out-of-range value, adds an error on cboChangeHour.
            int intCheck = -1;
            if (!int.TryParse(hour, out intCheck))
            {
                // エラー情報セット
                common.MessageID = "10204106";
                errorInfoList.Add(
                    new ErrorInfo(
                        "CheckEntry"
                        , common.GetFixedMessage()
                        , common.MessageID
                        , conponentName
                        , string.Empty
                        , new string[] { conponentName }));
            }
            else
            {
                if ((intCheck < 0) || (intCheck > 23))
                {
                    common.MessageID = "10204106";
                    errorInfoList.Add(
                        new ErrorInfo(
                            "CheckEntry"
                            , common.GetFixedMessage()
                            , common.MessageID
                            , conponentName
                            , string.Empty
                            , new string[] { conponentName }));
                }
            }

            // 分
            string minute = this.cboChangeMinute.Text;
            conponentName = "cboChangeMinute";
            // The minute follows the same rule with the range 0 to 59, reporting on
            // cboChangeMinute; intCheck is reused from the hour check.
            if (!int.TryParse(minute, out intCheck))
            {
                common.MessageID = "10204106";
                errorInfoList.Add(
                    new ErrorInfo(
                        "CheckEntry"
                        , common.GetFixedMessage()
                        , common.MessageID
                        , conponentName
                        , string.Empty
                        , new string[] { conponentName }));
            }
            else
            {
                if ((intCheck < 0) || (intCheck > 59))
                {
                    common.MessageID = "10204106";
                    errorInfoList.Add(
                        new ErrorInfo(
                            "CheckEntry"
                            , common.GetFixedMessage()
                            , common.MessageID
                            , conponentName
                            , string.Empty
                            , new string[] { conponentName }));
                }
            }

            // テキスト（時間）
            DateTime execDate = dtpChangeDate.Value;
            // Builds the new time from the picker's date plus the combo text; with hour "09" and
            // minute "30" the parsed string is the picked day followed by " 09:30".
            bool ret = DateTime.TryParse(execDate.ToString("yyyy/MM/dd") + " " + cboChangeHour.Text + ":" + cboChangeMinute.Text,
                out execDate);

            // A picked day before today is reported on the picker. Otherwise, a time earlier than
            // now is reported on the panel: for example, picking today at 09:59 when it is 10:00
            // marks pnlTime.
            if (ret)
            {
                // 過去の変更できないように
                if (DateTime.Parse(dtpChangeDate.Value.ToString("yyyy/MM/dd")) < DateTime.Parse(DateTime.Now.ToString("yyyy/MM/dd")))
                {
                    conponentName = "dtpChangeDate";
                    common.MessageID = "10204109";

                    errorInfoList.Add(
                       new ErrorInfo(
                           "CheckEntry"
                           , common.GetFixedMessage()
                           , common.MessageID
                           , conponentName
                           , string.Empty
                           , new string[] { conponentName }));

                }
                else if (execDate < DateTime.Now)
                {
                    // The panel holds both combos, so one error mark covers the hour and minute
                    // together.
                    conponentName = "pnlTime";
                    common.MessageID = "10204109";

                    errorInfoList.Add(
                        new ErrorInfo(
                            "CheckEntry"
                            , common.GetFixedMessage()
                            , common.MessageID
                            , conponentName
                            , string.Empty
                            , new string[] { conponentName }));

                }
            }
            else
            {
                conponentName = "dtpChangeDate";
                common.MessageID = "10204106";

                errorInfoList.Add(
                    new ErrorInfo(
                        "CheckEntry"
                        , common.GetFixedMessage()
                        , common.MessageID
                        , conponentName
                        , string.Empty
                        , new string[] { conponentName }));
            }

            // スケジュール情報一覧から
            DataRow dr = this._dsSetting.Tables[0].Rows[0];
            // 起動期間：自
            DateTime dtmStartDateTime = (DateTime)dr[5];
            // 起動期間：至
            DateTime dtmEndDateTime = (DateTime)dr[6];

            string message = string.Empty;
            // 起動期間：自
            string startDate = dtmStartDateTime.ToString(Common.FormatDateTime(Common.StatementsType.Date, dtmStartDateTime));
            // 起動期間：至
            string endDate = string.Empty;
            // An end value equal to the MaxDate resource means the period has no end, and the
            // message shows the UndecidedEnd text instead of a date.
            if (dtmEndDateTime == DateTime.Parse(Resources.Statements.MaxDate))
            {
                endDate = Resources.Statements.UndecidedEnd;
            }
            else
            {
                endDate = dtmEndDateTime.ToString(Common.FormatDateTime(Common.StatementsType.Date, dtmEndDateTime));
            }

            // 末日チェック
            if (DateTime.Parse(dtpChangeDate.Value.ToString("yyyy/MM/dd")) > DateTime.Parse(dtmEndDateTime.ToString("yyyy/MM/dd")))
            {
                // The picked day is later than the end day from column 6. Both sides are reduced
                // to yyyy/MM/dd, so the time of day is ignored, and the message carries the start
                // and end texts.
                conponentName = "dtpChangeDate";

                common.MessageID = "10204202";
                message = common.GetFixedMessage();
                message += common.GetVariableMessage(new string[] { startDate, endDate });

                errorInfoList.Add(
                    new ErrorInfo(
                        "CheckEntry"
                        , message
                        , common.MessageID
                        , conponentName
                        , string.Empty
                        , new string[] { conponentName }));
            }
            // 初日チェック
            if (DateTime.Parse(dtpChangeDate.Value.ToString("yyyy/MM/dd")) < DateTime.Parse(dtmStartDateTime.ToString("yyyy/MM/dd")))
            {
                // The picked day is earlier than the start day from column 5. This check is
                // independent of the end check, so both can be added in the same pass.
                conponentName = "dtpChangeDate";

                common.MessageID = "10204201";
                message = common.GetFixedMessage();
                message += common.GetVariableMessage(new string[] { startDate, endDate });

                errorInfoList.Add(
                    new ErrorInfo(
                        "CheckEntry"
                        , message
                        , common.MessageID
                        , conponentName
                        , string.Empty
                        , new string[] { conponentName }));
            }

            // An empty list means the entry passed every check.
            return errorInfoList;
        }

        /// <summary>
        /// フォームクローズ前イベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベント引数</param>
        private void frmScheduleChange_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            Logging.DebugBegan();
            // The OK button's designer DialogResult is OK, so the form tries to close even when
            // btnOK_Click returned early with errors; this handler cancels that close while
            // _errorInfoList is non-empty.
            if (this.DialogResult != System.Windows.Forms.DialogResult.Cancel)
            {
                // Only closes with a result other than Cancel are blocked, so Cancel always
                // closes; btnCancel_Click also clears the list before it closes.
                if (this._errorInfoList.Count > 0)
                {
                    e.Cancel = true;
                }
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// フォームクローズイベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベント引数</param>
        private void frmScheduleChange_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            Logging.DebugBegan();
            // ヘルプの解放
            if (this._helpProvider != null)
            {
                // The provider is created in Load, so it is released here and set to null, which
                // makes a second pass skip it.
                this._helpProvider.Dispose();
                this._helpProvider = null;
            }
        }

        /// <summary>
        /// 更新ボタンクリックイベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベント引数</param>
        private void btnOK_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // OK is disabled while the checks and the save run, and it is enabled again only on
            // the error path.
            this.Cursor = System.Windows.Forms.Cursors.WaitCursor;
            btnOK.Enabled = false;
            this._errorInfoList.Clear();


            // チェック
            this._errorInfoList = this.CheckEntry();
            // When any error exists, old marks are cleared first, so controls that now pass lose
            // their error icons.
            if (this._errorInfoList.Count > 0)
            {
                this.errorProvider.Clear();

                // エラー情報取得
                for (int i = 0; i < this._errorInfoList.Count; i++)
                {
                    // Each ErrorInfo names the controls it applies to. When a control gets several
                    // errors, the later SetError call replaces the earlier message.
                    foreach (string item in this._errorInfoList[i].ElementNames)
                    {
                        this.SetErrorProvider(item, this._errorInfoList[i].ErrorMessage);
                    }
                }

                // Early return leaves _errorInfoList non-empty, and FormClosing uses that to keep
                // the dialog open after the button's own close attempt.
                btnOK.Enabled = true;
                this.Cursor = System.Windows.Forms.Cursors.Default;
                return;
            }

            // 変更チェック
            if (this.ChangedValues())
            {
                // 次回起動予定一覧に変更情報をセットします。
                this.CheckSaveSettings();
            }

            // エラー情報リストを初期化
            this._errorInfoList.Clear();


            // The list was cleared just above so that FormClosing lets this close go through. The
            // result is OK whether or not anything was saved.
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.Cursor = System.Windows.Forms.Cursors.Default;

            this.Close();
        }

        /// <summary>
        /// チェック者登録チェック
        /// </summary>
        private bool CheckSaveSettings()
        {
            // FlowWatch saves directly. ScheduleWatch saves only if neither of the two status
            // checks returns true. Any other list type saves nothing and returns false.
            bool bRetValue = false;
            Watch watch = new Watch();

            // フロー監視状態画面での処理
            if (this._listtype == ListType.FlowWatch)
            {
                // 次回起動予定一覧に変更情報をセットします。
                bRetValue = this.SaveSettings();
            }
                // スケジュール監視状態画面での処理
            else if (ListType.ScheduleWatch == this._listtype)
            {
                // 次回起動予定一覧に変更情報をセットします。
                if (watch.CheckChangeStatus(this._protocolName, this._flowName, this._userName, this._fileName, this._scheduleName,
                    this._scheduleDateTime, this._prevScheduleDateTime, this._prevDateTime, DateTime.MaxValue))
                {
                    // A true result from watch.CheckChangeStatus returns at once without calling
                    // SaveSettings; DateTime.MaxValue fills its last argument.
                    return true;
                }
                else
                {
                    // A second check through Utility; a true result likewise returns without
                    // saving.
                    Utility utility = new Utility();
                    if (utility.CheckChangeScheduleDateTime(this._listtype, this._protocolName, this._flowName,
                        this._userName, this._fileName, this._scheduleName, this._scheduleDateTime, this._prevDateTime, this._status))
                    {
                        return true;

                    }

                    // Reached only when both checks returned false.
                    bRetValue = this.SaveSettings();
                }
            }

            // The result is ignored by btnOK_Click, which closes with OK in either case.
            return bRetValue;
        }

        /// <summary>
        /// 設定情報をセットします。
        /// </summary>
        private bool SaveSettings()
        {
            // The method first decides whether a matching row already exists in the change list.
            // It then either updates or removes that row, or appends a new one, writes the list
            // back, logs the change and rebuilds the next-run list.
            bool bRetValue = false;
            Watch watch = new Watch();

            BusinessLogics logics = new BusinessLogics();

            // 監視状態コンポーネント「次回起動予定一覧」の新しいインスタンスを生成
            DataSet dsLis = watch.InitialChangeList();
            // 監視状態コンポーネント「次回起動予定一覧」を取得
            if (!watch.GetChangeList(dsLis) || dsLis.Tables[0].Rows.Count < 1)
            {
                // A failed read or an empty list is treated as no match, and a new row is appended
                // to dsLis below.
                bRetValue = false;
            }
            else
            {
                System.Data.DataTable dtNextList = dsLis.Tables[0];
                // The filter matches on protocol, user, file, flow and schedule, with
                // ChangeDateTime equal to the original schedule time and ScheduleDateTime equal to
                // _prevDateTime; QualifyWhereCondition fills in the placeholders from the array.
                string Select = "Protocol = '{0}' AND User = '{1}' AND File = '{2}'" +
                    "AND Flow = '{3}' AND Schedule = '{4}' AND ChangeDateTime = '{5}' AND ScheduleDateTime = '{6}'";
                string datetime = this._scheduleDateTime.ToString("yyyy/MM/dd HH:mm:ss");
                string keys = Privano.Neo.Utility.QualifyWhereCondition(Select, new string[] { this._protocolName, this._userName, this._fileName, this._flowName, this._scheduleName, datetime, this._prevDateTime.ToString() });
                // Any matching row sets bRetValue, which picks the update path below.
                if (dtNextList.Select(keys).Length != 0)
                {
                    bRetValue = true;
                }
                else
                {
                    bRetValue = false;
                }
            }

            // 実行日
            DateTime scheduleDate = this.dtpChangeDate.Value;
            // 変更した日付
            // 実行日、時、分をDate型に変換する。
            DateTime.TryParse(scheduleDate.ToString("yyyy/MM/dd") + " "
                            + this.cboChangeHour.Text + ":"
                            + this.cboChangeMinute.Text, out scheduleDate);

            // The new time was parsed just above; CheckEntry has already confirmed that this
            // string parses, so scheduleDate is not left at its default.
            if (bRetValue)
            {
                DataTable dtSetting = dsLis.Tables[0];
                foreach (System.Data.DataRow drNext in dtSetting.Rows)
                {
                    // The loop finds the matching row again by column position: 0 to 4 are the
                    // names, 7 is the current change time and 5 is the previous time.
                    if (drNext[0].ToString() == this._protocolName
                        && drNext[1].ToString() == this._flowName
                        && drNext[2].ToString() == this._userName
                        && drNext[3].ToString() == this._fileName
                        && drNext[4].ToString() == this._scheduleName
                        && (DateTime)drNext[7] == this._scheduleDateTime
                        && (DateTime)drNext[5] == this._prevDateTime)
                    {
                        // When the new time equals the row's column 5 time, the row is deleted
                        // instead of updated, and the loop stops.
                        if ((DateTime)drNext[5] == scheduleDate)
                        {
                            // 変更と次回実行日の情報がかぶった場合は次回リストから削除する
                            drNext.Delete();
                            break;
                        }
                        // Otherwise only the change time in column 7 moves to the new value; for
                        // example, 09:30 becomes 11:00.
                        drNext[7] = scheduleDate;
                        break;
                    }
                }
            }
            else
            {
                // 監視状態コンポーネント「次回起動予定一覧」に新しい行を挿入後、変更した情報をセットします。
                System.Data.DataRow dr = dsLis.Tables[0].NewRow();
                // Columns 0 to 4 hold protocol, flow, user, file and schedule in that order,
                // matching the comparisons in the update loop above.
                dr[0] = this._protocolName;
                dr[1] = this._flowName;
                dr[2] = this._userName;
                dr[3] = this._fileName;
                dr[4] = this._scheduleName;
                dr[5] = this._scheduleDateTime;
                // The new row records the original time in column 5, the text "Change" in column
                // 6, the new time in column 7, false in column 8 and the stored interval in column
                // 9.
                dr[6] = "Change";
                dr[7] = scheduleDate;
                dr[8] = false;
                dr[9] = this._interval;

                // The edited list, whether updated, with a deleted row or with an appended one, is
                // written back by SetChangeList on the next line.
                dsLis.Tables[0].Rows.Add(dr);
            }

            // 監視状態コンポーネント「次回起動予定一覧」を編集
            watch.SetChangeList(dsLis);


            // The flow name for the log message is looked up from the flow, user and file names.
            string flowName = logics.GetFlowName(this._flowName, this._userName, this._fileName);

            // Logs the flow, the schedule, and the old and new times, each formatted with
            // Common.FormatDateTime.
            BusinessLogics.PutInfo("30101551", new string[]{
					flowName,
					this._scheduleName,
					this._scheduleDateTime.ToString(Common.FormatDateTime(Common.StatementsType.DateTime,this._scheduleDateTime)),
					scheduleDate.ToString(Common.FormatDateTime(Common.StatementsType.DateTime,scheduleDate))});

            // 監視状態コンポーネント「次回起動予定一覧」の新しいインスタンスを生成
            DataSet dsMonitoring = watch.InitialNextList();

            // 監視状態コンポーネント「次回起動予定一覧」にテーブル結合し、取得
            watch.MakeNextList(dsMonitoring);

            // 監視状態コンポーネント「次回起動予定一覧」を編集
            return watch.SetNextList(dsMonitoring);
        }

        /// <summary>
        /// キャンセルボタンクリックイベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベント引数</param>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Clearing the list before Close keeps FormClosing from blocking the close, even after
            // a failed OK attempt.
            this._errorInfoList.Clear();
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;

            this.Close();
        }

        /// <summary>
        /// 分変更時イベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベント引数</param>
        private void cboChangeMinute_TextChanged(object sender, EventArgs e)
        {
            // Any edit of the minute enables OK; the value is validated only when OK is clicked.
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// 時変更時イベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベント引数</param>
        private void cboChangeHour_TextChanged(object sender, EventArgs e)
        {
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// 日変更時イベント
        /// </summary>
        /// <param name="sender">イベント発行元</param>
        /// <param name="e">イベント引数</param>
        private void dtpChangeDate_ValueChanged(object sender, EventArgs e)
        {
            this.btnOK.Enabled = true;
        }

        /// <summary>
        /// エラープロバイダ設定イベント
        /// </summary>
        /// <param name="elementName">コンポーネントエレメント名</param>
        /// <param name="errorMessage">エラーメッセージ</param>
        private void SetErrorProvider(string elementName, string errorMessage)
        {
            Logging.DebugBegan();
            string conponentName = elementName;

            try
            {
                // Control names from CheckEntry, such as pnlTime and cboChangeHour, are resolved
                // to controls here; a name that finds no control is skipped.
                System.Windows.Forms.Control control = Privano.Neo.UI.Utilitiy.FindControl(this, conponentName);
                if (control != null)
                {
                    this.errorProvider.SetError(control, errorMessage);
                }
            }
            catch (Exception ex)
            {
                // Exceptions are logged and swallowed, so btnOK_Click goes on marking the
                // remaining errors.
                Logging.DebugException(ex);
            }
        }
        #endregion

        /// <summary>
        /// 時コンボボックスの値が変更されたときのイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboChangeHour_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Enables OK when a new hour is chosen, in addition to the TextChanged handler.
            this.btnOK.Enabled = true;
        }
        /// <summary>
        /// Enables OK when a new minute is chosen, in addition to the TextChanged handler.
        /// </summary>
        private void cboChangeMinute_SelectedIndexChanged(object sender, EventArgs e)
        {
            this.btnOK.Enabled = true;
        }

        #endregion
    }
}
