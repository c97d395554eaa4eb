/*
 * Edits one schedule setting in a dialog, either creating it (Mode "New") or loading a stored one
 * by protocol, user, file, flow and schedule name (Mode "Edit"). Load fetches the working entity
 * through _Setting, keeps a baseline in _OriginalEntity and passes the entity to the base class's
 * bindProperties, after which the interval buttons, combo boxes and list boxes edit it. The add
 * and delete handlers change the DataTables behind the day, date and time lists, call
 * updateProperty after each change, and disable the add buttons once a list holds 24 rows. OK
 * compares the entity with the baseline, lets the user back out when unexecuted change-list rows
 * exist for this schedule, saves, and either hands the returned errors to setError or closes with
 * OK or Cancel. The parameterised constructor is the one that creates _Setting and _Entity, and
 * Load and every list handler use both.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Base.Presentation.Controls;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Schedule.Biz.Entities;
using Privano.Neo.Schedule.UI.Resources;
using Privano.Neo.UI;

namespace Privano.Neo.Schedule.UI
{
    /// <summary>
    /// ダウンロードのスケジュール　設定の追加・編集画面（フォーム）
    /// </summary>
    public partial class frmScheduleSettings : frmBindingBase
    {
        #region プロパティ

        /// <summary>
        /// 編集モードを指定します。
        /// </summary>
        public string Mode
        {
            get { return _Mode; }
            set { _Mode = value; }
        }

        /// <summary>
        /// ユーザー名
        /// </summary>
        [Browsable(false)]
        public string User
        {
            get { return _User; }
            set { _User = value; }
        }

        /// <summary>
        /// フロー名
        /// </summary>
        [Browsable(false)]
        public string Flow
        {
            // After a save without errors, btnOK_Click replaces this value with Statements.JxBox
            // when the file name is "box", so callers read the flow name from here after the
            // dialog closes.
            get { return _Flow; }
            set { _Flow = value; }
        }

        /// <summary>
        /// スケジュール
        /// </summary>
        [Browsable(false)]
        public string Schedule
        {
            // After a save, btnOK_Click copies the trimmed schedule text box into this field, so a
            // caller reads the name the user entered from here.
            get { return _Schedule; }
            set { _Schedule = value; }
        }

        #endregion プロパティ

        #region フィールド

        /// <summary>
        /// Starts as "New" and is compared with the literals "New" and "Edit" in Load,
        /// isDataDifferent and btnOK_Click; any other value makes Load create no entity.
        /// </summary>
        private string _Mode;
        private string _User;
        private string _Flow;
        private string _Schedule;

        /// <summary>
        /// Performs New, Edit, Copy, IsDifferent and Save on the entities; only the parameterised
        /// constructor creates it, and FormClosed clears it.
        /// </summary>
        private Setting _Setting;
        /// <summary>
        /// The working entity bound to the controls and cast by the list handlers; Load sets it to
        /// null and closes the form when Edit finds no stored row.
        /// </summary>
        private SettingEntities _Entity;
        /// <summary>
        /// Baseline for isDataDifferent: a Copy of the loaded entity in Edit mode, or a second New
        /// entity built from the same keys in New mode.
        /// </summary>
        private SettingEntities _OriginalEntity;
        /// <summary>
        /// These keys are trimmed in the constructor and, together with _Schedule, select the
        /// setting to edit and the matching change-list rows.
        /// </summary>
        private string _Protocol;
        private string _File;
        /// <summary>
        /// Together with _Protocol, decides whether the error-settings and receive-server group
        /// boxes are enabled.
        /// </summary>
        private Common.FlowType _Type;

        /// <summary>
        /// Replaced by the result of each Save; a non-empty list keeps the dialog open unless one
        /// of its entries names Write, Read or License.
        /// </summary>
        private ErrorList _errorInfoList;

        /// <summary>
        /// Created in Load to attach the embedded help and disposed in FormClosed.
        /// </summary>
        protected HelpProvider _helpProvider;
        /// <summary>
        /// Wraps tabControl so that Load can hide the tab at index 1, the option page, for some
        /// protocols.
        /// </summary>
        private TabPageController _TabPageController;

        #endregion フィールド

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmScheduleSettings()
        {
            // Must run first: the TabPageController created below takes tabControl, which holds
            // null until InitializeComponent assigns it.
            InitializeComponent();

            // モードを初期化する
            _Mode = "New"; // "New" Or "Edit"

            // Empty strings instead of null let the Equals calls on _Protocol and _File run even
            // when only this constructor is used.
            _Protocol = string.Empty;
            _User = string.Empty;
            _File = string.Empty;
            _Flow = string.Empty;
            _Type = Common.FlowType.Normal;
            _Schedule = string.Empty;

            _errorInfoList = new ErrorList();
            _TabPageController = new TabPageController(tabControl);
        }
        /// <summary>
        /// Chains to the parameterless constructor for control setup, then creates the Setting and
        /// entity and stores the keys; every string argument must be non-null because Trim is
        /// called on each.
        /// </summary>
        public frmScheduleSettings(string mode, string protocol, string userName, string fileName, string flowName, Common.FlowType flowType,  string scheduleName)
            : this()
        {

            this._Setting = new Setting();
            this._Entity = new SettingEntities();

            // The mode is kept untrimmed, so it has to match "New" or "Edit" exactly.
            this._Mode = mode;
            this._Protocol = protocol.Trim();
            this._User = userName.Trim();
            this._File = fileName.Trim();
            this._Flow = flowName.Trim();
            this._Type = flowType;
            this._Schedule = scheduleName.Trim();
            
        }

        #region メソッド

        /// <summary>
        /// コントロールの表示を切り替えます
        /// </summary>
        private void IntervalCheckedChanged()
        {
            Logging.DebugBegan();
            try
            {
                // At most one of the weekly, monthly and specified-date panels is enabled, chosen
                // by the checked interval button; Daily and EndMonth disable all three, and if no
                // button is checked the panels keep their state.
                if (rdoIntervalDaily.Checked)
                {
                    pnlWeekly.Enabled = false;
                    pnlMonthly.Enabled = false;
                    pnlDate.Enabled = false;
                }
                else if (rdoIntervalWeekly.Checked)
                {
                    pnlWeekly.Enabled = true;
                    pnlMonthly.Enabled = false;
                    pnlDate.Enabled = false;
                }
                else if (rdoIntervalMonthly.Checked)
                {
                    pnlWeekly.Enabled = false;
                    pnlMonthly.Enabled = true;
                    pnlDate.Enabled = false;
                }
                else if (rdoIntervalEndMonth.Checked)
                {
                    pnlWeekly.Enabled = false;
                    pnlMonthly.Enabled = false;
                    pnlDate.Enabled = false;
                }
                else if (rdoIntervalDate.Checked)
                {
                    pnlWeekly.Enabled = false;
                    pnlMonthly.Enabled = false;
                    pnlDate.Enabled = true;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 実行日(日)コンボボックスの変更を処理を行います。
        /// </summary>
        private void ExecutionDayChanged()
        {
            Logging.DebugBegan();

            bool exeDayValidate = false;

            // The text has to be numeric and between 1 and 31: "31" enables Add, while "32" or an
            // empty text leaves it disabled.
            string exeDay = cboExecutionDay.Text.Trim();
            if (Common.IsNumeric(exeDay))
            {
                int intExeDay = Common.TryParseInt(exeDay);
                if (intExeDay >= 1 && intExeDay <= 31)
                {
                    exeDayValidate = true;
                }
            }

            // The row count overrides a valid day, so with 24 rows Add stays disabled; the cast
            // needs the list's DataSource to be a DataTable, as every list handler here assumes.
            if (((DataTable)lstExecutionDay.DataSource).Rows.Count >= 24)
            {
                // 24個は最大登録件数
                exeDayValidate = false;
            }

            btnExecutionDayAdd.Enabled = exeDayValidate;
        }

        /// <summary>
        /// 実行時刻(時,分)コンボボックスの変更を処理を行います。
        /// </summary>
        private void ExecutionTimeChanged()
        {
            Logging.DebugBegan();

            bool existExecutionHour = false;
            bool existExecutionMin = false;

            // The hour must parse to 0 through 23 and the minute to 0 through 59; "07" with "30"
            // enables Add, "07" with an empty minute does not.
            string exeHour = cboExecutionTimeHour.Text.Trim();
            if (Common.IsNumeric(exeHour))
            {
                int intExeHour = Common.TryParseInt(exeHour);
                if (intExeHour >= 0 && intExeHour <= 23)
                {
                    existExecutionHour = true;
                }
            }

            var exeMin = cboExecutionTimeMinute.Text.Trim();
            if (Common.IsNumeric(exeMin))
            {
                int intExeMin = Common.TryParseInt(exeMin);
                if (intExeMin >= 0 && intExeMin <= 59)
                {
                    existExecutionMin = true;
                }
            }

            bool isExecution = false;
            // The non-short-circuit & on two plain flags gives the same result as && here.
            isExecution = existExecutionHour & existExecutionMin;

            // As with the day list, 24 rows keep Add disabled even for a valid time.
            if (((DataTable)lstExecutionTime.DataSource).Rows.Count >= 24)
            {
                // 24個は最大登録件数
                isExecution = false;
            }

            btnExecutionTimeAdd.Enabled = isExecution;
        }


        /// <summary>
        /// 送信時エラー設定のコントロール制御を行います
        /// </summary>
        /// <param name="flowType"></param>
        private void SetControlErrorSettings(Common.FlowType flowType)
        {
            try
            {
                // For Mod flows only the start option is selectable and it is forced on; for
                // SendReceiveFlow both options are enabled and the current choice is kept; any
                // other flow type leaves both buttons unchanged.
                if (flowType == Common.FlowType.Mod)
                {
                    rdoErrorSettingsStart.Enabled = true;
                    rdoErrorSettingsStart.Checked = true;
                    rdoErrorSettingsForce.Enabled = false;
                }
                else if (flowType == Common.FlowType.SendReceiveFlow)
                {
                    rdoErrorSettingsStart.Enabled = true;
                    rdoErrorSettingsForce.Enabled = true;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

        }
        /// <summary>
        /// プロパティの値が変更されているかどうかを判定します。
        /// </summary>
        /// <returns>変更されている場合はTrue、そうでない場合はFalse</returns>
        protected override bool isDataDifferent()
        {
            // New mode reports no difference, which is why btnOK_Click saves new settings through
            // its own New branch without consulting the change list.
            if (this._Mode == "New")
            {
                return false;
            }
            _Entity.Prepare();
            return _Setting.IsDifferent(_Entity, _OriginalEntity);
        }
        private DataRow[] IsExistChangeData()
        {
            // Stays null when GetChangeList returns false; otherwise holds the rows of the first
            // table whose five keys match this schedule and whose IsExecute is the string "false".
            DataRow[] drs = null;

            Watch w = new Watch();
            DataSet ds = w.InitialChangeList();
            
            if (w.GetChangeList(ds))
            {
                DataTable dt = ds.Tables[0];
                // _Schedule is still the constructor value at this point, because btnOK_Click
                // copies the text box into it only after saving.
                string criteria = Privano.Neo.Utility.QualifyWhereCondition("Protocol = '{0}' AND Flow = '{1}' AND User = '{2}' AND File = '{3}' AND Schedule = '{4}' AND IsExecute = '{5}'", new string[] { this._Protocol, this._Flow, this._User, this._File, this._Schedule, "false"});
                drs = dt.Select(criteria);
            }
            return drs;
        }

        #endregion メソッド

        #region イベント

        /// <summary>
        /// フォームが表示される前に発生します。
        /// </summary>
        private void frmScheduleSettings_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            try
            {
                // ヘルプファイルの設定
                _helpProvider = new HelpProvider();
                // 体系名と名前空間の取得
                Type type = new StackTrace().GetFrame(0).GetMethod().DeclaringType;
                // Frame 0 is this method, so the namespace is this form's namespace, and the help
                // stream is looked up as that namespace plus ".Resources." plus the help index
                // name.
                string helpFileName = string.Format("{0}.Resources.{1}",
                    type.Namespace, Statements.HelpIndex);
                // リソースの取得
                using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(helpFileName))
                {
                    // ヘルプファイルを使用可能に
                    WindowsUtility.SetHelp(this, stream, _helpProvider);
                }
                // Edit mode locks the schedule name, loads the stored setting, and closes the form
                // immediately when no row comes back.
                if (this._Mode == "Edit")
                {
                    // スケジュール名の編集はできない
                    this.txtSchedule.Enabled = false;

                    _Entity = (SettingEntities)_Setting.Edit(_Protocol, _User, _File, _Flow, _Schedule);

                    DataSet ds = (DataSet)_Entity.GetSource();
                    // The short-circuit || keeps Tables[0] from being read when the source is
                    // null.
                    if (ds == null || ds.Tables[0].Rows.Count < 1)
                    {
                        _Entity = null;
                        this.Close();
                        return;
                    }
                    // This copy of the freshly loaded entity becomes the baseline that
                    // isDataDifferent compares against.
                    _OriginalEntity = _Setting.Copy(_Entity);
                }
                else if (this._Mode.Equals("New"))
                {
                    // スケジュール名の編集は可能
                    this.txtSchedule.Enabled = true;

                    // Two separate entities are built from the same keys, one to edit and one as
                    // the baseline.
                    _Entity = (SettingEntities)_Setting.New(_Protocol, _User, _File, _Flow);
                    _OriginalEntity = (SettingEntities)_Setting.New(_Protocol, _User, _File, _Flow);
                }
                // Binding comes after the entity exists, and IntervalCheckedChanged runs after
                // binding so the panels match whichever interval button is checked at that point.
                base.bindProperties(_Entity);
                IntervalCheckedChanged();

                this.grpErrorSettings.Enabled = Utilitiy.EnabledErrorSettings(_Type, _Protocol);
                this.grpReceiveServerType.Enabled = Utilitiy.EnabledReceiveServerSettings(_Type, _Protocol);

                // Hides the option tab for the ASNX0101 protocol and for a protocol string of
                // "None".
                if (_Protocol.Equals(Common.Protocol.ASNX0101.ToString()) || _Protocol.Equals("None"))
                    _TabPageController.ChangeTabPageVisible(1, false);

                this.ActiveControl = this.txtSchedule;
                this.txtSchedule.Focus();

                // A stored end date equal to this fixed sentinel means "no end"; checking chkEnd
                // hides the picker through chkEnd_CheckedChanged, which writes the same value
                // back.
                DateTime minDateTime = DateTime.Parse("9000-12-31T00:00:00");
                if (dtpPeriodEnd.Value == minDateTime)
                {
                    chkEnd.Checked = true;
                }
            }
            catch (Exception ex)
            {
                // Errors while loading are logged and reported under a fixed message code, and the
                // form stays open.
                Logging.DebugException(ex);
                Utility.PutError("10202320", new string[] { ex.Message });
            }
        }

        /// <summary>
        /// 「×」ボタンを押下した際に発生します。
        /// </summary>
        protected override void frm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // When the base handler leaves closingConfirmation at Yes, the close runs btnOK_Click,
            // so the changes are saved as if OK had been pressed.
            base.frm_FormClosing(sender, e);

            if (base.closingConfirmation == DialogResult.Yes)
            {
                btnOK_Click(btnOK, new EventArgs());
            }

        }

        /// <summary>
        /// フォームが閉じられた際に発生します。
        /// </summary>
        private void frmScheduleSettings_FormClosed(object sender, FormClosedEventArgs e)
        {
            Logging.DebugBegan();
            try
            {
                // References to the entities and Setting are dropped before the base closed
                // handler runs; the help provider is disposed last.
                if (_Entity != null) 
                {
                    _Entity = null;
                }
                if (_OriginalEntity != null)
                {
                    _OriginalEntity = null;
                }
                if (_Setting != null)
                {
                    _Setting = null;
                }

                base.frm_FormClosed(sender, e);

                // ヘルプを非表示にする
                if (_helpProvider != null)
                {
                    _helpProvider.Dispose();
                    _helpProvider = null;
                }

            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                Utility.PutError("10202320", new string[] { ex.Message });
            }
        }

        #region [実行間隔]

        /// <summary>
        /// 実行間隔(毎日)ラジオボタンの変更を処理を行います。
        /// </summary>
        private void rdoIntervalDaily_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // All five interval handlers call the same method, which reads the state of every
            // button rather than the sender's, so a call from either the button losing the check
            // or the one gaining it applies the same rule.
            IntervalCheckedChanged();
        }

        /// <summary>
        /// 実行間隔(毎週)ラジオボタンの変更を処理を行います。
        /// </summary>
        private void rdoIntervalWeekly_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            IntervalCheckedChanged();
        }

        /// <summary>
        /// 実行間隔(毎月)ラジオボタンの変更を処理を行います。
        /// </summary>
        private void rdoIntervalMonthly_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            IntervalCheckedChanged();
        }

        /// <summary>
        /// 実行間隔(月末)ラジオボタンの変更を処理を行います。
        /// </summary>
        private void rdoIntervalEndMonth_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            IntervalCheckedChanged();
        }

        /// <summary>
        /// 実行間隔(日付)ラジオボタンの変更を処理を行います。
        /// </summary>
        private void rdoIntervalDate_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            IntervalCheckedChanged();
        }

        #endregion [実行間隔]

        #region [実行時間]

        /// <summary>
        /// 実行時刻の終了制限(指定無し)チェックボックスの変更を処理を行います。
        /// </summary>
        private void chkEnd_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Checking hides the picker and stores the sentinel as the end date; unchecking shows
            // it and sets it to today at midnight, built by formatting Now and parsing the text
            // back.
            DateTime minDateTime = DateTime.Parse("9000-12-31T00:00:00");
            dtpPeriodEnd.Visible = !chkEnd.Checked;

            if (!chkEnd.Checked)
            {
                // チェックを外したときは現在日付
                dtpPeriodEnd.Value = DateTime.Parse(DateTime.Now.ToString("yyyy-MM-ddT00:00:00"));
            }
            else
            {
                // チェックを入れたときは最大日付を表示
                dtpPeriodEnd.Value = minDateTime;
            }
        }

        /// <summary>
        /// 実行日(日)追加ボタンのクリックを処理を行います。
        /// </summary>
        private void btnExecutionDayAdd_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The text only has to parse as an int here; the 1 to 31 range is enforced by
            // ExecutionDayChanged, which keeps Add disabled outside it.
            if (string.IsNullOrEmpty(cboExecutionDay.Text))
            {
                return;
            }
            int exeDay;
            if (!int.TryParse(cboExecutionDay.Text, out exeDay))
            {
                return;
            }

            Cursor = Cursors.WaitCursor;
            // 実行日
            string sExeDay = string.Format("{0:00}", exeDay);
            DataTable dt = (DataTable)lstExecutionDay.DataSource;

            // The day is zero-padded to two digits before this check, so typing 5 gives "05" and
            // matches an existing "05" row; a duplicate only shows a warning and leaves the list
            // unchanged.
            foreach (DataRow drCheck in dt.Rows)
            {
                if (drCheck[0].ToString().Equals(sExeDay))
                {
                    Cursor = Cursors.Default;
                    Common.ShowMessageWarn(Statements.MessageOfDataAdded, Text);
                    return;
                }
            }

            // リストへ追加
            ((SettingEntities)_Entity).AddListData(dt, sExeDay);
            // Every list change in this form is followed by updateProperty with the matching
            // property name, as the delete handlers also do.
            base.updateProperty(lstExecutionDay, "ExecutionDay");
            // 追加項目を選択
            Utilitiy.SetListBoxSelectedIndex(lstExecutionDay, sExeDay);
            // 件数チェック
            if (dt.Rows.Count >= 24)
            {
                // Reaching 24 rows disables Add straight away instead of waiting for the next
                // combo change.
                btnExecutionDayAdd.Enabled = false;
            }

            Cursor = Cursors.Default;
        }

        /// <summary>
        /// 実行日(日)削除ボタンのクリックを処理を行います。
        /// </summary>
        private void btnExecutionDayDelete_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            DataRowView drView;
            // The selected values are collected first and only then removed, because deleting rows
            // changes SelectedItems while it is being read.
            ArrayList arrayList = new ArrayList();

            // 選択
            for (int i = 0; i < lstExecutionDay.SelectedItems.Count; i++)
            {
                drView = (DataRowView)lstExecutionDay.SelectedItems[i];
                arrayList.Add(drView[0].ToString());
            }
            // 削除
            for (int i = 0; i < arrayList.Count; i++)
            {
                ((SettingEntities)_Entity).RemoveListData((DataTable)lstExecutionDay.DataSource, arrayList[i].ToString());
            }
            base.updateProperty(lstExecutionDay, "ExecutionDay");
            // 件数チェック
            if (((DataTable)lstExecutionDay.DataSource).Rows.Count < 24)
            {
                // Dropping below 24 rows re-enables Add without re-checking the combo text.
                btnExecutionDayAdd.Enabled = true;
            }
        }

        /// <summary>
        /// 日付追加ボタンのクリックを処理を行います。
        /// </summary>
        private void btnSpecifiedDateAdd_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            Cursor = Cursors.WaitCursor;
            // 実行日
            string sExeYMD = this.dtpSpecifiedDate.Value.ToString("yyyy/MM/dd");
            DataTable dt = (DataTable)lstSpecifiedDate.DataSource;
            // The count is checked before the duplicate test, so with 24 rows an error is shown
            // and Add is disabled even for a date already in the list.
            if (dt.Rows.Count >= 24)
            {
                Cursor = Cursors.Default;
                Common.ShowMessageError(string.Format(Statements.MessageOfMaxListCount, 24), this.Text);
                btnSpecifiedDateAdd.Enabled = false;
                return;
            }

            foreach (DataRow drCheck in dt.Rows)
            {
                if (drCheck[0].ToString().Equals(sExeYMD))
                {
                    Cursor = Cursors.Default;
                    Common.ShowMessageWarn(Statements.MessageOfDataAdded, Text);
                    return;
                }
            }
            // リストへ追加
            ((SettingEntities)_Entity).AddListData(dt, sExeYMD);
            base.updateProperty(lstSpecifiedDate, "SpecifiedDate");
            // 追加項目を選択
            Utilitiy.SetListBoxSelectedIndex(lstSpecifiedDate, sExeYMD);
            // 件数チェック
            if (dt.Rows.Count >= 24)
            {
                btnSpecifiedDateAdd.Enabled = false;
            }
            Cursor = Cursors.Default;
        }

        /// <summary>
        /// 日付削除ボタンのクリックを処理を行います。
        /// </summary>
        private void btnSpecifiedDateDelete_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            DataRowView drView;
            ArrayList arrayList = new ArrayList();

            // 選択
            for (int i = 0; i < lstSpecifiedDate.SelectedItems.Count; i++)
            {
                drView = (DataRowView)lstSpecifiedDate.SelectedItems[i];
                arrayList.Add(drView[0].ToString());
            }
            // 削除
            for (int i = 0; i < arrayList.Count; i++)
            {
                ((SettingEntities)_Entity).RemoveListData((DataTable)lstSpecifiedDate.DataSource, arrayList[i].ToString());
            }
            base.updateProperty(lstSpecifiedDate, "SpecifiedDate");
            // 件数チェック
            if (((DataTable)lstSpecifiedDate.DataSource).Rows.Count < 24)
            {
                btnSpecifiedDateAdd.Enabled = true;
            }
        }

        /// <summary>
        /// 実行時刻の追加ボタンのクリックを処理を行います。
        /// </summary>
        private void btnExecutionTimeAdd_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            if (string.IsNullOrEmpty(cboExecutionTimeHour.Text))
            {
                return;
            }
            if (string.IsNullOrEmpty(cboExecutionTimeMinute.Text))
            {
                return;
            }
            int exeHour;
            if (!int.TryParse(cboExecutionTimeHour.Text, out exeHour))
            {
                return;
            }
            int exeMinute;
            if (!int.TryParse(cboExecutionTimeMinute.Text, out exeMinute))
            {
                return;
            }

            Cursor = Cursors.WaitCursor;

            // 時刻を作成
            string executionTime = string.Format("{0:00}:{1:00}", exeHour, exeMinute);
            // Hour and minute are zero-padded, e.g. 7 and 5 give "07:05", so equal times always
            // compare equal as strings in the duplicate test below.
            DataTable dt = (DataTable)lstExecutionTime.DataSource;
            // The 24-row limit is checked again here because Add can be clicked while the button
            // is still enabled from before.
            if (dt.Rows.Count >= 24)
            {
                Common.ShowMessageError(string.Format(Statements.MessageOfMaxListCount, 24), this.Text);
                btnExecutionTimeAdd.Enabled = false;
                return;
            }

            foreach (DataRow drCheck in dt.Rows)
            {
                if (drCheck[0].ToString().Equals(executionTime))
                {
                    Cursor = Cursors.Default;
                    Common.ShowMessageWarn(Statements.MessageOfDataAdded, Text);
                    return;
                }
            }

            // リストへ追加
            ((SettingEntities)_Entity).AddListData(dt, executionTime);
            base.updateProperty(lstExecutionTime, "ExecutionTime");
            // 追加項目を選択
            Utilitiy.SetListBoxSelectedIndex(lstExecutionTime, executionTime);
            // 件数チェック
            if (dt.Rows.Count >= 24)
            {
                btnExecutionTimeAdd.Enabled = false;
            }

            Cursor = Cursors.Default;
        }

        /// <summary>
        /// 実行時刻の削除ボタンのクリックを処理を行います。
        /// </summary>
        private void btnExecutionTimeDelete_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            DataRowView drView;
            ArrayList arrayList = new ArrayList();

            // 選択
            for (int i = 0; i < lstExecutionTime.SelectedItems.Count; i++)
            {
                drView = (DataRowView)lstExecutionTime.SelectedItems[i];
                arrayList.Add(drView[0].ToString());
            }
            // 削除
            for (int i = 0; i < arrayList.Count; i++)
            {
                ((SettingEntities)_Entity).RemoveListData((DataTable)lstExecutionTime.DataSource, arrayList[i].ToString());
            }
            base.updateProperty(lstExecutionTime, "ExecutionTime");
            // 件数チェック
            if (((DataTable)lstExecutionTime.DataSource).Rows.Count < 24)
            {
                btnExecutionTimeAdd.Enabled = true;
            }
        }

        #endregion [実行時刻]

        #region [ボタン]

        /// <summary>
        /// 「OK」ボタンがクリックされた場合の処理を行います。
        /// </summary>
        private void btnOK_Click(object sender, System.EventArgs e)
        {
            Logging.DebugBegan();
            // DialogResult starts at None so that a save that returns errors leaves the dialog
            // open.
            this.DialogResult = DialogResult.None;
            try
            {
                Cursor = Cursors.WaitCursor;

                // エラーの消去
                base.clearError();
                _errorInfoList.Clear();

                // Changed edits go through the change-list check before saving, new settings save
                // directly, and unchanged edits do not save at all.
                bool isDifferent = this.isDataDifferent();
                if (isDifferent) // 入力内容と元データの値が異なる場合、
                {
                    DataRow[] drChanegeList = IsExistChangeData();
                    // When unexecuted change-list rows exist for this schedule they are listed in
                    // frmChangeList, and Cancel there aborts the save with this dialog still open.
                    if (drChanegeList.Length > 0)
                    {
                        frmChangeList f = new frmChangeList(drChanegeList) { StartPosition = FormStartPosition.CenterParent };
                        if (f.ShowDialog() == DialogResult.Cancel)
                        {
                            this.Cursor = Cursors.Default;
                            return;
                        }
                    }
                    _errorInfoList = (ErrorList)_Setting.Save(_Entity);
                }
                else if (_Mode == "New")
                {
                    // 新規登録
                    _errorInfoList = (ErrorList)_Setting.Save(_Entity);
                }

                // An entry naming Write, Read or License is shown as a message and logged, and the
                // dialog then closes with OK; any other errors go to setError and the dialog stays
                // open for correction.
                if (_errorInfoList.Count > 0)
                {
                    foreach (ErrorInfo entity in _errorInfoList)
                    {
                        foreach (string elementName in entity.ElementNames)
                        {
                            if (elementName == "Write" || elementName == "Read" || elementName == "License")
                            {
                                // The message text is the fixed text for the error code, a line
                                // break, then the variable text filled from ErrorMessage.
                                Common getMessage = Common.GetInstance();
                                getMessage.MessageID = entity.ErrorCode;
                                string message = getMessage.GetFixedMessage() + Environment.NewLine +
                                                    getMessage.GetVariableMessage(new string[] { entity.ErrorMessage });
                                getMessage = null;
                                Common.ShowMessageError(message, this.Text);
                                Utility.PutError(entity.ErrorCode, new string[] { entity.ErrorMessage });
                                Cursor = Cursors.Default;

                                _Schedule = txtSchedule.Text.Trim();
                                this.DialogResult = DialogResult.OK;
                                this.Close();
                                return;
                            }
                        }
                    }
                    base.setError(_errorInfoList);
                }
                else
                {
                    if (_File.Equals("box"))
                    {
                        _Flow = Statements.JxBox;
                    }

                    
                    Cursor = Cursors.Default;
                    _Schedule = txtSchedule.Text.Trim();
                    // OK is returned whenever something was saved, meaning a changed edit or any
                    // new setting; an unchanged edit closes with Cancel.
                    if (isDifferent)
                    {
                        this.DialogResult = DialogResult.OK;
                    }
                    else if (_Mode.Equals("New"))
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
                // Unexpected errors are logged and reported under a fixed code; the cursor is
                // reset afterwards and the dialog stays open.
                Logging.DebugException(ex);
                Utility.PutError("10204051", new string[] { ex.Message });
            }
            Cursor = Cursors.Default;
        }
        /// <summary>
        /// 「キャンセル」ボタンがクリックされた場合の処理を行います。
        /// </summary>
        private void btnCancel_Click(object sender, System.EventArgs e)
        {
            Logging.DebugBegan();

            // Close goes through frm_FormClosing, where a Yes confirmation still runs the OK
            // logic.
            this.Close();
        }

        #endregion [ボタン]

        #endregion イベント

        private void lstExecutionDay_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Delete is enabled whenever the list has any item, whether or not one is selected.
            btnExecutionDayDelete.Enabled = (lstExecutionDay.Items.Count > 0);
        }

        private void cboExecutionDay_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // SelectedIndexChanged and TextChanged both call the same check, so any change to the
            // chosen day re-evaluates Add.
            ExecutionDayChanged();
        }

        private void cboExecutionDay_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            ExecutionDayChanged();
        }

        private void lstSpecifiedDate_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            btnSpecifiedDateDelete.Enabled = (lstSpecifiedDate.Items.Count > 0);
            // This list also disables Add at 24 rows when its selection changes, which the day and
            // time lists leave to their own checks.
            if (lstSpecifiedDate.Items.Count >= 24)
            {
                btnSpecifiedDateAdd.Enabled = false;
            }
        }

        private void cboExecutionTimeHour_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // All four hour and minute events call ExecutionTimeChanged, so Add is re-evaluated
            // from both combos whichever one changed.
            ExecutionTimeChanged();
        }

        private void cboExecutionTimeHour_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            ExecutionTimeChanged();
        }

        private void cboExecutionTimeMinute_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            ExecutionTimeChanged();
        }

        private void cboExecutionTimeMinute_TextChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            ExecutionTimeChanged();
        }

        private void lstExecutionTime_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // As with the day list, Delete follows the item count rather than the current
            // selection.
            btnExecutionTimeDelete.Enabled = (lstExecutionTime.Items.Count > 0);
        }
    }
}
