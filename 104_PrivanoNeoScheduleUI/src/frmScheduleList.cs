/*
 * Shows the planned schedule runs either for one day picked on the calendar or for one month
 * picked from a list of 24 months that starts at the launch month. Repaint fetches a DataSet from
 * Watch and binds its "Display" table to the grid. Repaint does nothing until frmScheduleList_Load
 * clears _IsLoad, so handlers that fire during setup are harmless. Load also reads the system
 * settings and holds a machine-wide named mutex built from the license key, so only one list per
 * key runs. A cell click copies that row's values into the _Sl* fields, and the right-click menu
 * handlers pass them to Watch.ChangeStatus or Utility.ChangeScheduleDateTime together with
 * ListDisplayTime; on success, Reload repaints in the current daily or monthly mode.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

using Privano.Neo.Base.Presentation;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.UI;

namespace Privano.Neo.Schedule.UI
{
    /// <summary>
    /// 実行予定一覧
    /// </summary>
    public partial class frmScheduleList : Form
    {
        #region フィールド

        /// <summary>
        /// 初期化中かどうかを判定
        /// </summary>
        private bool _IsLoading = true;

        /// <summary>
        /// 多重起動防止用
        /// </summary>
        static Mutex mtx = null;

        /// <summary>
        /// 本日（起動日）
        /// </summary>
        private DateTime _Today;

        /// <summary>
        /// スケジュール監視ビジネスクラス
        /// </summary>
        private Watch _SchWatch = new Watch();

        /// <summary>
        /// ステータスの昇順
        /// </summary>
        private bool _IsStatusAscending = true;

        /// <summary>
        /// プロトコル（右クリックメニュー用）
        /// </summary>
        private string _SlProtocolValue = string.Empty;

        /// <summary>
        /// ユーザNo（右クリックメニュー用）
        /// </summary>
        private string _SlUserValue;

        /// <summary>
        /// ファイル名（右クリックメニュー用）
        /// </summary>
        private string _SlFileValue;

        /// <summary>
        /// フロー名（右クリックメニュー用）
        /// </summary>
        private string _SlFlowValue = string.Empty;

        /// <summary>
        /// スケジュール名（右クリックメニュー用）
        /// </summary>
        private string _SlScheduleValue = string.Empty;

        /// <summary>
        /// 実行予定日時（右クリックメニュー用）
        /// </summary>
        private DateTime _SlScheduleDateTimeValue = DateTime.MinValue;

        /// <summary>
        /// ステータス（右クリックメニュー用）
        /// </summary>
        private string _SlStatusValue = string.Empty;

        /// <summary>
        /// インターバル（右クリックメニュー用）
        /// </summary>
        private string _SlIntervalValue = string.Empty;

        /// <summary>
        /// インターバルコード（右クリックメニュー用）
        /// </summary>
        private string _SlIntervalCode = string.Empty;

        /// <summary>
        /// 前回実行予定日時（右クリックメニュー用）
        /// </summary>
        private DateTime _SlPrevScheduleDateTimeValue = DateTime.MinValue;

        /// <summary>
        /// 前回実行日時（右クリックメニュー用）
        /// </summary>
        private DateTime _SlPrevDateTimeValue = DateTime.MinValue;

        /// <summary>
        /// フォーム読み込み中かを判定
        /// </summary>
        private bool _IsLoad = true;

        /// <summary>
        /// 設定ファイルのパス
        /// </summary>
        private string _SettingPath;

        /// <summary>
        /// 表示時点の設定ファイル更新日時
        /// </summary>
        private DateTime ListDisplayTime;

        /// <summary>
        /// HelpProviderオブジェクト
        /// </summary>
        protected HelpProvider _helpProvider = null;

        #endregion

        #region プロパティ

        /// <summary>
        /// 初期化中かどうかを判定
        /// </summary>
        public bool IsLoading
        {
            // Set to false only at the very end of frmScheduleList_Load, after the first repaint
            // and column sizing. Nothing in this class reads it; the flag that actually gates
            // Repaint is _IsLoad.
            set
            {
                _IsLoading = value;
            }
            get
            {
                return _IsLoading;
            }
        }

        /// <summary>
        /// 行選択色
        /// </summary>
        private string _ColorSelectRow;
        /// <summary>
        /// Hex colour digits without a prefix. SetIconAndBackColor puts "0x" in front and converts
        /// the result with ColorTranslator.FromHtml.
        /// </summary>
        public string ColorSelectRow
        {
            set
            {
                _ColorSelectRow = value;
            }
            get
            {
                return _ColorSelectRow;
            }
        }

        /// <summary>
        /// 色付け行色(奇数行)
        /// </summary>
        private string _ColorLogOddLine;
        /// <summary>
        /// Becomes the grid's default back colour. The even-line colour then overrides it on every
        /// second row, so this colour shows on rows 1, 3, 5 and so on, counted from 1.
        /// </summary>
        public string ColorLogOddLine
        {
            set
            {
                _ColorLogOddLine = value;
            }
            get
            {
                return _ColorLogOddLine;
            }
        }

        /// <summary>
        /// 色付け行色(偶数行)
        /// </summary>
        private string _ColorLogEvenLine;
        /// <summary>
        /// Becomes AlternatingRowsDefaultCellStyle.BackColor, which applies to grid row indexes 1,
        /// 3, 5 and so on (the 2nd, 4th and 6th rows).
        /// </summary>
        public string ColorLogEvenLine
        {
            set
            {
                _ColorLogEvenLine = value;
            }
            get
            {
                return _ColorLogEvenLine;
            }
        }

        #endregion

        #region 初期処理

        /// <summary>
        /// 初期処理
        /// </summary>
        public frmScheduleList()
        {
            // コンポーネントの初期化
            InitializeComponent();
        }

        #endregion

        #region メソッド

        /// <summary>
        /// Selects the first row whose displayed schedule date/time, flow and schedule texts all
        /// equal the given strings. If no row matches, it selects row 0, so callers must make sure
        /// the grid has at least one row; Repaint checks this. Because MultiSelect is off,
        /// selecting a row clears any earlier selection.
        /// </summary>
        private void setFocusScheduleList(string scheduleDateTime, string flow, string schedule)
        {
            Logging.DebugBegan();
            bool flg = false;
            try
            {
                foreach (DataGridViewRow row in dgvSchedule.Rows)
                {
                    // Compares cell values by ToString, the same way Repaint captured them, so the
                    // match depends on the rebound data rendering identical text. A null cell
                    // throws here and ends in the catch with nothing selected.
                    if (row.Cells["slScheduleDateTime"].Value.ToString().Equals(scheduleDateTime) &&
                        row.Cells["slFlowName"].Value.ToString().Equals(flow) &&
                        row.Cells["slScheduleName"].Value.ToString().Equals(schedule))
                    {
                        row.Selected = true;
                        flg = true;
                        break;
                    }
                }

                if (!flg)
                {
                    // This fallback runs when the previously selected schedule is no longer in the
                    // refreshed list.
                    dgvSchedule.Rows[0].Selected = true;
                }
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
        }

        /// <summary>
        /// アイコン/背景色設定処理
        /// </summary>
        private void SetIconAndBackColor()
        {
            Logging.DebugBegan();
            try
            {
                // 背景色設定
                this.dgvSchedule.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromHtml(string.Format("{0}{1}", "0x", this._ColorSelectRow));
                // All three colour properties must convert. If any of them throws, the catch logs
                // it and the status-icon loop below is skipped for this pass.
                this.dgvSchedule.DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml(string.Format("{0}{1}", "0x", this.ColorLogOddLine));
                this.dgvSchedule.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml(string.Format("{0}{1}", "0x", this.ColorLogEvenLine));

                // slStatus has no DataPropertyName, so its images are not supplied by binding.
                // This loop fills them from each row's status code. Repaint runs it after every
                // rebind, and the header-click handler runs it after every sort.
                for (int i = 0; i < this.dgvSchedule.Rows.Count; i++)
                {
                    // ステータスアイコンの設定
                    this.dgvSchedule["slStatus", i].Value = Utilitiy.CreateNextScheduleStatus(
                        Common.TryParseString(this.dgvSchedule["slStatusCode", i].Value));
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 実行予定再取得
        /// </summary>
        /// <param name="scheduleType">スケジュール区分</param>
        /// <param name="targetDate">対象月</param>
        /// <param name="isShowMessage">実行予定なしのメッセージを表示するかどうか</param>
        private void Repaint(Watch.ScheduleType scheduleType, DateTime targetDate, bool isShowMessage)
        {
            Logging.DebugBegan();

            // Blocks repaints triggered during Load. For example, CreateMonthlyList sets
            // SelectedIndex to 0, which raises lstMonthly_SelectedIndexChanged and then
            // ShowMonthlySchedule; that call ends here because _IsLoad is still true.
            if (this._IsLoad)
            {
                return;
            }

            this.Cursor = Cursors.WaitCursor;

            // The settings file's last write time is captured on every repaint, before the list is
            // built. Every later status or date change is given the time from when the currently
            // shown list was loaded.
            this._SettingPath = string.Format(@"{0}\{1}\{2}\{3}", Common.GetNeoRoot(), "Settings", "Schedule", "Setting.xml");
            this.ListDisplayTime = Common.GetFileLastWriteTime(this._SettingPath);

            ErrorList errorList = new ErrorList();

            // InitialScheduleList creates the empty DataSet. GetScheduleList below fills it and
            // returns the errors it collected.
            DataSet ds = this._SchWatch.InitialScheduleList();

            try
            {
                // カーソル行情報を退避（実行予定一覧を更新しても、カーソルが同じ行にあるように）
                string selectedRowFlowName = string.Empty;
                string selectedRowScheduleName = string.Empty;
                string selectedRowScheduleDateTime = string.Empty;
                bool isSelectedRowCheck = false;
                // The selected row is remembered by three texts rather than by its index, because
                // rebinding can reorder the rows or change how many there are.
                if (dgvSchedule != null && dgvSchedule.SelectedRows.Count > 0)
                {
                    // カーソルがある行のインデックスを取得
                    int selectedRowIndex = dgvSchedule.SelectedRows[0].Index;
                    selectedRowScheduleDateTime = dgvSchedule["slScheduleDateTime", selectedRowIndex].Value.ToString();
                    selectedRowFlowName = dgvSchedule["slFlowName", selectedRowIndex].Value.ToString();
                    selectedRowScheduleName = dgvSchedule["slScheduleName", selectedRowIndex].Value.ToString();
                    isSelectedRowCheck = true;
                }

                // 実行予定一覧の作成
                errorList = this._SchWatch.GetScheduleList(scheduleType, targetDate, ds);

                // キャッシュクリア
                this.dgvSchedule.Invalidate();

                // New data arrives in source order, so the sort glyphs are reset.
                // _IsStatusAscending is not reset, so the next status-header click continues its
                // alternation.
                Utilitiy.InitializeSortGlyph(this.dgvSchedule);

                // バインド
                this.dgvSchedule.DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged;
                // DataSource is assigned before DataMember, so the grid binds to the "Display"
                // table inside ds.
                this.dgvSchedule.DataSource = ds;
                this.dgvSchedule.DataMember = "Display";

                // Selection is restored only when a row had been selected before and the new list
                // is not empty; otherwise setFocusScheduleList would index row 0 of an empty grid.
                if (isSelectedRowCheck && dgvSchedule.Rows.Count > 0)
                {
                    setFocusScheduleList(selectedRowScheduleDateTime, selectedRowFlowName, selectedRowScheduleName);
                }

                this.dgvSchedule.Refresh();

                // Icons and colours are applied after binding and selection, since rebinding
                // leaves the unbound status image column empty.
                SetIconAndBackColor();

                // 垂直方向のスクロールバーが描画エリア内に表示されているかを判定
                Utilitiy.VisibleVerticalSchroolBar(this.dgvSchedule);

                // エラーメッセージの出力
                if (errorList.Count > 0)
                {
                    // Each collected error is shown in its own message box. The shared Common
                    // instance's MessageID is set to the error code, and the box text is the fixed
                    // message, a newline, then the variable message built from the error's text.
                    foreach (ErrorInfo errorInfo in errorList)
                    {
                        Common common = Common.GetInstance();
                        common.MessageID = errorInfo.ErrorCode;

                        string message = string.Format("{0}{1}{2}",
                            common.GetFixedMessage(), Environment.NewLine, common.GetVariableMessage(errorInfo.ErrorMessage));
                        common = null;

                        Common.ShowMessageError(message, this.Text);
                    }
                }

                // 備考
                if (isShowMessage)
                {
                    // 「実行予定なし」のメッセージ出力
                    if (ds.Tables[0].Rows.Count == 0)
                    {
                        // Load passes isShowMessage false, so the first display of an empty day
                        // stays silent. User actions and Reload pass true, and they show this
                        // notice whenever the first table has no rows.
                        Common.ShowMessageInfo(Resources.Statements.NotScheduleData, this.Text);
                    }
                }
            }
            catch (Exception de)
            {
                Logging.DebugException(de);
            }
            finally
            {
                // Only clears the local reference. The grid still holds ds as its DataSource.
                if (ds != null)
                {
                    ds = null;
                }

                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// 月次スケジュールの年月を生成
        /// </summary>
        private void CreateMonthlyList(DateTime today)
        {
            Logging.DebugBegan();
            try
            {
                // Adds 24 entries, from the launch month (index 0) to 23 months later. This method
                // is only called from Load; calling it again would append a second set of entries.
                // ShowMonthlySchedule parses the entry text back into a date, so the format chosen
                // here has to round-trip through Common.TryParseDateTime.
                for (int i = 0; i < 24; i++)
                {
                    DateTime addMonthsDate = today.AddMonths(i);
                    this.lstMonthly.Items.Add(addMonthsDate.ToString(Common.FormatDateTime(Common.StatementsType.YyyyMM, addMonthsDate)));
                }

                // 最初の年月のみ選択状態にする
                this.lstMonthly.SelectedIndex = 0;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// スケジュールを日付で表示
        /// </summary>
        private void ShowDailySchedule()
        {
            Logging.DebugBegan();

            // MaxSelectionCount is 1, so the start of the range is the single selected day.
            DateTime targetDateTime = this.calSchedule.SelectionRange.Start;

            // 「過去」はスキップ
            if (DateTime.Now.Date > targetDateTime.Date)
            {
                // Only the date parts are compared, so today is allowed even when its earlier
                // times have already passed.
                Common.ShowMessageInfo(Resources.Statements.NotDisplayPastSchedule, this.Text);
                return;
            }

            Repaint(Watch.ScheduleType.Daily, targetDateTime, true);
        }

        /// <summary>
        /// スケジュールを月単位で表示する
        /// </summary>
        private void ShowMonthlySchedule()
        {
            Logging.DebugBegan();

            // The entry text is turned back into a date; CreateMonthlyList wrote it as a
            // year-month string.
            DateTime targetDateTime = Common.TryParseDateTime(this.lstMonthly.SelectedItem.ToString());

            // 「過去」はスキップ
            DateTime now = System.DateTime.Now;
            // The first day of the current month is built from the current year and month.
            // The selected month is allowed only if it is not earlier than that day.
            if (new DateTime(now.Year, now.Month, 1) > targetDateTime)
            {
                // The launch month is index 0. If the form stays open into the next month and
                // index 0 is picked again, that month is now in the past and this notice is shown
                // instead of a repaint.
                Common.ShowMessageInfo(Resources.Statements.NotDisplayPastSchedule, this.Text);
                return;
            }

            Repaint(Watch.ScheduleType.Monthly, targetDateTime, true);
        }

        /// <summary>
        /// カラム幅の調整
        /// </summary>
        private void AdjustColumnWidth(bool isLoad)
        {
            // Measures content widths, fixes the first six visible columns, then stretches
            // slPrevDateTime to fill the remaining width. On a load the six widths come from
            // resources; on later calls their current widths are kept, so a resize changes only
            // slPrevDateTime.
            Logging.DebugBegan();

            try
            {
                // DataGridViewの表示領域の幅
                int dgvSize = this.dgvSchedule.Width;

                // 垂直方向エリア内に表示されている為、垂直方向のスクロールバー分のサイズを引く
                if (dgvSchedule.VerticalSchroolBar.Visible)
                {
                    // The grid's Width includes the vertical scroll bar area, so its width is
                    // subtracted when the bar is visible, leaving only the space columns can use.
                    dgvSize = dgvSize - dgvSchedule.VerticalSchroolBarWidth;
                }

                // 自動計算モード
                this.dgvSchedule.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;

                // 自動計算した幅で保持
                int autoWidthScheduleDateTime = this.dgvSchedule.Columns["slScheduleDateTime"].Width;
                // These widths are read while AllCells auto-sizing is active. Auto-sizing is
                // turned off afterwards so that the width assignments below take effect.
                int autoWidthstatus = this.dgvSchedule.Columns["slStatus"].Width;
                int autoWidthScheduleName = this.dgvSchedule.Columns["slScheduleName"].Width;
                int autoWidthUser = this.dgvSchedule.Columns["slUser"].Width;
                int autoWidthFlowName = this.dgvSchedule.Columns["slFlowName"].Width;
                int autoWidthInterval = this.dgvSchedule.Columns["slInterval"].Width;
                int autoWidthPrevDateTime = this.dgvSchedule.Columns["slPrevDateTime"].Width;

                // 自動計算モードをやめる
                this.dgvSchedule.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;

                // 初期表示時はリソースに記載されているサイズで表示
                if (isLoad)
                {
                    // On the first load, the resource width and the measured width of each of the
                    // six columns are passed to Utilitiy.SetColumnWidth, which returns the width
                    // to use.
                    this.dgvSchedule.Columns["slScheduleDateTime"].Width = Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.Statements.ColumnWidthScheduleDateTime), autoWidthScheduleDateTime);
                    this.dgvSchedule.Columns["slStatus"].Width = Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.Statements.ColumnWidthStatus), autoWidthstatus);
                    this.dgvSchedule.Columns["slScheduleName"].Width = Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.Statements.ColumnWidthScheduleName), autoWidthScheduleName);
                    this.dgvSchedule.Columns["slUser"].Width = Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.Statements.ColumnWidthUserNeme), autoWidthUser);
                    this.dgvSchedule.Columns["slFlowName"].Width = Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.Statements.ColumnWidthFlowName), autoWidthFlowName);
                    this.dgvSchedule.Columns["slInterval"].Width = Utilitiy.SetColumnWidth(Common.TryParseInt(Resources.Statements.ColumnWidthInterval), autoWidthInterval);
                }

                // 前回実行日時より前の列の合計幅
                int scheduleWidth = this.dgvSchedule.Columns["slScheduleDateTime"].Width +
                    this.dgvSchedule.Columns["slStatus"].Width +
                    this.dgvSchedule.Columns["slScheduleName"].Width +
                    this.dgvSchedule.Columns["slUser"].Width +
                    this.dgvSchedule.Columns["slFlowName"].Width +
                    this.dgvSchedule.Columns["slInterval"].Width;

                // 表示領域の幅に合わせて設定
                if (autoWidthPrevDateTime < dgvSize - scheduleWidth)
                {
                    // Fills the remaining width, less 3 pixels. For example, with dgvSize 800 and
                    // the six columns summing to 600, a measured width of 120 is below 200, so
                    // slPrevDateTime becomes 197.
                    this.dgvSchedule.Columns["slPrevDateTime"].Width = dgvSize - scheduleWidth - 3;
                }
                else
                {
                    // When the content is already wider than the remaining space, the measured
                    // width is kept and the grid scrolls horizontally.
                    this.dgvSchedule.Columns["slPrevDateTime"].Width = autoWidthPrevDateTime;
                }
                if (this.dgvSchedule.Columns["slPrevDateTime"].Width < Common.TryParseInt(Resources.Statements.ColumnWidthPrevDateTime))
                {
                    // A resource minimum always wins last. If slPrevDateTime ended up narrower
                    // than ColumnWidthPrevDateTime, it is set to that value.
                    this.dgvSchedule.Columns["slPrevDateTime"].Width = Common.TryParseInt(Resources.Statements.ColumnWidthPrevDateTime);
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 画面再描画（日次・月次判定込み）
        /// </summary>
        private void Reload()
        {
            // Used after a successful change from the context menu. Because it goes through
            // ShowDailySchedule or ShowMonthlySchedule, the past-date check applies again, and an
            // empty result shows the no-schedule notice.
            Logging.DebugBegan();

            try
            {
                // 日次
                if (this.rdoDaily.Checked)
                {
                    this.ShowDailySchedule();
                }
                // 月次
                else
                {
                    this.ShowMonthlySchedule();
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
        #endregion

        #region イベント

        /// <summary>
        /// フォームロード
        /// </summary>
        private void frmScheduleList_Load(object sender, EventArgs e)
        {
            // The order below matters. Settings are read, the mutex is acquired, the layout is
            // adjusted, the calendar is set to today and the month list is built while _IsLoad is
            // still true, so their events do not repaint. After that, _IsLoad is cleared, the day
            // is shown without the empty-list notice, and the columns are sized from resources.
            Logging.DebugBegan();

            // ヘルププロバイダの設定
            this._helpProvider = new HelpProvider();
            // Frame 0 is this method, so its declaring type's namespace is combined with the
            // HelpIndex resource text to name the embedded help resource. The stream is disposed
            // as soon as SetHelp returns.
            MethodBase MethodName = new StackTrace().GetFrame(0).GetMethod();
            Type type = MethodName.DeclaringType;
            string ResourceName = string.Format(@"{0}.Resources.{1}", type.Namespace, Resources.Statements.HelpIndex);

            using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(ResourceName))
            {
                WindowsUtility.SetHelp(this, stream, this._helpProvider);
            }

            Common common = Common.GetInstance();

            // If the settings cannot be read, the form closes before any mutex or data work is
            // done.
            if (!common.GetSetting())
            {
                // 通信テーブル処理失敗
                this.Close();
                return;
            }

            // タスクバーに表示しない
            this.ShowInTaskbar = false;

            // 多重起動防止の為のシステム名を文字列に格納する
            string sysName = string.Empty;
            string key = string.Empty;
            // Requires that both a 'NeoName' row and a 'LicenseKey' row exist in the system
            // settings, since dv[0] on a filtered view with no rows throws and Load has no catch.
            DataView dv = new DataView(common.DataTableSystemSettings);
            dv.RowFilter = "SettingName = 'NeoName'";
            string value = (string)dv[0]["SettingValue"];
            sysName += value;
            dv.RowFilter = "SettingName = 'LicenseKey'";
            key += (string)dv[0]["SettingValue"];
            key += "ScheduleList";

            dv.Dispose();

            if (string.IsNullOrEmpty(key)) { System.Environment.Exit(0); }
            // The "Global\" prefix places the mutex in the machine-wide Windows namespace, so
            // another session using the same license key is also blocked. WaitOne(0, false) tests
            // ownership without waiting. The handle is kept in a static field until FormClosed
            // closes it.
            mtx = new Mutex(false, "Global" + @"\" + key);
            if (!mtx.WaitOne(0, false))
            {
                // Another list already holds the mutex. The user sees the fixed message and
                // guidance for this message ID, and the form closes before any data is loaded.
                common.MessageID = "30101801";
                string msg = string.Empty;
                msg += common.GetFixedMessage();
                msg += System.Environment.NewLine;
                msg += common.GetGuidance();
                this.Activate();
                MessageBox.Show(this, msg, Resources.Statements.NameScheduleList, MessageBoxButtons.OK, MessageBoxIcon.Error);

                #region frmScheduleListの閉じる処理

                this.Close();

                #endregion

                return;
            }

            #region 実行予定一覧の実行処理

            // 本日の日付を格納する
            this._Today = DateTime.Now;

            // Only on XP or Vista are the splitter position and the positions of the left-pane
            // controls replaced with resource values; other versions keep the designer layout.
            Common.OSVersion os = Common.GetOSVersion();

            if (os == Common.OSVersion.Xp || os == Common.OSVersion.Vista)
            {
                this.splitContainer.SplitterDistance = Common.TryParseInt(Resources.Statements.XPSpliterDistance);
                this.calSchedule.SetBounds(
                    this.calSchedule.Location.X,
                    Common.TryParseInt(Resources.Statements.XPcalScheduleLocationY),
                    this.calSchedule.Size.Width,
                    this.calSchedule.Size.Height);
                this.rdoMonthly.SetBounds(
                    this.rdoMonthly.Location.X,
                    Common.TryParseInt(Resources.Statements.XPrdoMonthlyLocationY),
                    this.rdoMonthly.Size.Width,
                    this.rdoMonthly.Size.Height);
                this.lstMonthly.SetBounds(
                    this.lstMonthly.Location.X,
                    Common.TryParseInt(Resources.Statements.XPlstMonthlyLocationY),
                    Common.TryParseInt(Resources.Statements.XPlstMonthlySizeWidth),
                    Common.TryParseInt(Resources.Statements.XPlstMonthlySizeHeight));
            }

            // デフォルトをセット
            this.calSchedule.SetSelectionRange(this._Today, this._Today);

            // 実行予定一覧のカラムを手動設定
            this.dgvSchedule.AutoGenerateColumns = false;

            // ステータス列の画像未設定時の表示を空にする
            ((DataGridViewImageColumn)this.dgvSchedule.Columns["slStatus"]).DefaultCellStyle.NullValue = null;

            //月次の作成
            this.CreateMonthlyList(this._Today);

            // 読込中フラグを解除
            this._IsLoad = false;

            // 実行予定を表示
            Repaint(Watch.ScheduleType.Daily, this._Today, false);

            //カラム幅の調整
            this.AdjustColumnWidth(true);

            #endregion

            // 初期化処理終了
            this.IsLoading = false;
        }

        /// <summary>
        /// フォームForm_Close
        /// </summary>
        private void frmScheduleList_FormClosed(object sender, FormClosedEventArgs e)
        {
            Logging.DebugBegan();

            // Drops the reference to the business object; it is not disposed here.
            if (_SchWatch != null)
            {
                _SchWatch = null;
            }

            #region ヘルププロバイダの破棄
            if (_helpProvider != null)
            {
                _helpProvider.Dispose();
                _helpProvider = null;
            }
            #endregion

            #region 多重起動防止に使用したミューテックスの破棄
            // Closing the handle releases this process's hold on the named mutex, so a later
            // launch can acquire it. The field is cleared in every case.
            if (mtx != null)
            {
                mtx.Close();
            }
            mtx = null;
            #endregion
        }

        /// <summary>
        /// 対象日の変更
        /// </summary>
        private void calSchedule_DateSelected(object sender, DateRangeEventArgs e)
        {
            Logging.DebugBegan();

            MonthCalendar.HitTestInfo Hit;
            // DateSelected is also raised by keyboard navigation. The hit test at the current
            // mouse position limits refreshes to real mouse clicks on a date, the today link or an
            // adjacent month's date.
            Hit = this.calSchedule.HitTest(this.calSchedule.PointToClient(Control.MousePosition));
            if (Hit.HitArea == MonthCalendar.HitArea.Date
                || Hit.HitArea == MonthCalendar.HitArea.TodayLink
                || Hit.HitArea == MonthCalendar.HitArea.NextMonthDate
                || Hit.HitArea == MonthCalendar.HitArea.PrevMonthDate)
            {
                // Disabling the calendar while the list rebuilds stops further selections from
                // starting another refresh. Focus is returned afterwards so keyboard use can
                // continue.
                this.calSchedule.Enabled = false;

                // 実行予定一覧を作成
                ShowDailySchedule();

                this.calSchedule.Enabled = true;
                this.calSchedule.Focus();
            }
        }

        /// <summary>
        /// キー押下イベント
        /// </summary>
        private void calSchedule_KeyPress(object sender, KeyPressEventArgs e)
        {
            // On XP and Vista, Enter or Space confirms a date picked with the arrow keys. Without
            // this, keyboard selections there would never refresh the list, since DateSelected
            // ignores non-mouse hits.
            Common.OSVersion os = Common.GetOSVersion();
            if (os == Common.OSVersion.Xp || os == Common.OSVersion.Vista)
            {
                // カーソルキーでの月日選択完了判定
                if ((e.KeyChar == '\r' || e.KeyChar == ' '))
                {
                    this.calSchedule.Enabled = false;

                    // 実行予定一覧を作成
                    ShowDailySchedule();

                    this.calSchedule.Enabled = true;
                    this.calSchedule.Focus();
                }
            }
        }

        /// <summary>
        /// リストボックスの選択
        /// </summary>
        private void lstMonthly_SelectedIndexChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The programmatic SelectedIndex = 0 in CreateMonthlyList also reaches here, but
            // Repaint ignores it during load.
            this.ShowMonthlySchedule();
        }

        /// <summary>
        /// 右クリック→実行予定日時変更
        /// </summary>
        private void schedulePainModifyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // The arguments come from the row most recently clicked. Because the menu opens only
            // on a right-click, which first refreshes these fields, they describe the row the menu
            // was opened on.
            Utility util = new Utility();
            if (util.ChangeScheduleDateTime(_SlProtocolValue, _SlFlowValue, _SlUserValue, _SlFileValue, _SlScheduleValue,
                _SlScheduleDateTimeValue, _SlStatusValue, _SlPrevDateTimeValue, _SlPrevScheduleDateTimeValue, ListDisplayTime))
            {
                Reload();
            }
        }

        /// <summary>
        /// 右クリック→待機中
        /// </summary>
        private void schedulePainWaitToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The interval code, not the displayed interval text, is passed along with the
            // displayed list's settings time. The list is redrawn only when ChangeStatus returns
            // true.
            if (_SchWatch.ChangeStatus(Watch.StatusType.Wait,
                _SlProtocolValue, _SlFlowValue, _SlUserValue, _SlFileValue, _SlScheduleValue,
                _SlScheduleDateTimeValue, _SlIntervalCode, _SlPrevScheduleDateTimeValue,
                _SlPrevDateTimeValue, _SlStatusValue, ListDisplayTime))
            {
                Reload();
            }
        }

        /// <summary>
        /// 右クリック→キャンセル
        /// </summary>
        private void schedulePainCancelToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Same call as the wait action, but with StatusType.Cancel. The menu offers it only
            // for rows whose status code is "Wait".
            if (_SchWatch.ChangeStatus(Watch.StatusType.Cancel,
                _SlProtocolValue, _SlFlowValue, _SlUserValue, _SlFileValue, _SlScheduleValue,
                _SlScheduleDateTimeValue, _SlIntervalCode, _SlPrevScheduleDateTimeValue,
                _SlPrevDateTimeValue, _SlStatusValue, ListDisplayTime))
            {
                Reload();
            }
        }

        /// <summary>
        /// セルクリック時の処理
        /// </summary>
        private void dgvSchedule_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                // Negative indexes mean a click on a column header or row header, which carries no
                // row data.
                if (e.ColumnIndex >= 0 && e.RowIndex >= 0)
                {
                    _SlProtocolValue = Common.TryParseString(this.dgvSchedule["slProtocol", e.RowIndex].Value);
                    _SlFlowValue = Common.TryParseString(this.dgvSchedule["slFlowName", e.RowIndex].Value);
                    _SlUserValue = Common.TryParseString(this.dgvSchedule["slUser", e.RowIndex].Value);
                    _SlFileValue = Common.TryParseString(this.dgvSchedule["slFile", e.RowIndex].Value);
                    _SlScheduleValue = Common.TryParseString(this.dgvSchedule["slScheduleName", e.RowIndex].Value);
                    // Date cells are read as text and parsed, so an empty or unparsable cell gives
                    // whatever Common.TryParseDateTime returns for bad input.
                    _SlScheduleDateTimeValue = Common.TryParseDateTime(
                        Common.TryParseString(this.dgvSchedule["slScheduleDateTime", e.RowIndex].Value));
                    _SlStatusValue = Common.TryParseString(this.dgvSchedule["slStatusCode", e.RowIndex].Value);
                    _SlIntervalValue = Common.TryParseString(this.dgvSchedule["slInterval", e.RowIndex].Value);
                    _SlIntervalCode = Common.TryParseString(this.dgvSchedule["slIntervalCode", e.RowIndex].Value);
                    _SlPrevScheduleDateTimeValue = Common.TryParseDateTime(
                        Common.TryParseString(this.dgvSchedule["slPrevScheduleDateTime", e.RowIndex].Value));
                    _SlPrevDateTimeValue = Common.TryParseDateTime(
                        Common.TryParseString(this.dgvSchedule["slPrevDateTime", e.RowIndex].Value));

                    // 右クリック時の処理
                    if (e.Button == MouseButtons.Right)
                    {
                        // All items are hidden first. A status code other than "Cancel" or "Wait"
                        // therefore leaves every item hidden.
                        this.schedulePainCancelToolStripMenuItem.Visible = false;
                        this.schedulePainModifyToolStripMenuItem.Visible = false;
                        this.schedulePainWaitToolStripMenuItem.Visible = false;

                        string scheduleStatus = Common.TryParseString(this.dgvSchedule["slStatusCode", e.RowIndex].Value);

                        // 「キャンセル」の場合は「待機中」のみ表示
                        if (scheduleStatus.Equals("Cancel"))
                        {
                            this.schedulePainWaitToolStripMenuItem.Visible = true;
                        }
                        // 「待機中」の場合は「予定日時変更」と「キャンセル」表示
                        else if (scheduleStatus.Equals("Wait"))
                        {
                            this.schedulePainCancelToolStripMenuItem.Visible = true;
                            this.schedulePainModifyToolStripMenuItem.Visible = true;
                        }

                        // With FullRowSelect, selecting the clicked cell highlights the whole row,
                        // so the highlight matches the row whose values were just captured.
                        this.dgvSchedule[e.ColumnIndex, e.RowIndex].Selected = true;
                        this.scheduleContextMenuStrip.Show(Control.MousePosition);
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ステータス/予定時間の並び替え
        /// </summary>
        private void dgvSchedule_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                // Column 1 is slStatus, the image column, whose SortMode is Programmatic. It is
                // sorted by the slStatusCode text instead, alternating direction starting with
                // ascending: first click ascending, second descending, and so on.
                if (e.ColumnIndex == 1)
                {
                    if (this._IsStatusAscending == true)
                    {
                        this.dgvSchedule.Sort(this.dgvSchedule.Columns["slStatusCode"], ListSortDirection.Ascending);
                        this.dgvSchedule.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = SortOrder.Ascending;
                        this._IsStatusAscending = false;
                    }
                    else
                    {
                        this.dgvSchedule.Sort(this.dgvSchedule.Columns["slStatusCode"], ListSortDirection.Descending);
                        this.dgvSchedule.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = SortOrder.Descending;
                        this._IsStatusAscending = true;
                    }
                }
                else
                {
                    // Any other header uses the grid's own sorting, so both status glyphs are
                    // cleared to avoid showing a stale direction.
                    this.dgvSchedule.Columns["slStatusCode"].HeaderCell.SortGlyphDirection = SortOrder.None;
                    this.dgvSchedule.Columns[1].HeaderCell.SortGlyphDirection = SortOrder.None;
                }

                // Runs after every header click, because re-sorting can leave rows without their
                // status images.
                SetIconAndBackColor();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// SizeChangedイベント
        /// </summary>
        private void dgvSchedule_SizeChanged(object sender, EventArgs e)
        {
            // Window and splitter resizes end here. Passing false keeps the current widths of the
            // six leading columns and resizes only slPrevDateTime.
            Logging.DebugBegan();

            //カラム幅の調整
            this.AdjustColumnWidth(false);
        }

        /// <summary>
        /// 表示形式の変更
        /// </summary>
        private void rdoDaily_CheckedChanged(object sender, EventArgs e)
        {
            // rdoMonthly has no handler; switching modes still arrives here because rdoDaily
            // raises CheckedChanged both when it becomes checked and when it becomes unchecked.
            Logging.DebugBegan();

            // 各要素の選択可否
            this.calSchedule.Enabled = this.rdoDaily.Checked;
            // Exactly one selector is usable at a time, matching the mode Reload will dispatch on.
            this.lstMonthly.Enabled = !this.rdoDaily.Checked;

            // 日次で選択
            if (this.rdoDaily.Checked)
            {
                ShowDailySchedule();
            }
            // 月次で選択
            else
            {
                // ShowMonthlySchedule reads lstMonthly.SelectedItem, which Load set to the first
                // entry.
                ShowMonthlySchedule();
            }

            // 初期表示終了後に実行
            if (!this._IsLoad)
            {
                // カラム幅の調整
                this.AdjustColumnWidth(false);
            }
        }

        #endregion

    }
}
