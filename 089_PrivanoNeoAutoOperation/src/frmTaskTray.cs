/*
 * Runs the resident tray form that drives two background functions. One is a scheduler whose
 * one-shot timer is re-armed with the wait returned by each scheduler run; the other is a
 * directory monitor polled on a fixed interval. Runs come from thread-pool timer callbacks, from a
 * FileSystemWatcher on the next-run list whose events are marshalled to this form's thread, and
 * from the tray menu. The static isExecute flags mark a run in progress, so the stop and exit
 * items can refuse while one is active. The constructor checks the license, sets up the watcher
 * and timers, and then starts each function as the system settings say; FormClosing records why
 * the form closed and tears everything down.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using System.IO;
using System.Configuration;
using System.Xml;
using System.Xml.Xsl;

using Privano.Neo.Schedule.Biz;
using Privano.Neo.FileMonitor.Biz;
using Privano.Neo.Schedule.UI;

namespace Privano.Neo.AutoOperation
{
    /// <summary>
    /// システム常駐画面
    /// </summary>
    public partial class frmTaskTray : Form
    {
        #region メンバ変数
        /// <summary>
        /// 共通クラス
        /// </summary>
        private Common neoCommon;
        /// <summary>
        /// ロギングクラス
        /// </summary>
        private Logging neoLogger;
        /// <summary>
        /// スケジュールビジネスクラス
        /// </summary>
        private Privano.Neo.Schedule.Biz.Watch neoScheduler;
        /// <summary>
        /// ファイル監視ビジネスクラス
        /// </summary>
        private Privano.Neo.FileMonitor.Biz.Watch neoFileMonitor;
        /// <summary>
        /// スケジュールカウントダウン機能タイマ
        /// </summary>
        private System.Threading.Timer scheduleTimer;
        /// <summary>
        /// ディレクトリ監視機能中タイマ
        /// </summary>
        private System.Threading.Timer monitoringFileTimer;
        /// <summary>
        /// タイマ間隔
        /// </summary>
        private int milliSecond;
        /// <summary>
        /// 監視中ファイル存在確認までの間隔
        /// </summary>
        private int fileMonitorInterval;
        /// <summary>
        /// 次実行予定リストファイルウォッチャー
        /// </summary>
        private FileSystemWatcher nextScheduleWatcher;
        /// <summary>
        /// 次実行予定リスト監視ファイルパス
        /// </summary>
        private string watcherPath;
        /// <summary>
        /// 次実行予定リスト監視ファイル名
        /// </summary>
        private string watcherFile;
        /// <summary>
        /// 次実行予定リスト更新日時
        /// </summary>
        private DateTime nextScheduleListUpdate;
        /// <summary>
        /// スケジューラー機能起動判定
        /// </summary>
        private Boolean isStartScheduler;
        /// <summary>
        /// ファイル監視機能起動判定
        /// </summary>
        private Boolean isStartFileMonitor;
        /// <summary>
        /// スケジューラー機能実行中判定
        /// </summary>
        private static Boolean isExecuteScheduler;
        /// <summary>
        /// ファイル監視機能実行中判定
        /// </summary>
        private static Boolean isExecuteFileMonitor;
        /// <summary>
        /// スケジュール一覧ダイアログ
        /// </summary>
        private Privano.Neo.Schedule.UI.frmScheduleList dlgScheduleList;
        #endregion

        #region コンストラクタ・デストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmTaskTray()
        {
            // Must run first, because ChangeIcon and SetNotifyIconText below read and change the
            // menu items and tray icon it creates.
            InitializeComponent();

            try
            {
                // 初期処理
                this.neoCommon = Common.GetInstance();
                this.neoLogger = new Logging();
                this.neoScheduler = new Privano.Neo.Schedule.Biz.Watch();
                this.neoFileMonitor = new Privano.Neo.FileMonitor.Biz.Watch();
                // MinValue lets the first Changed event with any real file time pass the
                // newer-than check in nextScheduleWatcher_Changed.
                this.nextScheduleListUpdate = DateTime.MinValue;

                // milliSecond multiplies every wait before it goes to Timer.Change. For example, a
                // wait of 30 with milliSecond 1000 arms the timer for 30000 ms.
                this.milliSecond = Common.TryParseInt(Resources.Statements.MilliSecond);
                this.fileMonitorInterval = Common.TryParseInt(Resources.Statements.FileMonitorInterval);

                // ライセンスチェック
                if (CheckLicense() == false)
                {
                    // A failed license check ends the process with exit code 0 before any watcher
                    // or timer exists; CheckLicense has already logged the reason as FATAL.
                    Environment.Exit(0);
                    return;
                }

                //フォルダパスを取得
                this.watcherPath = Common.GetNeoRoot();
                // The same file name serves as the watcher's filter here and as the file
                // FormClosing empties on exit.
                this.watcherFile = Resources.Statements.NextScheduleWatcherFilter;

                // 次実行予定リストを空にする
                neoScheduler.MakeZeroNextList();

                // 次実行予定リストファイル更新監視
                this.nextScheduleWatcher = new FileSystemWatcher();
                // Only last-write changes to that one file in the root folder are reported.
                // SynchronizingObject makes the Changed handler run on this form's thread rather
                // than on a thread-pool thread, and raising events is switched on only after the
                // handler is attached.
                this.nextScheduleWatcher.Path = this.watcherPath;
                this.nextScheduleWatcher.IncludeSubdirectories = false;
                this.nextScheduleWatcher.NotifyFilter = NotifyFilters.LastWrite;
                this.nextScheduleWatcher.Filter = this.watcherFile;
                this.nextScheduleWatcher.SynchronizingObject = this;
                this.nextScheduleWatcher.Changed += new System.IO.FileSystemEventHandler(this.nextScheduleWatcher_Changed);
                this.nextScheduleWatcher.EnableRaisingEvents = true;

                // 常駐開始ログ出力
                int sessionid = Process.GetCurrentProcess().SessionId;
                // Both timers are created disabled (due time -1) and are armed by SetScheduler and
                // SetFileMonitor, which must therefore come after them. The settings document is
                // reloaded before each start flag is read.
                PutInfo("30001101", new string[] { Environment.UserName, sessionid.ToString() });

                // スケジュールカウントダウン機能起動設定
                this.scheduleTimer = new System.Threading.Timer(new System.Threading.TimerCallback(this.TickScheduleTimer), null, -1, -1);
                // システム設定情報を再取得
                neoCommon.GetSystemSettingsDocument();
                // スケジュールカウントダウン機能を起動するかどうか
                this.isStartScheduler = Common.TryParseBool(Common.GetSystemSettings("IsStartUpScheduler"));
                // スケジュールカウントダウン機能を起動
                SetScheduler(this.isStartScheduler, true);

                // ディレクトリ監視機能起動設定
                this.monitoringFileTimer = new System.Threading.Timer(new System.Threading.TimerCallback(this.TickMonitoringFileTimer), null, -1, -1);
                // システム設定情報を再取得
                neoCommon.GetSystemSettingsDocument();
                // ディレクトリ監視機能を起動するかどうか
                this.isStartFileMonitor = Common.TryParseBool(Common.GetSystemSettings("IsStartUpFileMonitor"));

                // タスクトレイアイコン設定
                ChangeIcon();
                // SetNotifyIconText builds its text from which menu items are enabled, so it has
                // to follow ChangeIcon.
                SetNotifyIconText();
                // ディレクトリ監視機能を起動
                SetFileMonitor(this.isStartFileMonitor, true);

                // These flags are static and shared with timer callbacks running on thread-pool
                // threads; the stop and exit handlers read them.
                isExecuteScheduler = false;
                isExecuteFileMonitor = false;
            }
            catch (Exception ex)
            {
                // Any startup failure is traced, logged as FATAL with the exception message, and
                // ends the process.
                Logging.DebugException(ex);
                PutFatal("30001200", new string[] { ex.Message });
                Environment.Exit(0);
            }
        }

        /// <summary>
        /// デストラクタ
        /// </summary>
        ~frmTaskTray()
        {
        }
        #endregion

        #region プライベートメソッド
        /// <summary>
        /// スケジュール一覧ダイアログ表示処理
        /// </summary>
        private void ShowScheduleList()
        {
            // Keeps at most one schedule list window open. A new one is built only when none
            // exists or the last one was closed and disposed; otherwise the open one is brought to
            // the front.
            Logging.DebugBegan();

            try
            {
                // カーソルを砂時計へ
                this.Cursor = Cursors.WaitCursor;

                // 確認ダイアログが表示されていないかつ開かれていない時
                if (dlgScheduleList == null || dlgScheduleList.IsDisposed)
                {
                    // ダイアログをタスクバーに表示させない
                    this.ShowInTaskbar = false;

                    // 指示確認ダイアログを表示するフォームを作成
                    this.dlgScheduleList = new Privano.Neo.Schedule.UI.frmScheduleList();
                    // システム設定情報を再取得
                    neoCommon.GetSystemSettingsDocument();
                    // スケジュール実行状況 背景色取得
                    this.dlgScheduleList.ColorSelectRow = Common.GetSystemSettings("ColorSelectRow");
                    // The settings document was reloaded just above, so color changes made since
                    // startup are applied to each newly built list.
                    this.dlgScheduleList.ColorLogOddLine = Common.GetSystemSettings("ColorLogOddLine");
                    this.dlgScheduleList.ColorLogEvenLine = Common.GetSystemSettings("ColorLogEvenLine");
                    // フォーム上に表示
                    this.dlgScheduleList.StartPosition = FormStartPosition.CenterParent;
                    this.dlgScheduleList.ShowInTaskbar = false;
                    // Show is modeless and returns at once; the list then runs alongside the tray
                    // form on the same message loop.
                    this.dlgScheduleList.Show();
                }
                else
                {
                    // ダイアログをアクティブに
                    this.dlgScheduleList.Activate();
                }
                // The finally block still restores the default cursor, both after this return and
                // after a logged failure.
                return;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                PutFatal("30001201", new string[] { ex.Message });
            }
            finally
            {
                // カーソルを元に戻す
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// タスクトレイアイコン変更
        /// </summary>
        private void ChangeIcon()
        {
            Logging.DebugBegan();

            // All four start and stop items are disabled first. Then exactly one item per function
            // is enabled to match its running state, so a function can only be started while
            // stopped and stopped while running.
            try
            {
                // メニュー初期化
                schedulerStartToolStripMenuItem.Enabled = false;
                schedulerStopToolStripMenuItem.Enabled = false;
                fileMonitorStartToolStripMenuItem.Enabled = false;
                fileMonitorStopToolStripMenuItem.Enabled = false;
                // アイコン設定
                Icon icon;
                // There is one icon per combination of the two flags. For example, scheduler
                // running and monitor stopped picks TS2 and enables the scheduler's stop item and
                // the monitor's start item.
                if (isStartScheduler && isStartFileMonitor)
                {
                    icon = new Icon(Resources.Icon.TS1, 16, 16);
                    schedulerStopToolStripMenuItem.Enabled = true;
                    fileMonitorStopToolStripMenuItem.Enabled = true;
                }
                else if (isStartScheduler && !isStartFileMonitor)
                {
                    icon = new Icon(Resources.Icon.TS2, 16, 16);
                    schedulerStopToolStripMenuItem.Enabled = true;
                    fileMonitorStartToolStripMenuItem.Enabled = true;
                }
                else if (!isStartScheduler && isStartFileMonitor)
                {
                    icon = new Icon(Resources.Icon.TS3, 16, 16);
                    schedulerStartToolStripMenuItem.Enabled = true;
                    fileMonitorStopToolStripMenuItem.Enabled = true;
                }
                else
                {
                    icon = new Icon(Resources.Icon.TS4, 16, 16);
                    schedulerStartToolStripMenuItem.Enabled = true;
                    fileMonitorStartToolStripMenuItem.Enabled = true;
                }
                notifyIcon.Icon = icon;
            }
            catch (Exception ex)
            {
                // On failure, the icon and menu keep whatever state was reached, and the error is
                // logged as FATAL.
                Logging.DebugException(ex);
                PutFatal("30001201", new string[] { ex.Message });
            }
        }

        /// <summary>
        /// スケジューラー機能状態保存処理
        /// </summary>
        private void SaveSchedulerActive(bool isActive)
        {
            // The value goes to the IsActiveScheduler key of the executable's config file through
            // SetConfig. A write failure is logged as FATAL under its own ID and swallowed, so
            // starting or stopping the scheduler carries on.
            Logging.DebugBegan();

            try
            {
                // スケジューラー機能状態を保存
                SetConfig("IsActiveScheduler", Common.TryParseString(isActive));
            }
            catch (Exception ex)
            {
                PutFatal("30001220", new string[] { ex.Message });
            }
        }

        /// <summary>
        /// スケジューラー機能起動／停止設定
        /// </summary>
        private void SetScheduler(Boolean isStart, Boolean isLoad)
        {
            Logging.DebugBegan();

            try
            {
                // Starting stops both the timer and the watcher, so neither triggers a run while
                // Startup prepares the schedule. Startup's return value, scaled by milliSecond,
                // becomes the one-shot due time, and watching resumes afterwards.
                if (isStart)
                {
                    // ログ出力
                    PutInfo("30001103");
                    // スケジュールカウントダウンタイマを停止させる
                    scheduleTimer.Change(-1, -1);
                    // 次実行予定リスト監視を一旦停止する
                    nextScheduleWatcher.EnableRaisingEvents = false;
                    // スケジューラー機能状態を保存
                    SaveSchedulerActive(true);
                    // スケジュールカウントダウンタイマを起動させる
                    int interval = neoScheduler.Startup();
                    Logging.Debug("Startup 起動待ち時間 = " + interval);
                    // A period of 0 makes the timer fire once, and each tick re-arms it with the
                    // next wait. A wait of 0 makes it fire immediately.
                    scheduleTimer.Change(interval * this.milliSecond, 0);
                    // 次実行予定リスト監視を再会する
                    nextScheduleWatcher.EnableRaisingEvents = true;
                }
                else
                {
                    // スケジュールカウントダウンタイマを停止させる
                    scheduleTimer.Change(-1, -1);
                    // 次実行予定リスト監視を一旦停止する
                    nextScheduleWatcher.EnableRaisingEvents = false;
                    // 次実行予定リストを空にする
                    neoScheduler.MakeZeroNextList();
                    // スケジューラー機能状態を保存
                    SaveSchedulerActive(false);
                    // isLoad is true only from the constructor. Stopping at startup because the
                    // setting is off writes no stop log, while stops from the menu do; both paths
                    // clear the next-run list.
                    if (!isLoad)
                    {
                        // ログ出力
                        PutInfo("30001105");
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                PutFatal("30001201", new string[] { ex.Message });
            }
        }

        /// <summary>
        /// スケジュールジョブのカウント処理
        ///   スケジュールカウントダウンタイマを起動させる処理
        /// </summary>
        private void TickScheduleTimer(object o)
        {
            // Runs on a thread-pool thread when the one-shot timer expires. The timer is cancelled
            // and the watcher paused, so no second run starts from either source while Execute
            // runs. The in-progress flag is cleared in the finally even if Execute throws.
            Logging.DebugBegan();

            try
            {
                // スケジュールカウントダウンタイマを停止させる
                scheduleTimer.Change(-1, -1);
                // 次実行予定リスト監視を一旦停止する
                if (nextScheduleWatcher != null)
                {
                    nextScheduleWatcher.EnableRaisingEvents = false;
                }
                // スケジューラー機能実行中
                isExecuteScheduler = true;
                // スケジュールの取得を実行
                int interval;
                try
                {
                    interval = neoScheduler.Execute();
                }
                finally
                {
                    // スケジューラー機能実行中ではない
                    isExecuteScheduler = false;
                }
                // The wait returned by Execute becomes the next one-shot due time; for example, 60
                // with milliSecond 1000 gives 60000 ms.
                Logging.Debug("TickScheduleTimer Execute 起動待ち時間 = " + interval);
                // スケジュールカウントダウンタイマを起動させる
                scheduleTimer.Change(interval * this.milliSecond, 0);
                // 次実行予定リスト監視を再開する
                nextScheduleWatcher.EnableRaisingEvents = true;
            }
            catch (Exception ex)
            {
                // After a failure the watcher is switched back on but the timer is left disabled.
                // The next run then comes from a change to the next-run list or from starting the
                // scheduler again.
                Logging.DebugException(ex);
                if (nextScheduleWatcher != null)
                {
                    nextScheduleWatcher.EnableRaisingEvents = true;
                }
                PutFatal("30001201", new string[] { ex.Message });
            }
        }

         /// <summary>
        /// ディレクトリ監視機能起動／停止設定
        /// </summary>
        private void SetFileMonitor(bool isStart, bool isLoad)
        {
            // Starting runs one monitoring pass at once on the calling thread, then arms the
            // one-shot poll timer in the finally. Polling therefore continues even when that first
            // pass throws, and the exception still reaches the catch and is logged. For example,
            // fileMonitorInterval 10 with milliSecond 1000 gives a 10000 ms wait.
            Logging.DebugBegan();

            try
            {
                if (isStart)
                {
                    // ログ出力
                    PutInfo("30001108");
                    // ディレクトリ監視カウントダウンタイマを停止させる
                    monitoringFileTimer.Change(-1, -1);
                    // ディレクトリ監視を取得
                    isExecuteFileMonitor = true;
                    try
                    {
                        neoFileMonitor.Execute();
                    }
                    finally
                    {
                        isExecuteFileMonitor = false;
                        // ディレクトリ監視カウントダウンタイマを起動させる
                        monitoringFileTimer.Change(this.fileMonitorInterval * this.milliSecond, 0);
                    }
                }
                else
                {
                    // ディレクトリ監視カウントダウンタイマを停止させる
                    monitoringFileTimer.Change(-1, -1);
                    // As in SetScheduler, isLoad suppresses the stop log when the constructor
                    // leaves monitoring off.
                    if (!isLoad)
                    {
                        // ログ出力
                        PutInfo("30001110");
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                PutFatal("30001201", new string[] { ex.Message });
            }
        }

        /// <summary>
        /// ディレクトリ監視機能のカウント処理
        ///   ディレクトリ監視カウントダウンタイマを起動させる処理
        /// </summary>
        private void TickMonitoringFileTimer(object sender)
        {
            // Timer callback on a thread-pool thread. Unlike the scheduler tick, it re-arms itself
            // in the finally, so a failing pass does not stop later polls.
            Logging.DebugBegan();

            try
            {
                // ディレクトリ監視カウントダウンタイマを停止させる
                monitoringFileTimer.Change(-1, -1);
                // ディレクトリ監視を取得
                isExecuteFileMonitor = true;
                try
                {
                    neoFileMonitor.Execute();
                }
                finally
                {
                    isExecuteFileMonitor = false;
                    // ディレクトリ監視カウントダウンタイマを起動させる
                    monitoringFileTimer.Change(this.fileMonitorInterval * this.milliSecond, 0);
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                PutFatal("30001201", new string[] { ex.Message });
            }
        }

        /// <summary>
        /// タスクトレイアイコンのテキスト設定
        /// </summary>
        private void SetNotifyIconText()
        {
            // Builds the tray tooltip from one menu caption per function plus the name and
            // settings version. When a function's stop item is enabled, that is while it runs, the
            // start item's caption is taken, and otherwise the stop item's; each caption ends in a
            // line break.
            Logging.DebugBegan();
            string scheduler = string.Empty;
            string fileMonitor = string.Empty;

            try
            {
                // スケジュール起動設定
                if (schedulerStopToolStripMenuItem.Enabled)
                {
                    scheduler = string.Format("{0}{1}", schedulerStartToolStripMenuItem.Text, Environment.NewLine);
                }
                else
                {
                    scheduler = string.Format("{0}{1}", schedulerStopToolStripMenuItem.Text, Environment.NewLine);
                }
                // ディレクトリ監視設定
                if (fileMonitorStopToolStripMenuItem.Enabled)
                {
                    fileMonitor = string.Format("{0}{1}", fileMonitorStartToolStripMenuItem.Text, Environment.NewLine);
                }
                else
                {
                    fileMonitor = string.Format("{0}{1}", fileMonitorStopToolStripMenuItem.Text, Environment.NewLine);
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                PutFatal("30001201", new string[] { ex.Message });
            }
            // This step is outside the try, so the version is set even when reading the captions
            // failed, in which case those parts are empty. An exception from setting
            // notifyIcon.Text reaches the caller.
            string version = string.Format("{0}({1})", Common.GetNeoName(), Common.GetSystemSettingsVersion());
            notifyIcon.Text = string.Format("{0}{1}{2}", scheduler, fileMonitor, version);
        }
        #endregion

        #region コントロールのイベント
        /// <summary>
        /// スケジュール一覧表示処理
        /// </summary>
        private void scheduleListToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // The menu item and the tray icon double-click both lead to ShowScheduleList.
            ShowScheduleList();
        }

        /// <summary>
        /// スケジューラー機能起動処理
        /// </summary>
        private void schedulerStartToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The flag is set before SetScheduler and ChangeIcon, so the icon and menu show the
            // new state even if the start fails and is only logged.
            this.isStartScheduler = true;
            SetScheduler(this.isStartScheduler, false);
            ChangeIcon();
            SetNotifyIconText();
        }

        /// <summary>
        /// スケジューラー機能停止処理
        /// </summary>
        private void schedulerStopToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Stopping is refused while a scheduler run is in progress; the flag is set by
            // whichever thread is executing that run.
            if (isExecuteScheduler)
            {
                Common.ShowMessageStop(Resources.Statements.MessageOfExecuteSchedule, Resources.Statements.NameOfAutoOperation);
                return;
            }

            this.isStartScheduler = false;
            SetScheduler(this.isStartScheduler, false);

            ChangeIcon();
            SetNotifyIconText();
        }

        /// <summary>
        /// ディレクトリ監視機能起動
        /// </summary>
        private void fileMonitorStartToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // The icon and tooltip change before SetFileMonitor, which for a start runs a
            // monitoring pass synchronously here, so the tray already shows the new state during
            // that pass.
            this.isStartFileMonitor = true;
            ChangeIcon();
            SetNotifyIconText();
            SetFileMonitor(this.isStartFileMonitor, false);
        }

        /// <summary>
        /// ディレクトリ監視機能停止
        /// </summary>
        private void fileMonitorStopToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Refused while a monitoring pass is running, as with the scheduler stop.
            if (isExecuteFileMonitor)
            {
                Common.ShowMessageStop(Resources.Statements.MessageOfExecuteFileMonitor, Resources.Statements.NameOfAutoOperation);
                return;
            }

            this.isStartFileMonitor = false;
            ChangeIcon();
            SetNotifyIconText();
            SetFileMonitor(this.isStartFileMonitor, false);
        }
        
        /// <summary>
        /// フォームの終了
        /// </summary>
        private void stopToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                // Exit is refused while either function is mid-run.
                if (isExecuteFileMonitor)
                {
                    Common.ShowMessageStop(Resources.Statements.MessageOfExecuteFileMonitor, Resources.Statements.NameOfAutoOperation);
                    return;
                }
                if (isExecuteScheduler)
                {
                    Common.ShowMessageStop(Resources.Statements.MessageOfExecuteSchedule, Resources.Statements.NameOfAutoOperation);
                    return;
                }

                // Formをアプリケーション終了で閉じる
                    Utility.EndReason = Resources.Statements.CloseReasonOfApplicationExitCall;
                    Utility.EndStatus = Utility.EndStatusCode.ApplicationExitCall;
                // Application.Exit closes the form with CloseReason.ApplicationExitCall.
                // FormClosing then records the same reason and status again before Run returns in
                // Main.
                Application.Exit();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                PutFatal("30001201", new string[] { ex.Message });
            }
        }
        #endregion

        #region タスクトレイのイベント
        /// <summary>
        /// スケジュール一覧表示処理
        /// </summary>
        private void notifyIcon_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            Logging.DebugBegan();

            ShowScheduleList();
        }
        #endregion

        #region サブルーチン
        /// <summary>
        /// 次実行予定リストファイル変更イベント段ローチン
        /// </summary>
        private void nextScheduleWatcher_Changed(object sender, FileSystemEventArgs e)
        {
            // Runs on the form's thread, as set up for the watcher. The watcher can report one
            // write several times, and running only when the file's last-write time is newer drops
            // the repeats. For example, two events for a write at time T both read T: the first
            // stores T and runs, and the second finds T not newer and does nothing.
            Logging.DebugBegan();

            try
            {
                // ファイルの最新更新日時を取得する
                DateTime updateTime = Common.GetFileLastWriteTime(System.IO.Path.Combine(this.watcherPath, "NextSchedule.xml"));
                if (this.nextScheduleListUpdate < updateTime)
                {
                    // チェックを済に設定
                    this.nextScheduleListUpdate = updateTime;
                    // スケジュールカウントダウンタイマを停止
                    scheduleTimer.Change(-1, -1);
                    // 次実行予定リスト監視を一旦停止する
                    nextScheduleWatcher.EnableRaisingEvents = false;
                    // スケジューラー機能実行中
                    isExecuteScheduler = true;
                    // スケジュールの取得を実行
                    int interval;
                    try
                    {
                        // Execute runs on the UI thread here, so the tray menu does not respond
                        // until it returns. The timer is then re-armed with the new wait,
                        // replacing the earlier due time.
                        interval = neoScheduler.Execute();
                    }
                    finally
                    {
                        // スケジューラー機能実行中ではない
                        isExecuteScheduler = false;
                    }
                    Logging.Debug("Watcher_Changed Execute 起動待ち時間 = " + interval);
                    // スケジュールカウントダウンタイマを更新
                    scheduleTimer.Change(interval * this.milliSecond, 0);
                    // 次実行予定リスト監視を再開する
                    nextScheduleWatcher.EnableRaisingEvents = true;
                }
            }
            catch (Exception ex)
            {
                // As in TickScheduleTimer, a failure re-enables the watcher but leaves the timer
                // stopped.
                Logging.DebugException(ex);
                if (nextScheduleWatcher != null)
                {
                    nextScheduleWatcher.EnableRaisingEvents = true;
                }
                PutFatal("30001201", new string[] { ex.Message });
            }
        }
        #endregion

        #region Utilityの呼出し
        /// <summary>
        /// INFOログ出力
        /// </summary>
        /// <param name="id">メッセージID</param>
        public void PutInfo(string id, params string[] variables)
        {
            Logging.DebugBegan();

            // Each of the four level methods sets the level on the single logger shared by this
            // form, then putOperation fills in the time and ID and writes. The level set here
            // lasts until the next call changes it.
            this.neoLogger.OperationStatus = Logging.OperationStatusType.INFO;
            putOperation(id, variables);
        }

        /// <summary>
        /// WARNログ出力
        /// </summary>
        /// <param name="id">メッセージID</param>
        public void PutWarn(string id, params string[] variables)
        {
            Logging.DebugBegan();

            this.neoLogger.OperationStatus = Logging.OperationStatusType.WARN;
            putOperation(id, variables);
        }

        /// <summary>
        /// ERRORログ出力
        /// </summary>
        /// <param name="id">メッセージID</param>
        public void PutError(string id, params string[] variables)
        {
            Logging.DebugBegan();

            this.neoLogger.OperationStatus = Logging.OperationStatusType.ERROR;
            putOperation(id, variables);
        }

        /// <summary>
        /// FATALログ出力
        /// </summary>
        /// <param name="id">メッセージID</param>
        public void PutFatal(string id, params string[] variables)
        {
            Logging.DebugBegan();

            this.neoLogger.OperationStatus = Logging.OperationStatusType.FATAL;
            putOperation(id, variables);
        }

        /// <summary>
        /// インターフェース ログ出力
        /// </summary>
        /// <param name="id">メッセージID</param>
        private void putOperation(string id, params string[] variables)
        {
            Logging.DebugBegan();

            this.neoLogger.OperationDatetime = DateTime.Now;
            this.neoLogger.OperationID = id;
            try
            {
                // A write failure is traced and rethrown, so logging inside a catch block can
                // itself end that handler with an exception.
                this.neoLogger.OperationAppend(variables);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                throw ex;
            }
        }
        #endregion
        #region 構成ファイルの設定

        /// <summary>
        /// App.configファイルに値を設定する
        /// </summary>
        /// <param name="cfgKey">キー</param>
        /// <param name="cfgValue">値</param>
        private void SetConfig(String cfgKey, String cfgValue)
        {
            // Loads NeoAutoOperation.exe.config from the root folder, sets the value attribute of
            // each add element under appSettings whose key matches, and saves the whole file.
            // Nodes other than add, such as comments, are skipped. When no key matches, the file
            // is saved unchanged and no entry is added. A missing appSettings element makes the
            // loop throw, and every failure is traced and rethrown to the caller.
            try
            {
                XmlDocument doc = new XmlDocument();
                String xmlPath = string.Format(@"{0}\{1}.config", Common.GetNeoRoot(), "NeoAutoOperation.exe");
                doc.Load(xmlPath);
                foreach (XmlNode node in doc.SelectSingleNode("/configuration/appSettings"))
                {
                    if (node.Name.Equals("add") && node.Attributes.GetNamedItem("key").Value.Equals(cfgKey))
                    {
                        node.Attributes.GetNamedItem("value").Value = cfgValue;
                    }
                }
                doc.Save(xmlPath);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                throw ex;
            }
        }

        /// <summary>
        /// App.configファイルから値を取得する
        /// </summary>
        /// <param name="cfgKey">キー</param>
        /// <returns>該当の値</returns>
        public static String GetConfig(string cfgKey)
        {
            // Reads through AppSettingsReader from the application's loaded configuration, and
            // throws when the key is absent.
            AppSettingsReader asReader = new AppSettingsReader();
            return (String)asReader.GetValue(cfgKey, typeof(String));
        }
        #endregion

        #region ライセンスチェック
        /// <summary>
        /// ライセンスチェック
        /// </summary>
        /// <returns>ライセンスチェック結果</returns>
        private bool CheckLicense()
        {
            // Checks only the NeoSchedule function's license. NORMAL and TERMINAL pass; every
            // other status, including one not listed, is logged as FATAL with its own ID and
            // fails.
            Logging.DebugBegan();
            bool ret = false;

            try
            {
                License Biz = new License();
                int remainingDays;
                int statusCode;

                // 機能別ライセンスチェック
                statusCode = Biz.GetLicenseInformation(License.FunctionType.NeoSchedule, out remainingDays);
                switch (statusCode)
                {
                    case (int)License.LicenseStatus.NORMAL:
                    case (int)License.LicenseStatus.TERMINAL:
                        ret = true;
                        break;

                    case (int)License.LicenseStatus.EXPIRED:
                    case (int)License.LicenseStatus.NOT_EXPIRED:
                        PutFatal("30001203");
                        ret = false;
                        break;

                    case (int)License.LicenseStatus.NONE_REGIST:
                        PutFatal("30001204");
                        ret = false;
                        break;

                    case (int)License.LicenseStatus.TERMINATED:
                        PutFatal("30001202");
                        ret = false;
                        break;

                    case (int)License.LicenseStatus.DIFFERENT_MACHINE:
                    default:
                        PutFatal("30001205");
                        ret = false;
                        break;
                }
            }
            catch (Exception ex)
            {
                // An exception also yields false, which makes the constructor end the process.
                Logging.DebugException(ex);
                PutFatal("30001201", new string[] { ex.Message });
            }

            return ret;
        }
        #endregion

        #region 終了要因の種類
        /// <summary>
        /// 常駐終了要因設定
        /// </summary>
        private void frmTaskTray_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Records why the form is closing and releases everything it started. The status is
            // reset to None first and then set from CloseReason; reasons not listed, such as
            // FormOwnerClosing or MdiFormClosing, fall to None. The close is never cancelled here.
            Logging.DebugBegan();
            string reason = string.Empty;
            Utility.EndStatus = Utility.EndStatusCode.None;

            try
            {
                switch (e.CloseReason)
                {
                    // Formをアプリケーション終了で閉じる
                    case CloseReason.ApplicationExitCall:
                        reason = Resources.Statements.CloseReasonOfApplicationExitCall;
                        Utility.EndStatus = Utility.EndStatusCode.ApplicationExitCall;
                        break;
                    // ユーザーがWindowsを終了する
                    case CloseReason.WindowsShutDown:
                        reason = Resources.Statements.CloseReasonOfWindowsShutDown;
                        Utility.EndStatus = Utility.EndStatusCode.WindowsShutDown;
                        break;
                    // Windowsタスクマネージャーでアプリケーションが終了しようとしている
                    case CloseReason.TaskManagerClosing:
                        reason = Resources.Statements.CloseReasonOfTaskManagerClosing;
                        Utility.EndStatus = Utility.EndStatusCode.TaskManagerClosing;
                        break;
                    // ユーザーがアプリケーションを終了しようとしている
                    case CloseReason.UserClosing:
                        reason = Resources.Statements.CloseReasonOfUserClosing;
                        Utility.EndStatus = Utility.EndStatusCode.UserClosing;
                        break;
                    // 上記以外
                    case CloseReason.None:
                    default:
                        reason = Resources.Statements.CloseReasonOfNone;
                        Utility.EndStatus = Utility.EndStatusCode.None;
                        break;
                }
                // Main reads EndReason and EndStatus after Application.Run returns, to decide
                // whether it writes the end log itself.
                Utility.EndReason = reason;

                // スケジュールカウントダウンタイマを解放
                if (scheduleTimer != null)
                {
                    // Each resource is stopped before it is disposed and its field set to null,
                    // and the null checks skip anything already released.
                    scheduleTimer.Change(-1, -1);
                    scheduleTimer.Dispose();
                    scheduleTimer = null;
                }

                // 次実行予定リスト監視を解放
                if (nextScheduleWatcher != null)
                {
                    nextScheduleWatcher.EnableRaisingEvents = false;
                    // The watcher is disposed before the list file is truncated below, so that
                    // write raises no Changed event. The file is recreated empty with the
                    // configured encoding.
                    nextScheduleWatcher.Dispose();
                    nextScheduleWatcher = null;
                }

                // 次実行予定リストファイルの再作成
                using (StreamWriter sw = new StreamWriter(System.IO.Path.Combine(this.watcherPath, this.watcherFile), false, Encoding.GetEncoding(Resources.Statements.NextScheduleEncoding))) { }

                // スケジュールビジネスクラスを解放
                if (neoScheduler != null)
                {
                    neoScheduler = null;
                }

                // スケジューラー機能状態を保存
                SaveSchedulerActive(false);

                // スケジューラー機能の終了ログ出力
                if (this.isStartScheduler)
                {
                    // The stored scheduler state is set to false on every close, before the stop
                    // is logged. The stop log is written only if the scheduler was running.
                    PutInfo("30001105");
                }

                // ディレクトリの監視機能タイマを解放
                if (monitoringFileTimer != null)
                {
                    monitoringFileTimer.Change(-1, -1);
                    monitoringFileTimer.Dispose();
                    monitoringFileTimer = null;
                }

                // ディレクトリの監視機能ビジネスクラスを解放
                if (neoFileMonitor != null)
                {
                    neoFileMonitor = null;
                }

                // ディレクトリの監視機能の終了ログ出力
                if (this.isStartFileMonitor)
                {
                    // Likewise, the monitor stop log appears only when monitoring was running; the
                    // monitor timer has already been disposed by this point.
                    PutInfo("30001110");
                }

                // タスクトレイアイコンを消す
                notifyIcon.Visible = false;

                // 常駐終了ログ出力
                if (Utility.EndStatus == Utility.EndStatusCode.WindowsShutDown)
                {
                    int sessionid = Process.GetCurrentProcess().SessionId;
                    // Only a Windows shutdown writes the end log here. For every other reason,
                    // Main writes it after Run returns, so it is logged once either way.
                    Utility.PutInfo("30001102", new string[] { Utility.EndReason, Environment.UserName, sessionid.ToString() });
                }

                // 共通クラスを解放
                if (neoCommon != null)
                {
                    neoCommon = null;
                }
                // ロギングクラスを解放
                if (neoLogger != null)
                {
                    // The logging calls above go through neoLogger, so it is released only after
                    // them. Utility's logging builds a new logger each time and still works
                    // afterwards.
                    neoLogger = null;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                // A failure stops the teardown at that step. The remaining steps, such as hiding
                // the tray icon, are skipped, and the failure is logged as FATAL.
                PutFatal("30001201", new string[] { ex.Message });
            }
        }
        #endregion

        private void frmTaskTray_Load(object sender, EventArgs e)
        {
            // Hides the form window as it loads, so the form itself never shows on screen.
            Visible = false;
        }
    }
}
