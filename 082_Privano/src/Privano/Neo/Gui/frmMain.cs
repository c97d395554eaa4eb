/*
 * Holds the main window's state and refreshes its panes, with one shared form instance keeping the
 * settings, filter, sort and color values used by the operation log, schedule list and file
 * maintenance grids. The two repaint methods share one path: note the key cells of the selected
 * row, fetch a fresh entity through the business object's Edit, reset the sort glyphs, rebind the
 * grid, reselect the noted row, then recolor and adjust the scroll bar. If any step throws, the
 * exception is logged and the remaining steps are skipped. ChangedIsAuto starts or tears down a
 * file watcher on the application's Log folder and locks the paging buttons while auto-update is
 * on. SetDefaultCellColor reads the odd and even line color fields, so they must hold hex text
 * before it runs.
 */
using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.ServiceModel;
using System.Windows.Forms;
using System.Data;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Schedule.Biz.Entities;
using Privano.Neo.Schedule.UI;
using Privano.Neo.FileMonitor.Biz;
using Privano.Neo.FileMonitor.Biz.Entities;
using Privano.Neo.UI;


namespace Privano.Neo.Gui
{
    public partial class frmMain : Form
    {
        #region メンバ変数

        /// <summary>
        /// Backing field for GetInstance. It is static, so every caller shares the one form it
        /// holds. It stays null until the first GetInstance call.
        /// </summary>
        private static frmMain _Instance = null;                    // インスタンス
        /// <summary>
        /// Non-null only while auto-update is on. ChangedIsAuto creates it when turning on and
        /// disposes it and sets it back to null when turning off, so its null state doubles as the
        /// record of whether watching is active.
        /// </summary>
        private System.IO.FileSystemWatcher _LogWatcher;            // 操作ログウォッチャ
        private System.IO.FileSystemWatcher _ScheduleWatcher;       // 予定一覧ウォッチャ
        private System.IO.FileSystemWatcher _ReceiveInfoWatcher;    // 受信情報ウォッチャ
        private String _AppName;                                    // アプリケーション名
        private String _VersionNumber;                              // バージョン番号
        private String _AssemblyCopyright;                          // 著作権
        private String _AssemblyProduct;                            // 製品名
        private DateTime _OperationDate;                            // 集信取出日時
        private int _LogStoragePeriod;                              // ログの保管期間
        /// <summary>
        /// ChangedIsAuto reads ApplicationPath from this field to build the watched Log folder, so
        /// it must be assigned before auto-update is first turned on.
        /// </summary>
        private Common _NeoCommon;                                  // 共有領域
        private Logging _NeoLogger;                                 // ログ管理
        private Settings _NeoSettings;                              // 設定管理
        private ErrorList _ErrorInfoList;                           // エラー詳細情報リスト
        private License _NeoLicense;                                // ライセンス管理
        private Privano.Neo.Schedule.Biz.Watch _NeoScheduleWatch;      // スケジュールウォッチ
        private Privano.Neo.FileMonitor.Biz.Watch _NeoFileMonitorWatch; // ファイルモニタウォッチ
        /// <summary>
        /// Replaced on every RepaintFileMaintenancePane call by the entity returned from
        /// FileMaintenanceBiz.Edit. The grid's data source and the two FMT fields below are both
        /// read from it.
        /// </summary>
        private Privano.Neo.Afp.Biz.Entities.FileMaintenanceEntity _FMEntity;      // ファイルメンテナンスエンティティ
        private frmScheduleList _ScheduleList;                      // 予定一覧画面
        private DataSet _DsUser;                                    // ユーザデータセット保持用
        private DataSet _DsFile;                                    // ファイルデータセット保持用(多言語のためview用表示情報を保持)
        private DataSet _DsZgn;                                     // 全銀用ファイルセット保持用(view用)
        private const int ZGN_FILEOFSEND = 15;                      // 全銀ファイル表示名送信時
        private const int ZGN_FILEOFRECEIVE = 17;                   // 全銀ファイル表示名受信時

        private int _FormWindowState;                               // 画面表示状態
        private int _DesktopLocationX;                              // 表示位置X
        private int _DesktopLocationY;                              // 表示位置Y
        private int _FormSizeWidth;                                 // 幅
        private int _FormSizeHeight;                                // 高さ
        private int _TreeSizeWidth;                                 // ツリー幅
        private String _TreeViewPattern;                            // ツリー表示パターン
        private int _OperationLogPaneSizeHeight;                    // 操作ログ/実行ログ表示領域高さ
        private int _SchedulePaneSizeHeight;                        // 予定一覧/受信情報表示領域高さ
        private Boolean _IsShowToolBar;                             // ツールバー表示フラグ
        private int _LicenseBasic;                                  // ライセンス基幹パッケージ
        private int _LicenseJX;                                     // ライセンスJXパッケージ
        private int _LicenseZgn;                                    // ライセンス全銀パッケージ
        private int _LicenseAny;                                    // ライセンスANYパッケージ
        private frmFilter _Filter;                                  // 操作ログフィルタ　

        private String _LogPaneSort;                                // ログペイン1次2次ソート表示名
        private String _FirstOrder;                                 // 1次方向
        private String _SecondOrder;                                // 2次方向
        private String _RowLogDateTime;                             // ペインの行(ログ日時)
        private String _RowStatus;                                  // ペインの行(状態)
        private String _RowExtend1;                                 // ペインの行(拡張１)
        private String _RowExtend2;                                 // ペインの行(拡張２)
        private String _RowTransaction;                             // ペインの行(取引番号)
        private String _RowRelationID;                              // ペインの行(呼出元ログID)
        private String _RowProtocol;                                // ペインの行(プロトコル)
        private String _RowUser;                                    // ペインの行(利用者)
        private String _RowSendOrReceive;                           // ペインの行(送受信)
        private String _RowFile;                                    // ペインの行(ファイル)
        private String _RowFlow;                                    // ペインの行(業務フロー)
        private String _RowMessage;                                 // ペインの行(メッセージ)
        private String _RowGuidance;                                // ペインの行(案内メッセージ)
        private String _RowReExecute;                               // ペインの行(リトライ要求)
        private String _RowLogID;                                   // ペインの行(ログID)
        private String _ColumnHeaderLogDate;                        // ログ日時のカラム名
        private String _ColumnHeaderExecute;                        // 実行結果のカラム名
        private DateTime _OperationLogUpdate;                       // 操作ログ更新日時
        private DateTime _ExecuteLogUpdate;                         // 実行ログ更新日時
        private Boolean _IsOperationPaneScheduleDateTimeAscending;  // 操作ログペインの予定日時のソート順序
        private Boolean _IsOperationPaneLogDateTimeAscending;       // 操作ログペインの実行日時のソート順序
        private Boolean _IsOperationPaneStatusAscending;            // 操作ログペインの実行結果アイコンのソート順序
        private Boolean _IsOperationPaneLogIDAscending;             // 操作ログペインの実行結果名称のソート順序
        private Boolean _IsOperationPaneStarterAscending;           // 操作ログペインの開始元アイコンのソート順序
        private Boolean _IsOperationPaneMessageAscending;           // 操作ログペインのメッセージのソート順序
        private Boolean _IsFirstDisplayOperationPane;               // 操作ログペインの初回表示フラグ

        private String _NsProtocolValue;                            // 予定一覧ペインのプロトコル（データ値）
        private String _NsUserValue;                                // 予定一覧ペインの利用者（データ値）
        private String _NsFileValue;                                // 予定一覧ペインのファイル（データ値）
        private String _NsFlowValue;                                // 予定一覧ペインの業務フロー（データ値）
        private String _NsScheduleValue;                            // 予定一覧ペインの予定名（データ値）
        private DateTime _NsScheduleDateTimeValue;                  // 予定一覧ペインの予定日時（データ値）
        private DateTime _NsPrevDateTimeValue;                      // 予定一覧ペインの前回日時（データ値）
        private String _NsStatusValue;                              // 予定一覧ペインのスケジュールの状態（データ値）
        /// <summary>
        /// Set to true only after a repaint of the schedule list pane gets through rebinding and
        /// focus restore without an exception. A failed repaint leaves its previous value
        /// unchanged.
        /// </summary>
        private Boolean _IsSchedulePaneBinded;                      // 予定一覧ペインのバインドフラグ
        private Boolean _IsSchedulePaneScheduleDateTimeAscending;   // 予定一覧ペインの予定日時のソート順序
        private Boolean _IsSchedulePaneStatusAscending;             // 予定一覧ペインの状態のソート順序
        private Boolean _IsSchedulePaneExecuteDateTimeAscending;    // 予定一覧ペインの実行日時のソート順序
        private Boolean _IsSchedulePaneExecuteResultAscending;      // 予定一覧ペインの実行結果のソート順序
        private Boolean _IsSchedulePaneScheduleNameAscending;       // 予定一覧ペインの予定名のソート順序
        private Boolean _IsScheudlePaneUserNameAscending;           // 予定一覧ペインの利用者のソート順序
        private Boolean _IsScheudlePaneFlowNameAscending;           // 予定一覧ペインの業務フローのソート順序	
        private Boolean _IsScheudlePaneScheduleIntervalAscending;   // 予定一覧ペインの予約間隔のソート順序
        private Boolean _IsScheudlePanePrevDateTimeAscending;       // 予定一覧ペインの前回日時のソート順序
        private DateTime _NextScheduleListUpdate;                   // 予定一覧更新日時
        private Boolean _IsDoubleClickNextSchedule;					// 予定一覧ペインダブルクリック表示フラグ

		/// <summary>
		/// Same rule as the schedule list flag, but for the file maintenance pane. It becomes true
		/// only once the data source swap and focus restore have both completed.
		/// </summary>
		private Boolean _IsMaintenancePaneBinded;                   // ファイルメンテナンスペインのバインドフラグ
        private Boolean _IsMaintenancePaneStatusAscending;			// ファイルメンテナンスペインのステータスのソート順序
        private Boolean _IsMaintenancePaneSendOrReceiveAscending;	// ファイルメンテナンスペインの送受信のソート順序
        private Boolean _IsMaintenancePaneReceiveDateTimeAscending;	// ファイルメンテナンスペインの受信日時のソート順序
        private Boolean _IsMaintenancePaneUserAscending;			// ファイルメンテナンスペインの利用者のソート順序
        private Boolean _IsMaintenancePaneFlowAscending;			// ファイルメンテナンスペインの業務フローのソート順序	
        private Boolean _IsMaintenancePaneFileAscending;			// ファイルメンテナンスペインのファイルのソート順序
        private Boolean _IsMaintenancePaneInputDataFileNameAscending;// ファイルメンテナンスペインの入力データファイルのソート順序
        private Boolean _IsMaintenancePaneProtocolAscending;		// ファイルメンテナンスペインのプロトコルのソート順序

        private String _MaintentanceUser;							// ファイルメンテナンスの前回選択した利用者
        private String _MaintenanceReceveDataFile;					// ファイルメンテナンスの前回選択した受信データファイル
        private String _MaintenanceProtocol;						// ファイルメンテナンスの前回選択したプロトコル
        private String _MaintenanceInputDataFile;					// ファイルメンテナンスの前回選択した入力データファイル
        /// <summary>
        /// This field and the next are copied from the file maintenance entity after each
        /// successful rebind, so they always reflect the most recently loaded list rather than the
        /// one on screen before.
        /// </summary>
        private String _AfpFmtTrouble;								// ファイルメンテナンスAFPのFMT不備
        private String _AfpFmtUnProcess;							// ファイルメンテナンスAFPのFMT未処理

        private DateTime _ReceiveInformationUpdate;                 // 受信情報更新日時
        private String _NeoRoot;                                    // task告知用パス
        private String _OperationLogFolder;                         // 操作ログフォルダ
        private String _ExecuteLogFolder;                           // 実行ログフォルダ
        private Boolean _IsLoad;                                    // タブペインで使用するメソッド連打防止（リロード抑止）
        private DateTime _ScheduleListClickDateTime;                // 予定一覧シングルクリック日時
        private Boolean _IsOutOfMemory;                             // 実行ログ参照時メモリ不足フラグ
        private String _TreeFilterProtocol;                         // ツリーフィルタのプロトコル
        private String _TreeFilterUser;                             // ツリーフィルタの利用者
        private String _TreeFilterSendOrReceive;                    // ツリーフィルタの送受信
        private String _TreeFilterFile;                             // ツリーフィルタのファイル
        private String _TreeFilterFlow;                             // ツリーフィルタの業務フロー

        private frmSplash _Splash = null;

        private System.ServiceModel.ServiceHost _Host; //WCF
        private int _DisplayCount;                                  // 操作ログ最大表示件数
        /// <summary>
        /// Kept in step with the watcher by ChangedIsAuto, which sets it last. The IsAutoUpdate
        /// property setter writes this field directly without creating or disposing the watcher.
        /// </summary>
        private Boolean _IsAutoUpdate;                              // 操作ログ自動更新ラジオボタン（ON/OFF）
        private String _BeginDateTime;                              // 操作ログ期間開始日時（yyyy/MM/dd HH:mm:ss）
        private DateTime _BeginDate;                                // 操作ログ期間開始日時（Date型）
        private String _BeginTime;                                  // 操作ログ期間開始日時（string型）
        private String _EndDateTime;                                // 操作ログ期間終了日時（yyyy/MM/dd HH:mm:ss）
        private DateTime _EndDate;                                  // 操作ログ期間終了日時（Date型）
        private String _EndTime;                                    // 操作ログ期間終了日時（string型）
        private String _LogShowSelect;                              // 操作ログ実行者
        private Boolean _ExecuteSuccess;                            // 成功
        private Boolean _ExecuteFailure;                            // 失敗
        private Boolean _ExecuteCancel;                             // 取消
        private Boolean _OperationInfo;                             // 一般
        private Boolean _OperationWarn;                             // 警告
        private Boolean _OperationError;                            // エラー
        private Boolean _OperationFatal;                            // 重大
        /// <summary>
        /// These hold color text without a prefix. SetDefaultCellColor adds "0x" in front before
        /// parsing, so a value that already has a prefix or is not hex would not produce the
        /// intended color.
        /// </summary>
        private String _ColorLogOddLine;                            // 操作ログの色（奇数行）
        private String _ColorLogEvenLine;                           // 操作ログの色（偶数行）
        private String _ColorRetryOk;                               // 操作ログの色（再実行成功行）
        private String _ColorRetryNg;                               // 操作ログの色（再実行失敗行）
        private String _ColorSelectRow;                             // 操作ログの色（選択行）
        private ArrayList _HiddenLogIDs;                            // ツリーの所属所属ログ非表示対象ログID
        private Boolean _IsHiddenLogID;                             // 非表示対象ログIDがすべて表示・非表示対象利用者・フォルダに紐づく場合true、そうでなければfalse

        private Boolean _IsApply;                                   // 設定クラスのApplyが押下されているかどうか（trueならApplyが押されているのでフィルタ時は再取得）
        private int _PageIndex;                                     // 現在のページ
        private int _PageIndexMax;                                  // ページの最大数
        private const int PAGE_INDEX_MIN = 1;                       // ページの最小数

        #endregion

        #region コントロール

        private System.ComponentModel.IContainer components;
        private MenuStrip menuStrip;
        private ToolStripMenuItem newNToolStripMenuItem;
        private ToolStripMenuItem editEToolStripMenuItem;
        private ToolStripMenuItem visibleVToolStripMenuItem;
        private ToolStripMenuItem executeEToolStripMenuItem;
        private ToolStripMenuItem settingsSToolStripMenuItem;
        private ToolStripMenuItem helpHToolStripMenuItem;
        private ToolStripMenuItem newUserUToolStripMenuItem;
        private ToolStripMenuItem newFileFToolStripMenuItem;
        private ToolStripMenuItem newFileSendSToolStripMenuItem;
        private ToolStripMenuItem newFileReceiveRToolStripMenuItem;
        private ToolStripMenuItem editSettingsSToolStripMenuItem;
        private ToolStripMenuItem editCopyCToolStripMenuItem;
        private ToolStripMenuItem editDeleteDToolStripMenuItem;
        private ToolStripMenuItem executeExecuteEToolStripMenuItem;
        private ToolStripMenuItem settingsSettingsSToolStripMenuItem;
        private ToolStripMenuItem helpOnlineHelpOToolStripMenuItem;
        private ToolStripMenuItem helpVersionVToolStripMenuItem;
        private ToolStripMenuItem helpLicenseLToolStripMenuItem;
        private ToolStripMenuItem visibleToolBarTToolStripMenuItem;
        private ToolStripMenuItem visibleSortOrderSToolStripMenuItem;
        private ToolStripMenuItem visibleSortOrderDateDToolStripMenuItem;
        private ToolStripMenuItem visibleSortOrderExecuteEToolStripMenuItem;
        private ToolStrip toolStrip;
        private ToolStripDropDownButton userToolStripDropDownButton;
        private ToolStripMenuItem newUserJXClentJToolStripMenuItem;
        private ToolStripMenuItem userJXClientToolStripMenuItem;
        private ToolStripDropDownButton fileToolStripDropDownButton;
        private ToolStripMenuItem fileSendToolStripMenuItem;
        private ToolStripMenuItem fileReceiveToolStripMenuItem;
        private ToolStripButton editSettingsToolStripButton;
        private ToolStripButton editCopyToolStripButton;
        private ToolStripButton editDeleteToolStripButton;
        private ToolStripButton filterToolStripButton;
        private ToolStripButton executeToolStripButton;
        private ToolStripButton settingsToolStripButton;
        private ToolStripButton orderByDateToolStripButton;
        private ToolStripButton orderByExecuteToolStripButton;
        private ToolStripButton helpToolStripButton;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripSeparator toolStripSeparator3;
        private ToolStripSeparator toolStripSeparator5;
        private ToolStripSeparator toolStripSeparator6;
        private SplitContainer mainSplit;
        private HelpProvider helpProvider;
        private ContextMenuStrip operationPaneMenuStrip;
        private ToolStripMenuItem paneDetailToolStripMenuItem;
        private ToolStripMenuItem paneReExecuteToolStripMenuItem;
        private ToolStripMenuItem paneSetBeginDateTimeToolStripMenuItem;
        private ToolStripMenuItem paneSetEndDateTimeToolStripMenuItem;
        private ToolStripButton prevToolStripButton;
        private ToolStripButton nextToolStripButton;
        private ToolStripMenuItem treeNewToolStripMenuItem;
        private ToolStripMenuItem treeEditToolStripMenuItem;
        private ToolStripMenuItem treeCopyToolStripMenuItem;
        private ToolStripMenuItem treeDeleteToolStripMenuItem;
        private ToolStripMenuItem treeExecuteToolStripMenuItem;
        private Label lblLogo;
        private ToolStripMenuItem newFlowLToolStripMenuItem;
        private ToolStripMenuItem visibleTreeVToolStripMenuItem;
        private ToolStripMenuItem visibleTreeUserUToolStripMenuItem;
        private ToolStripMenuItem visibleTreeFlowLToolStripMenuItem;
        private ToolStripButton flowToolStripButton;
        private TabControl tabTree;
        private TabPage tabPageUser;
        private TabPage tabPageFlow;
        private NeoTreeUser neoTreeUser;
        private NeoTreeAfp neoTreeAfp;
        private ToolStripMenuItem newScheduleSToolStripMenuItem;
        private ToolStripMenuItem newFileMonitorMToolStripMenuItem;
        private ToolStripMenuItem visibleScheduleListLToolStripMenuItem;
        private ToolStripButton scheduleToolStripButton;
        private ToolStripButton fileMonitorToolSTripButton;
        private ToolStripButton scheduleListToolStripButton;
        private SplitContainer operationPaneSplit;
        /// <summary>
        /// Unlike the other grids this one is internal, so other classes in the same assembly can
        /// reach the operation log grid directly.
        /// </summary>
        internal NeoDataGridView dgvOperation;
        private SplitContainer schedulePaneSplit;
        /// <summary>
        /// The repaint code looks up cells by the column names nsUser, nsFlowName and
        /// nsScheduleName. Renaming those columns breaks the selection capture in
        /// RepaintNextSchedulePane.
        /// </summary>
        private NeoDataGridView dgvScheduleList;
        /// <summary>
        /// RepaintFileMaintenancePane reads the fmStatusCode, fmSendOrReceiveType and
        /// fmReceiveDataFileName columns by name to remember the selected row. Those names must
        /// stay in sync with the designer.
        /// </summary>
        private NeoDataGridView dgvMaintenanse;
        private ContextMenuStrip schedulePaneMenuStrip;
        private ContextMenuStrip maintenancePaneMenuStrip;
        private ToolStripMenuItem schedulePaneExecuteToolStripMenuItem;
        private ToolStripMenuItem schedulePaneModifyToolStripMenuItem;
        private ToolStripMenuItem schedulePaneWaitToolStripMenuItem;
        private ToolStripMenuItem schedulePaneCancelToolStripMenuItem;
        private ToolStripMenuItem fileMaintenancePaneCancellToolStripMenuItem;
        private DataGridViewTextBoxColumn nsScheduleDateTime;
        private DataGridViewImageColumn nsStatus;
        private DataGridViewTextBoxColumn nsStatusCode;
        private DataGridViewTextBoxColumn nsExecuteDateTime;
        private DataGridViewImageColumn nsExecuteResult;
        private DataGridViewTextBoxColumn nsExecuteResultCode;
        private DataGridViewTextBoxColumn nsScheduleName;
        private DataGridViewTextBoxColumn nsUser;
        private DataGridViewTextBoxColumn nsFlowName;
        private DataGridViewTextBoxColumn nsScheduleInterval;
        private DataGridViewTextBoxColumn nsPrevDateTime;
        private DataGridViewTextBoxColumn nsFile;
        private DataGridViewTextBoxColumn nsProtocol;
        private ToolStripMenuItem toolTToolStripMenuItem;
        private ToolStripMenuItem toolDataDToolStripMenuItem;
        private ToolStripMenuItem newUserZenginClientJToolStripMenuItem;
        private ToolStripMenuItem userZenginClientToolStripMenuItem;
        private DataGridViewTextBoxColumn fmStatusCode;
        private DataGridViewTextBoxColumn fmSendOrReceiveType;
        private DataGridViewTextBoxColumn fmReceiveDateTime;
        private DataGridViewTextBoxColumn fmProtocolName;
        private DataGridViewTextBoxColumn fmUserName;
        private DataGridViewTextBoxColumn fmFlowName;
        private DataGridViewTextBoxColumn fmFileName;
        private DataGridViewTextBoxColumn fmInputDataFileName;
        private DataGridViewTextBoxColumn fmReceiveDataFileName;
        private DataGridViewTextBoxColumn fmProtocol;
        private ToolStripMenuItem paneOperationLogViewToolStripMenuItem;
        private ToolStripMenuItem visibleFilterToolStripMenuItem;
        private ToolStripMenuItem visibleFilterOnToolStripMenuItem;
        private ToolStripMenuItem visibleFilterOffToolStripMenuItem;
        private ToolStripMenuItem visibleFilterCustomizeToolStripMenuItem;
        private ToolStripButton filterOnToolStripButton;
        private ToolStripSeparator toolStripSeparator4;
        private ToolStripButton filterOffToolStripButton;
        private ToolStripSeparator toolStripSeparator7;
        private StatusStrip statusStrip;
        private ToolStripStatusLabel toolStripStatusLabel;
        private DataGridViewTextBoxColumn ScheduleDateTime;
        private DataGridViewTextBoxColumn LogDateTime;
        private DataGridViewImageColumn Status;
        private DataGridViewTextBoxColumn LogID;
        private DataGridViewImageColumn Starter;
        private DataGridViewTextBoxColumn Message;
        private DataGridViewTextBoxColumn Protocol;
        private DataGridViewTextBoxColumn User;
        private DataGridViewTextBoxColumn SendOrReceive;
        private DataGridViewTextBoxColumn File;
        private DataGridViewTextBoxColumn Flow;
        private DataGridViewTextBoxColumn RelationID;
        private DataGridViewTextBoxColumn ReExecute;
        private DataGridViewTextBoxColumn StatusValue;
        private DataGridViewTextBoxColumn Guidance;
        private DataGridViewTextBoxColumn Extend1;
        private DataGridViewTextBoxColumn Extend2;
        private DataGridViewTextBoxColumn Transaction;
        private DataGridViewTextBoxColumn StarterValue;

        #endregion

        #region プロパティ

        /// <summary>
        /// 操作ログ最大表示件数
        /// </summary>
        public int DisplayCount
        {
            // Plain pass-through to the field. No range is enforced, so zero or a negative count
            // is returned exactly as it was stored.
            get
            {
                return _DisplayCount;
            }

            // Stores the value unchecked. Any limit on how many log rows are shown depends
            // entirely on the code that reads this count.
            set
            {
                _DisplayCount = value;
            }
        }

        /// <summary>
        /// 操作ログ自動更新（ON/OFF）
        /// </summary>
        public Boolean IsAutoUpdate
        {
            get
            {
                return _IsAutoUpdate;
            }

            // Only the flag changes here. Starting or stopping the log file watcher and locking
            // the paging buttons happen only in ChangedIsAuto.
            set
            {
                _IsAutoUpdate = value;
            }
        }

        /// <summary>
        /// 操作ログ期間開始日時（yyyy/MM/dd HH:mm:ss）
        /// </summary>
        public String BeginDateTime
        {
            get
            {
                return _BeginDateTime;
            }

            // The text is stored as given with no format check, and BeginDate and BeginTime are
            // not updated alongside it, so callers must keep the three fields consistent
            // themselves.
            set
            {
                _BeginDateTime = value;
            }
        }

        /// <summary>
        /// 操作ログ期間開始日時（Date型）
        /// </summary>
        public DateTime BeginDate
        {
            get
            {
                return _BeginDate;
            }

            set
            {
                _BeginDate = value;
            }
        }

        /// <summary>
        /// 操作ログ期間開始日時（string型）
        /// </summary>
        public String BeginTime
        {
            get
            {
                return _BeginTime;
            }

            set
            {
                _BeginTime = value;
            }
        }

        /// <summary>
        /// 操作ログ期間終了日時（yyyy/MM/dd HH:mm:ss）
        /// </summary>
        public String EndDateTime
        {
            get
            {
                return _EndDateTime;
            }

            set
            {
                _EndDateTime = value;
            }
        }

        /// <summary>
        /// 操作ログ期間終了日時（Date型）
        /// </summary>
        public DateTime EndDate
        {
            get
            {
                return _EndDate;
            }

            set
            {
                _EndDate = value;
            }
        }

        /// <summary>
        /// 操作ログ期間終了日時（string型）
        /// </summary>
        public String EndTime
        {
            get
            {
                return _EndTime;
            }

            set
            {
                _EndTime = value;
            }
        }

        /// <summary>
        /// 操作ログ実行者
        /// </summary>
        public String LogShowSelect
        {
            get
            {
                return _LogShowSelect;
            }

            set
            {
                _LogShowSelect = value;
            }
        }

        /// <summary>
        /// 成功
        /// </summary>
        public Boolean ExecuteSuccess
        {
            get
            {
                return _ExecuteSuccess;
            }

            set
            {
                _ExecuteSuccess = value;
            }
        }

        /// <summary>
        /// 失敗
        /// </summary>
        public Boolean ExecuteFailure
        {
            get
            {
                return _ExecuteFailure;
            }

            set
            {
                _ExecuteFailure = value;
            }
        }

        /// <summary>
        /// 取消
        /// </summary>
        public Boolean ExecuteCancel
        {
            get
            {
                return _ExecuteCancel;
            }

            set
            {
                _ExecuteCancel = value;
            }
        }

        /// <summary>
        /// 一般
        /// </summary>
        public Boolean OperationInfo
        {
            get
            {
                return _OperationInfo;
            }

            set
            {
                _OperationInfo = value;
            }
        }

        /// <summary>
        /// 警告
        /// </summary>
        public Boolean OperationWarn
        {
            get
            {
                return _OperationWarn;
            }

            set
            {
                _OperationWarn = value;
            }
        }

        /// <summary>
        /// エラー
        /// </summary>
        public Boolean OperationError
        {
            get
            {
                return _OperationError;
            }

            set
            {
                _OperationError = value;
            }
        }

        /// <summary>
        /// 重大
        /// </summary>
        public Boolean OperationFatal
        {
            get
            {
                return _OperationFatal;
            }

            set
            {
                _OperationFatal = value;
            }
        }

        /// <summary>
        /// 操作ログの色（奇数行）
        /// </summary>
        public String ColorLogOddLine
        {
            get
            {
                return _ColorLogOddLine;
            }

            set
            {
                _ColorLogOddLine = value;
            }
        }

        /// <summary>
        /// 操作ログの色（偶数行）
        /// </summary>
        public String ColorLogEvenLine
        {
            get
            {
                return _ColorLogEvenLine;
            }

            set
            {
                _ColorLogEvenLine = value;
            }
        }

        /// <summary>
        /// 操作ログの色（再実行成功行）
        /// </summary>
        public String ColorRetryOk
        {
            get
            {
                return _ColorRetryOk;
            }

            set
            {
                _ColorRetryOk = value;
            }
        }

        /// <summary>
        /// 操作ログの色（再実行失敗行）
        /// </summary>
        public String ColorRetryNg
        {
            get
            {
                return _ColorRetryNg;
            }

            set
            {
                _ColorRetryNg = value;
            }
        }

        /// <summary>
        /// 操作ログの色（選択行）
        /// </summary>
        public String ColorSelectRow
        {
            get
            {
                return _ColorSelectRow;
            }

            set
            {
                _ColorSelectRow = value;
            }
        }

        /// <summary>
        /// Returns the same ArrayList reference that is stored, not a copy. Adding to or removing
        /// from the returned list changes this form's state directly.
        /// </summary>
        public ArrayList HiddenLogIDs
        {
            get
            {
                return _HiddenLogIDs;
            }

            set
            {
                _HiddenLogIDs = value;
            }
        }

        public Boolean IsHiddenLogID
        {
            get
            {
                return _IsHiddenLogID;
            }

            set
            {
                _IsHiddenLogID = value;
            }
        }

        /// <summary>
        /// Plain flag storage. Per the field's own note, true means the settings were applied and
        /// filtering should fetch the data again.
        /// </summary>
        public Boolean IsApply
        {
            get
            {
                return _IsApply;
            }

            set
            {
                _IsApply = value;
            }
        }

        /// <summary>
        /// No clamping against PAGE_INDEX_MIN or PageIndexMax happens here. Keeping the page number
        /// inside that range is left to whoever sets it.
        /// </summary>
        public int PageIndex
        {
            get
            {
                return _PageIndex;
            }

            set
            {
                _PageIndex = value;
            }
        }

        public int PageIndexMax
        {
            get
            {
                return _PageIndexMax;
            }

            set
            {
                _PageIndexMax = value;
            }
        }
        #endregion
        #region メソッド
        /// <summary>
        /// 指定されたノードを対象にAFPツリーを再描画する
        /// </summary>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">利用者</param>
        /// <param name="flow">業務フロー</param>
        public void RefreshAfpTree(string protocol, string user, string flow)
        {
            Logging.Debug();

            this.neoTreeAfp.NeoProtocol = protocol;
            // A null or empty user is swapped for Utilitiy.GetNoFileOfFlowName(), so the tree is
            // never given an empty user name. Any non-empty value passes through unchanged.
            this.neoTreeAfp.NeoUser     = string.IsNullOrEmpty(user) ? Utilitiy.GetNoFileOfFlowName() : user;
            // flow must not be null, because Equals is called on it directly. The exact text
            // "ApplicationFlows" is mapped to the JxBox resource string, and every other value
            // passes through. The comparison is ordinal and case-sensitive, so "applicationflows"
            // is not mapped.
            this.neoTreeAfp.NeoFlow     = flow.Equals("ApplicationFlows") ? Resources.Statements.JxBox : flow;
            // Schedule and file monitor are cleared on every call, so a redraw requested through
            // this method never targets a schedule or file monitor node left over from an earlier
            // selection.
            this.neoTreeAfp.NeoSchedule = string.Empty;
            this.neoTreeAfp.NeoFileMonitor = string.Empty;

            // All five node properties are set before RePaint is called, so the redraw sees the
            // complete new target. The form passes itself in as the owner.
            this.neoTreeAfp.RePaint(this);
        }

        /// <summary>
        /// 操作ログの自動更新の ON/OFF 時の振る舞いを定義する
        /// </summary>
        /// <param name="isAuto">ON/OFF</param>
        public void ChangedIsAuto(Boolean isAuto)
        {
            // Safe to call repeatedly. Turning on when a watcher already exists returns at once,
            // and turning off when no watcher exists skips the teardown but still runs the button
            // and flag steps.
            Logging.DebugBegan();
            // Button states are read before anything changes. The off branch below writes these
            // same values back, so this method never enables a paging button that was disabled on
            // entry.
            Boolean isPrevEnable = prevToolStripButton.Enabled;
            Boolean isNextEnable = nextToolStripButton.Enabled;

            // ログ更新
            if (isAuto)
            {
                // 自動リロード ON

                // 既にウォッチャ設定済みなら二度手間を踏まない
                if (_LogWatcher != null)
                {
                    // This early return also skips the button handling and the final flag
                    // assignment, so in this case the buttons and _IsAutoUpdate keep whatever
                    // values they already had.
                    return;
                }

                // A new watcher is built on each off-to-on transition, because the off branch
                // disposes the old one rather than just pausing it.
                _LogWatcher = new FileSystemWatcher();
                // Watches the Log folder directly under the application path, for example
                // ApplicationPath\Log. Together with IncludeSubdirectories, this also catches XML
                // files written in any of its subfolders.
                _LogWatcher.Path = Path.Combine(
                    _NeoCommon.ApplicationPath
                    , "Log"
                );

                // サブディレクトリを含める
                _LogWatcher.IncludeSubdirectories = true;

                // Only last-write changes raise events, so creating, renaming or deleting a log
                // file does not trigger log_Changed through this filter.
                _LogWatcher.NotifyFilter = NotifyFilters.LastWrite;

                // 拡張子を限定
                _LogWatcher.Filter = "*.xml";

                // これを付けないと非同期にならない（同期的に処理して UI ハングする）
                // ※ただし、イベントに流れるのは実行ログの修正時だけであることに要注意
                _LogWatcher.SynchronizingObject = this;
                // The handler is attached before EnableRaisingEvents is set to true, so no change
                // is missed between the start of watching and the subscription.
                _LogWatcher.Changed += new FileSystemEventHandler(log_Changed);

                // 監視開始
                _LogWatcher.EnableRaisingEvents = true;
            }
            else
            {
                // 自動リロード OFF

                // 解除が必要な場合のみ下記処理をする
                if (_LogWatcher != null)
                {
                    // 監視終了
                    _LogWatcher.EnableRaisingEvents = false;

                    // ガベコジ待ちせず Dispose しておく
                    _LogWatcher.Dispose(); _LogWatcher = null;
                }
            }

            // 次へ・前へボタンの制御
            if (isAuto)
            {
                // While auto-update is on, paging is disabled so that manual page moves cannot
                // conflict with reloads driven by the watcher.
                prevToolStripButton.Enabled = false;
                nextToolStripButton.Enabled = false;
            }
            else
            {
                // Turning off only restores the states captured at entry. If auto-update had been
                // on, the buttons were already disabled then and stay disabled here.
                prevToolStripButton.Enabled = isPrevEnable;
                nextToolStripButton.Enabled = isNextEnable;
            }

            // 自動更新フラグを設定する
            _IsAutoUpdate = isAuto;
        }

        /// <summary>
        /// インスタンスを取得する
        /// </summary>
        /// <returns>インスタンス</returns>
        public static frmMain GetInstance()
        {
            // Lazy single-instance access. The first call runs the form constructor, and every
            // later call returns that same object, with no locking around the null check.
            Logging.DebugBegan();
            if (_Instance == null)
            {
                _Instance = new frmMain();
            }
            return _Instance;
        }

        /// <summary>
        /// アイコンを返す
        /// </summary>
        /// <param name="status">状態</param>
        /// <returns></returns>
        public Image GetStatusIcon(String status)
        {
            // Maps a status name to a 48x48 icon resource and returns it as a bitmap. Matching is
            // exact and case-sensitive, so "Warn" gets the warn icon while "warn", an empty string
            // or null fall through to the info icon.
            Logging.DebugBegan();
            Icon icon = null;
            switch (status)
            {
                case "Warn":
                    // The width and height passed here request the 48x48 image from the icon
                    // resource, and the same size is used in every branch.
                    icon = new Icon(Properties.Resources.warn, 48, 48);
                    break;
                case "Error":
                    icon = new Icon(Properties.Resources.error, 48, 48);
                    break;
                case "Fatal":
                    icon = new Icon(Properties.Resources.fatal, 48, 48);
                    break;
                case "Success":
                    icon = new Icon(Properties.Resources.success, 48, 48);
                    break;
                case "Failure":
                    icon = new Icon(Properties.Resources.failure, 48, 48);
				    break;
				case "Cancel":
					icon = new Icon(Properties.Resources.cancel, 48, 48);
					break;
                // Every unlisted status lands here, so the method always returns an image and
                // never returns null for an unknown name.
                default:
                    icon = new Icon(Properties.Resources.info, 48, 48);
                    break;
            }

            // The caller receives a Bitmap converted from the icon, not the Icon object itself.
            return icon.ToBitmap();
        }

        /// <summary>
        /// ファイルメンテナンスペインの表示
        /// </summary>
        public void RepaintFileMaintenancePane()
        {
            // Reloads the file maintenance grid from a fresh entity while keeping the user's
            // selected row. Selection is read first because replacing the data source resets it,
            // and it is matched again afterwards by status, send/receive type and receive data
            // file name.
            Logging.DebugBegan();
            // A new business object is created on each repaint, and its Edit call below supplies
            // all of the pane's data.
            Privano.Neo.Afp.Biz.FileMaintenanceBiz fmbiz = new Privano.Neo.Afp.Biz.FileMaintenanceBiz();
            try
            {
                // 選択行の事前キャッチ
                String sStatus = string.Empty;
                // These start empty and bPreSelect starts false, so when nothing is selected the
                // focus restore step further down is skipped entirely.
                String sSendOrReceiveType = string.Empty;
                String sReceiveDataFileName = string.Empty;
                Boolean bPreSelect = false;
                if (dgvMaintenanse != null &&   //ファイルメンテ画面が作成されている
                    dgvMaintenanse.SelectedRows.Count > 0) //かつ選択行がある
                {
                    // Only the first selected row is remembered. If a cell value is null, ToString
                    // throws, and the catch below skips the rest of the repaint.
                    int index = dgvMaintenanse.SelectedRows[0].Index;
                    sStatus = dgvMaintenanse["fmStatusCode", index].Value.ToString();
                    sSendOrReceiveType = dgvMaintenanse["fmSendOrReceiveType", index].Value.ToString();
                    sReceiveDataFileName = dgvMaintenanse["fmReceiveDataFileName", index].Value.ToString();
                    bPreSelect = true;
                }

                // Edit returns an object that is cast to FileMaintenanceEntity. If the cast or the
                // fetch fails, nothing below runs and the grid keeps its old binding.
                _FMEntity = (Privano.Neo.Afp.Biz.Entities.FileMaintenanceEntity)fmbiz.Edit();

                // Redraw の前に logViewPane のヘッダーグリフを消しておかないとヘッダー部分に一部文字が出てきてしまう
                dgvMaintenanse.Invalidate();

                // DataGridView の Redraw 時にヘッダー部分のソートグリフ（ヘッダー右横に出るあれ）の初期化が
                // 行われる為、これによりカラム押し下げによるソートを実施した時点でヘッダーに見た目的な異常が出る。
                // この関数で強制初期化しておかないとツツジの怪現象が現れる。
                Utilitiy.InitializeSortGlyph(dgvMaintenanse);

                // #892 フィルタ時にフォーカスが外れて無限ループするのを防ぐためチェック
                dgvMaintenanse.DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged;


                // データソース差し替え
                dgvMaintenanse.DataSource = _FMEntity.FileMaintenanceListData;
                // DataSource is assigned first and DataMember second, so the grid binds to the
                // named member inside the entity's list data.
                dgvMaintenanse.DataMember = _FMEntity.FileMainttenanceListDataMember;

                //フォーカス設定を行う
                if ((bPreSelect == true) && (dgvMaintenanse.Rows.Count > 0))
                {
                    //直近のIDで照合
                    setFocusFileMaintenancePane(sStatus, sSendOrReceiveType, sReceiveDataFileName);
                }

                // The explicit refresh comes after the focus restore, so the repainted grid shows
                // the restored selection.
                dgvMaintenanse.Refresh();

                // Reaching this line means rebinding and focus restore both succeeded, which is
                // why the bound flag is set only here.
                _IsMaintenancePaneBinded = true;

                //FMT不備とFMT未処理を取得
                _AfpFmtTrouble = _FMEntity.AfpFmtTrouble;
                // These values are copied after the rebind, so they come from the same entity that
                // the grid now displays.
                _AfpFmtUnProcess = _FMEntity.AfpFmtUnProcess;

                // Back colors are applied after binding and refresh, because the rows they color
                // exist only once the new data source is in place.
                setBackColorOfMaintenancePane();

                // The scroll bar is adjusted last, once the final row count of the new binding is
                // known.
                Utilitiy.VisibleVerticalSchroolBar(dgvMaintenanse);
            }
            catch (Exception ex)
            {
                // All exceptions end here. They are logged at debug level and not rethrown, so
                // callers cannot tell a failed repaint from a successful one.
                Logging.DebugException(ex);
            }
            finally
            {
                // メモリ開放
                if (fmbiz != null)
                {
                    // This only clears the local reference. Nothing is disposed here, and the
                    // business object simply becomes unreachable once the method returns.
                    fmbiz = null;
                }
            }
        }


        /// <summary>
        /// 次回予定一覧ペインの表示
        /// </summary>
        public void RepaintNextSchedulePane()
        {
            // Same flow as the file maintenance repaint, applied to the next-schedule list. Here
            // the selected row is identified by user, flow name and schedule name, which are
            // captured before NextList.Edit supplies fresh data.
            Logging.DebugBegan();
            Privano.Neo.Schedule.Biz.NextList nlbiz = new Privano.Neo.Schedule.Biz.NextList();
            try
            {
                // 選択行の事前キャッチ
                string sUser = string.Empty;
                string sFlowName = string.Empty;
                string sScheduleName = string.Empty;
                Boolean bPreSelect = false;
                if (dgvScheduleList != null &&  //予定一覧が作成されている
                    dgvScheduleList.SelectedRows.Count > 0) //かつ選択行がある
                {
                    // As in the file maintenance pane, only the first selected row is captured. A
                    // null cell value makes ToString throw, and the whole repaint is abandoned in
                    // the catch.
                    int index = dgvScheduleList.SelectedRows[0].Index;
                    sUser = dgvScheduleList["nsUser", index].Value.ToString();
                    sFlowName = dgvScheduleList["nsFlowName", index].Value.ToString();
                    sScheduleName = dgvScheduleList["nsScheduleName", index].Value.ToString();
                    bPreSelect = true;
                }

                // The entity is held in a local variable only, unlike the file maintenance entity,
                // which is kept in a field. Here nothing but the grid binding outlives the call.
                Privano.Neo.Schedule.Biz.Entities.NextListEntities _NextListEntities = (Privano.Neo.Schedule.Biz.Entities.NextListEntities)nlbiz.Edit();

                // Redraw の前に logViewPane のヘッダーグリフを消しておかないとヘッダー部分に一部文字が出てきてしまう
                dgvScheduleList.Invalidate();

                // DataGridView の Redraw 時にヘッダー部分のソートグリフ（ヘッダー右横に出るあれ）の初期化が
                // 行われる為、これによりカラム押し下げによるソートを実施した時点でヘッダーに見た目的な異常が出る。
                // この関数で強制初期化しておかないとツツジの怪現象が現れる。
                Utilitiy.InitializeSortGlyph(dgvScheduleList);

                // #892 フィルタ時にフォーカスが外れて無限ループするのを防ぐためチェック
                dgvScheduleList.DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged;

                // データソース差し替え
                dgvScheduleList.DataSource = _NextListEntities.NextListData;
                // As above, DataMember is set after DataSource so that the grid picks the named
                // member from the new list data.
                dgvScheduleList.DataMember = _NextListEntities.NextListDataMember;

                //フォーカス設定を行う
                if ((bPreSelect == true) && (dgvScheduleList.Rows.Count > 0))
                {
                    //直近のIDで照合
                    setFocusNextSchedulePane(sUser, sFlowName, sScheduleName);
                }

                dgvScheduleList.Refresh();
                // Set only after the rebind, focus restore and refresh have all completed without
                // an exception.
                _IsSchedulePaneBinded = true;

                // Icons and back colors are applied to the freshly bound rows, so this must come
                // after the data source swap.
                setIconAndBackColorOfNextSchedule();

                Utilitiy.VisibleVerticalSchroolBar(dgvScheduleList);
            }
            catch (Exception ex)
            {
                // Failures are logged and swallowed, which leaves _IsSchedulePaneBinded at its
                // previous value.
                Logging.DebugException(ex);
            }
            finally
            {
                // メモリ開放
                if (nlbiz != null)
                {
                    // Drops the local reference to the NextList object, and nothing else is
                    // released.
                    nlbiz = null;
                }
            }
        }

        /// <summary>
        /// ログ閲覧ペインのデフォルトセルカラーを設定する
        /// </summary>
        public void SetDefaultCellColor()
        {
            // The stored hex text gets a "0x" prefix before ColorTranslator.FromHtml parses it.
            // DefaultCellStyle covers rows at even indexes, so row index 0, the first visible
            // line, gets the odd-line color.
            dgvOperation.DefaultCellStyle.BackColor = ColorTranslator.FromHtml("0x" + _ColorLogOddLine);
            // Alternating rows are those at odd indexes (1, 3, 5...), which are the 2nd, 4th and
            // 6th lines on screen, matching the even-line color setting.
            dgvOperation.AlternatingRowsDefaultCellStyle.BackColor = ColorTranslator.FromHtml("0x" + _ColorLogEvenLine);
        }

        #endregion
    }
}
