/*
 * Builds a user tree and relays what the user picks in it. RePaint loads user and file settings
 * when none are supplied and turns them into JX rows; it takes ZGN rows from the business-layer
 * TreePane, merges the two tables, can filter them to send or receive files, and setTreeNode turns
 * the rows into nodes under one root with a JX branch and a ZGN branch. setFocus then reselects
 * the node that matches NeoProtocol, NeoUser and NeoFile and replays a left click, which runs
 * SelectedIcon to classify the node by its image key and record the selection.
 * NeoContextMenuVisible picks where that selection goes: the shared Common instance, or the
 * control's own properties. Menu clicks are passed on unchanged through the public events.
 * _NeoCommon is assigned only in RePaint, so RePaint has to run before SelectedRoot, SelectedIcon
 * or visibleToolStripItem.
 */
using Privano.Neo.Afp.Biz;
using System;
using System.Data;
using System.Windows.Forms;

namespace Privano.Neo.UI {
  /// <summary>
  /// ユーザツリーコントロールです。
  /// </summary>
  public partial class NeoTreeUser : UserControl {
    /// <summary>
    /// ノードクリック時のイベントハンドラです。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    public delegate void TreeNodeMouseClickEventHandler(object sender, TreeNodeMouseClickEventArgs e);
    /// <summary>
    /// ノードクリック時のイベントハンドラです。
    /// </summary>
    public event TreeNodeMouseClickEventHandler NodeMouseClick;


    /// <summary>
    /// ノードダブルクリック時のイベントハンドラです。
    /// </summary>
    public event TreeNodeMouseClickEventHandler NodeMouseDoubleClick;


    /// <summary>
    /// 新規ユーザメニュークリック時のイベントハンドラです。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    public delegate void EventHandler(object sender, EventArgs e);
    /// <summary>
    /// 新規ユーザメニュークリック時のイベントハンドラです。
    /// </summary>
    public event EventHandler MenuNewUserClick;
    /// <summary>
    /// Raised by the JX and ZGN new-user items. visibleToolStripItem shows these items only while
    /// the selected icon type is the system root.
    /// </summary>
    public event EventHandler MenuNewJXUserClick;
    public event EventHandler MenuNewZGNUserClick;


    /// <summary>
    /// 新規送信フローメニュークリック時のイベントハンドラです。
    /// </summary>
    public event EventHandler MenuNewSendClick;


    /// <summary>
    /// 新規受信フローメニュークリック時のイベントハンドラです。
    /// </summary>
    public event EventHandler MenuNewReceiveClick;


    /// <summary>
    /// 編集メニュークリック時のイベントハンドラです。
    /// </summary>
    public event EventHandler MenuEditClick;


    /// <summary>
    /// コピーメニュークリック時のイベントハンドラです。
    /// </summary>
    public event EventHandler MenuCopyClick;


    /// <summary>
    /// 削除メニュークリック時のイベントハンドラです。
    /// </summary>
    public event EventHandler MenuDeleteClick;


    /// <summary>
    /// 実行メニュークリック時のイベントハンドラです。
    /// </summary>
    public event EventHandler MenuExecuteClick;


    /// <summary>
    /// ルートとなるツリーの名前です。
    /// </summary>
    private string _NeoRootTreeName;
    /// <summary>
    /// プロトコルタイプです。
    /// </summary>
    private string _NeoProtocol;
    /// <summary>
    /// ユーザ名です。
    /// </summary>
    private string _NeoUser;
    /// <summary>
    /// ファイル名です。
    /// </summary>
    private string _NeoFile;
    /// <summary>
    /// アイコンのイメージインデックスです。
    /// </summary>
    private int _NeoImageIndex;
    /// <summary>
    /// コンテキストメニューの表示要否フラグです。
    /// </summary>
    private bool _NeoContextMenuVisible;
    /// <summary>
    /// ユーザ集合です。
    /// </summary>
    private DataSet _DstUser;
    /// <summary>
    /// ファイル集合です。
    /// </summary>
    private DataSet _DstFile;
    /// <summary>
    /// zgn ファイル集合です。
    /// </summary>
    private DataSet _DstZgn;
    /// <summary>
    /// [新規ユーザ]メニューの表示要否です。
    /// </summary>
    private bool _NewUserMenuVisible;
    /// <summary>
    /// [新規送信フロー]メニューの表示要否です。
    /// </summary>
    private bool _NewSendFileMenuVisible;
    /// <summary>
    /// [新規受信フロー]メニューの表示要否です。
    /// </summary>
    private bool _NewReceiveFileMenuVisible;
    /// <summary>
    /// [編集]メニューの表示要否です。
    /// </summary>
    private bool _EditSettingMenuVisible;
    /// <summary>
    /// [コピー]メニューの表示要否です。
    /// </summary>
    private bool _EditCopyMenuVisible;
    /// <summary>
    /// [削除]メニューの表示要否です。
    /// </summary>
    private bool _EditDeleteMenuVisible;
    /// <summary>
    /// [実行]メニューの表示要否です。
    /// </summary>
    private bool _ExecuteMenuVisible;
    /// <summary>
    /// JX ユーザライセンス
    /// </summary>
    private int _LicenseJX;
    /// <summary>
    /// ZGｰWEB プロトコル ユーザライセンス
    /// </summary>
    private int _LicenseZgn;
    /// <summary>
    /// 送受信フラグです。
    /// </summary>
    private string _NeoSendOrReceive;
    /// <summary>
    /// 初期化時に選択したプロトコルです。
    /// </summary>
    private string _NeoSelectedProtocol;

    /// <summary>
    /// Shared instance that RePaint takes from Common.GetInstance(). It carries the selection to
    /// other code when the context menu is enabled. It also resolves fixed message text: a
    /// MessageID is set first, and GetFixedMessage is called after it.
    /// </summary>
    private Common _NeoCommon;
    private Logging _NeoLogger;
    private Settings _NeoSettings;
    private ErrorList _ErrorList;
    /// <summary>
    /// Display texts resolved in RePaint. _NeoJX and _NeoZgn become the texts of the two branch
    /// nodes, and setFocus compares NeoProtocol against them. _ReceiveBox is the text of every
    /// receive-box node.
    /// </summary>
    private string _ReceiveBox;
    private string _NeoJX;
    private string _NeoZgn;

    /// <summary>
    /// Codes matched against the FileType column of the tree rows. They also serve as switch labels
    /// and Tag values in createFileTreeNode. jxUser and zgnUser are matched against UserType to
    /// choose the user icon.
    /// </summary>
    private const string FileOfSend = "3";                   // ファイル情報 [送信フローファイル]
    private const string FileOfReceive = "7";                // ファイル情報 [受信フローファイル]
    private const string zgnFileOfSend = "15";                // zgn ファイル情報 [送信フローファイル]
    private const string zgnFileOfReceive = "17";             // zgn ファイル情報 [受信フローファイル]
    private const string jxUser = "1";                       // ユーザ情報 [JX]
    private const string zgnUser = "13";                      // ユーザ情報 [ZGN]

    /// <summary>
    /// JX プロトコルタイプです。
    /// </summary>
    private const string Jxc_Protocol = "JXC";
    /// <summary>
    /// Compared with the Protocol column in setTreeNode to decide which branch a user node goes
    /// under. It is also the protocol code that SelectedIcon records.
    /// </summary>
    private const string Zgn_Protocol = "ZGN";
    /// <summary>
    /// dsTreeJXC is the parent DataSet of the table that createJXCDataTable builds. dtTreeJXC
    /// receives the merged ZGN rows in RePaint, so after a repaint it holds the rows of both
    /// protocols.
    /// </summary>
    private DataSet dsTreeJXC;
    private DataTable dtTreeJXC;
    private DataTable dtTreeZGN;
    /// <summary>
    /// 反転表示中のノードです。
    /// </summary>
    private TreeNode _SelectedNode;
    #region プロパティ定義
    /// <summary>
    /// ルートとなるツリーの
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public string NeoRootTreeName {
      get { return _NeoRootTreeName; }
      set { _NeoRootTreeName = value; }
    }

    /// <summary>
    /// プロトコルタイプを呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public string NeoProtocol {
      // Holds the branch display text (_NeoJX or _NeoZgn), not the JXC or ZGN code, because
      // setFocus compares it with node texts. SelectedIcon clears it and sets it again on every
      // classification.
      get { return _NeoProtocol; }
      set { _NeoProtocol = value; }
    }

    /// <summary>
    /// ユーザ名を呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public string NeoUser {
      // Filled by SelectedIcon when the context menu is disabled. setFocus matches it against user
      // node texts without regard to case.
      get { return _NeoUser; }
      set { _NeoUser = value; }
    }

    /// <summary>
    /// ファイル名を呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public string NeoFile {
      get { return _NeoFile; }
      set { _NeoFile = value; }
    }

    /// <summary>
    /// アイコンのイメージインデックスを呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public int NeoImageIndex {
      // SelectedIcon sets this only for ZGN send and receive file nodes. When the menu is enabled,
      // setFocus requires it to equal the file node's ImageIndex, which tells apart a ZGN send
      // file and a ZGN receive file that share a name.
      get { return _NeoImageIndex; }
      set { _NeoImageIndex = value; }
    }

    /// <summary>
    /// コンテキストメニューの表示要否を指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Description("コンテキストメニューの表示要否を指定します。")]
    public bool NeoContextMenuVisible {
      // Mode switch for the whole control. When true, the selection goes into the shared Common
      // instance, right clicks show the menu, double clicks are forwarded, and readSettings loads
      // nothing. When false, the selection is kept in NeoUser, NeoFile and NeoSelectedProtocol,
      // and the settings are reloaded on each repaint.
      get { return _NeoContextMenuVisible; }
      set { _NeoContextMenuVisible = value; }
    }

    /// <summary>
    /// ContextMenuスプリットタイプです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public override ContextMenuStrip ContextMenuStrip {
      get { return base.ContextMenuStrip; }
      set { base.ContextMenuStrip = value; }
    }

    /// <summary>
    /// ツリービューの選択ノードを参照または設定するプロパティです。
    /// </summary>
    public TreeNode SelectedNode {
      // Reads the tree's current selection. The setter ignores the value it is given; the
      // selection changes through SelectedRoot, SelectedIcon and setFocus.
      get { return this.tvwUser.SelectedNode; }
      set { }
    }

    /// <summary>
    /// ユーザ集合を呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public DataSet DstUser {
      // If this is null when RePaint starts, readSettings fills it, but only when the context menu
      // is disabled. RePaint disposes both sets after building the tree, and when the menu is
      // disabled it also resets them to null so the next repaint reads the settings again.
      get { return _DstUser; }
      set { _DstUser = value; }
    }

    /// <summary>
    /// ファイル集合を呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public DataSet DstFile {
      get { return _DstFile; }
      set { _DstFile = value; }
    }

    /// <summary>
    /// ファイル集合を呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public DataSet DstZgn {
      get { return _DstZgn; }
      set { _DstZgn = value; }
    }

    /// <summary>
    /// [新規ユーザ]メニューの表示要否を指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public bool NewUserMenuVisible {
      get { return _NewUserMenuVisible; }
      set { _NewUserMenuVisible = value; }
    }

    /// <summary>
    /// [新規送信フロー]メニューの表示要否を指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public bool NewSendFileMenuVisible {
      get { return _NewSendFileMenuVisible; }
      set { _NewSendFileMenuVisible = value; }
    }

    /// <summary>
    /// [新規受信フロー]メニューの表示要否を指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public bool NewReceiveFileMenuVisible {
      get { return _NewReceiveFileMenuVisible; }
      set { _NewReceiveFileMenuVisible = value; }
    }

    /// <summary>
    /// [編集]メニューの表示要否を指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public bool EditSettingMenuVisible {
      get { return _EditSettingMenuVisible; }
      set { _EditSettingMenuVisible = value; }
    }

    /// <summary>
    /// [コピー]メニューの表示要否を指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public bool EditCopyMenuVisible {
      get { return _EditCopyMenuVisible; }
      set { _EditCopyMenuVisible = value; }
    }

    /// <summary>
    /// [削除]メニューの表示要否を指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public bool EditDeleteMenuVisible {
      get { return _EditDeleteMenuVisible; }
      set { _EditDeleteMenuVisible = value; }
    }

    /// <summary>
    /// [実行]メニューの表示要否を指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public bool ExecuteMenuVisible {
      get { return _ExecuteMenuVisible; }
      set { _ExecuteMenuVisible = value; }
    }

    /// <summary>
    /// JX ユーザライセンスを呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public int LicenseJX {
      // Values 0 or 1 enable JX: the branch node is added, JX rows are built and the new JX user
      // item may show. Any other value hides all three.
      get { return _LicenseJX; }
      set { _LicenseJX = value; }
    }

    /// <summary>
    /// ZGWEB ユーザライセンスを呼出し側と共有するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public int LicenseZgn {
      get { return _LicenseZgn; }
      set { _LicenseZgn = value; }
    }

    /// <summary>
    /// 送受信フラグを指定または取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public string NeoSendOrReceive {
      // Null or empty shows every row. "Send" or "Receive" makes RePaint keep only the matching
      // file rows. setFocus also compares this value with the direction of ZGN file nodes when the
      // menu is disabled.
      get { return _NeoSendOrReceive; }
      set { _NeoSendOrReceive = value; }
    }

    /// <summary>
    /// 初期化時に選択したプロトコルを取得するプロパティです。
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    public string NeoSelectedProtocol {
      // Set by SelectedIcon when the context menu is disabled, to the JXC or ZGN protocol code of
      // the clicked node.
      get { return _NeoSelectedProtocol; }
      set { _NeoSelectedProtocol = value; }
    }
    #endregion
    /// <summary>
    /// [NeoTreeUser]クラスのインスタンスを新規作成します。
    /// </summary>
    public NeoTreeUser() {
      // この呼び出しはデザイナーで必要です。
      InitializeComponent();
    }


    /// <summary>
    /// 基点（グループ）を選択（選択を解除）します。
    /// </summary>
    public void SelectedRoot() {
      Logging.DebugBegan();
      try {
        // 引数情報を設定
        this._NeoCommon.NeoSelectedIconType        = Common.IconType.System;
        // Resets the shared selection so that it describes the root. The user, file and flow
        // values are emptied because no user node is chosen.
        this._NeoCommon.NeoSelectedUser            = string.Empty;
        this._NeoCommon.NeoSelectedFile            = string.Empty;
        this._NeoCommon.NeoSelectedFlow            = string.Empty;
        // Nodes[0] is the root that RePaint adds first. On an empty tree the index throws, and the
        // catch below logs the exception.
        this.tvwUser.SelectedNode = this.tvwUser.Nodes[0];
        this.tvwUser.Focus();
      } catch (Exception ex) {
        Logging.DebugException(ex);
      }
    }

    /// <summary>
    /// ツリーコントロールを再描画します。
    /// </summary>
    /// <param name="targetForm">対象とするフォーム</param>
    public void RePaint(Form targetForm) {
      // The order of steps matters: load the settings, rebuild the nodes, expand them, restore the
      // selection, then release the data sets. Every exception is logged, and the finally block
      // still restores focus and the cursor.
      Logging.DebugBegan();
      // The wait cursor is reset in the finally block, except on a form named frmMain while Common
      // reports that processing is under way.
      targetForm.Cursor = Cursors.WaitCursor;
      this._NeoCommon = Common.GetInstance();
      this._NeoLogger = new Logging();
      this._NeoSettings = new Settings();
      this._ErrorList = new ErrorList();
      // Each GetFixedMessage call reads the MessageID set just before it, so each pair must stay
      // together and in this order.
      this._NeoCommon.MessageID = "10201961";
      this._ReceiveBox = this._NeoCommon.GetFixedMessage();
      this._NeoCommon.MessageID = "10201952";
      this._NeoJX = this._NeoCommon.GetFixedMessage();
      this._NeoCommon.MessageID = "10201954";
      this._NeoZgn = this._NeoCommon.GetFixedMessage();

      try {
        // readSettings loads only when the context menu is disabled. With the menu enabled, the
        // caller is expected to have assigned DstUser and DstFile.
        if (this._DstUser == null) {
          this.readSettings();
        }

        this.tvwUser.Invalidate();
        // Clearing the old nodes discards the previous selection as well, so setFocus has to find
        // the matching node again later.
        this.tvwUser.Nodes.Clear();
        TreeNode rootNode = new TreeNode();
        rootNode.Text = this._NeoRootTreeName;
        rootNode.ImageIndex = 0;
        this.tvwUser.Nodes.Add(rootNode);
        // JX rows come first, and DataTable.Merge appends the ZGN rows after them. Columns missing
        // from the JX table are added, and the JX rows hold DBNull in those columns.
        this.dtTreeJXC = this.getJXCTreeDataTable();
        this.dtTreeZGN = this.getZGNTreeDataTable();
        this.dtTreeJXC.Merge(this.dtTreeZGN);
        // setTreeNode needs the rows of one user to be next to each other. It starts a new user
        // node whenever User or UserType differs from the row before.
        if (string.IsNullOrEmpty(this._NeoSendOrReceive)) {
          this.setTreeNode(this.dtTreeJXC, rootNode);
        } else {
          DataTable dtTreeSendRceive = this.createTreeDataTable(this.dtTreeJXC);
          this.setTreeNode(dtTreeSendRceive, rootNode);
        }
        // Expanding raises AfterExpand for each node, which swaps the closed icons of branch and
        // user nodes for their open ones before setFocus runs.
        this.tvwUser.ExpandAll();

        this.tvwUser.Refresh();
        // Picks the node matching the last selection and simulates a left click on it. That click
        // refreshes the selection values and raises NodeMouseClick.
        this.setFocus();
        if (this.tvwUser.SelectedNode != null) {
          this.tvwUser.SelectedNode.EnsureVisible();
        }
        // In menu mode the disposed sets stay referenced and readSettings is skipped, so the next
        // repaint reads them again unless the caller assigns new ones.
        this._DstUser.Dispose();
        this._DstFile.Dispose();
        if (!this._NeoContextMenuVisible) {
          this._DstUser = null;
          this._DstFile = null;
        }
      } catch (Exception ex) {
        Logging.DebugException(ex);
      } finally {
        this.tvwUser.Focus();
        // Leaves the wait cursor on frmMain while Common reports processing, so that the later
        // work still shows as busy.
        if (!targetForm.Name.Equals("frmMain") || !this._NeoCommon.IsProcessing) {
          targetForm.Cursor = Cursors.Default;
        }
      }
    }


    /// <summary>
    /// ツリーを折りたたみます。
    /// </summary>
    public void CollapseAll() {
      // Collapsing raises AfterCollapse for the expanded nodes, which restores the closed icons of
      // branch and user nodes.
      Logging.DebugBegan();
      this.tvwUser.CollapseAll();
    }


    /// <summary>
    /// アイコンを選択したときの動作を処理へ返却します。
    /// </summary>
    /// <param name="x">X座標</param>
    /// <param name="y">Y座標</param>
    public void SelectedIcon(int x, int y) {
      // The node is found by hit test at x and y, and its kind is read from ImageIndex compared
      // with the image keys. SelectedImageIndex is not used, so a send file whose selected key is
      // TV4.ico still matches TV3.ico. For example, a JX send file node labelled "f <n>" under
      // user "abc" gives SendFile with user "abc", and the file and flow are split from the label
      // by Utilitiy. A miss returns a null node, and the exception it causes is caught and logged.
      Logging.DebugBegan();
      try {
        #region 引数情報を取得
        /* ========================================
         * 指定した値について、ノードの情報を取得します。
         * 情報取得後、ノードを処理へ返却する情報へ設定します。
         * ======================================== */
        TreeNode tnNode = this.tvwUser.GetNodeAt(x, y);                   // 指定したノードを取得
        this._NeoCommon.MessageID = "10201952";
        string jxProtocol = this._NeoCommon.GetFixedMessage();                          // プロトコルタイプ - JX
        this._NeoCommon.MessageID = "10201954";
        string zgnProtocol = this._NeoCommon.GetFixedMessage();                          // プロトコルタイプ - ZGN
        Common.IconType iconType;                                    // アイコンのタイプ
        string protocol = string.Empty;                          // プロトコルタイプ
        string user = string.Empty;                          // ユーザ
        string file = string.Empty;                          // ファイル
        string flow = string.Empty;                          // フロー
        string schedule = string.Empty;                          // スケジュール
        string fileMonitor = string.Empty;                          // ファイル監視
        Common.FlowType flowType = Common.FlowType.Normal;               // 通常／外字／帳票フロー

        // 対象のツリーコントロールを数値で取得
        this._NeoProtocol = string.Empty;
        ImageList.ImageCollection icImageCollection = this.imageList.Images;
        #endregion


        #region アイコンのタイプを判定
        // The root uses image index 0, which is TB0.ico in the designer's image list.
        if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TB0.ico")) {                              // 監視
          iconType = Common.IconType.System;
        }
        else if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TV23.ico")
            || tnNode.ImageIndex == icImageCollection.IndexOfKey("TV24.ico")) {                       // JX ツリー
          iconType = Common.IconType.RootJX;
          this._NeoProtocol = jxProtocol;
          // protocol starts empty, so the += in each branch amounts to an assignment.
          protocol += Neo.UI.NeoTreeUser.Jxc_Protocol;
        }
        else if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TV25.ico")
            || tnNode.ImageIndex == icImageCollection.IndexOfKey("TV26.ico")) {                       // ZGN ツリー
          iconType = Common.IconType.RootZGN;
          this._NeoProtocol = zgnProtocol;
          protocol += Neo.UI.NeoTreeUser.Zgn_Protocol;
        }
        else if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TV1.ico")
            || tnNode.ImageIndex == icImageCollection.IndexOfKey("TV2.ico")) {                       // JX ユーザ
          iconType = Common.IconType.User;
          user += tnNode.Text;
          protocol += Neo.UI.NeoTreeUser.Jxc_Protocol;
          this._NeoProtocol = jxProtocol;
        }
        else if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TV3.ico")) {                         // 送信フローファイル
          iconType = Common.IconType.SendFile;
          user += tnNode.Parent.Text;
          file += Utilitiy.GetFileOfTreeUser(tnNode.Text);
          flow += Utilitiy.GetFlowOfTreeUser(tnNode.Text);
          protocol += Neo.UI.NeoTreeUser.Jxc_Protocol;
          this._NeoProtocol = jxProtocol;
        }
        else if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TV5.ico")) {                         // 受信フローファイル
          iconType = Common.IconType.ReceiveFile;
          // A JX receive file sits under the receive-box node, so its user is two levels up. A ZGN
          // receive file at the TV31.ico key hangs directly under its user.
          user += tnNode.Parent.Parent.Text;
          file += Utilitiy.GetFileOfTreeUser(tnNode.Text);
          flow += Utilitiy.GetFlowOfTreeUser(tnNode.Text);
          protocol += Neo.UI.NeoTreeUser.Jxc_Protocol;
          this._NeoProtocol = jxProtocol;
        }
        else if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TV27.ico")
            || tnNode.ImageIndex == icImageCollection.IndexOfKey("TV28.ico")) {                       // ZGN ユーザ
          iconType = Common.IconType.User;
          user += tnNode.Text;
          protocol += Neo.UI.NeoTreeUser.Zgn_Protocol;
          this._NeoProtocol = zgnProtocol;
        }
        else if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TV29.ico")) {                         // 送信フローファイル
          iconType = Common.IconType.SendFile;
          user += tnNode.Parent.Text;
          file += Utilitiy.GetFileOfTreeUser(tnNode.Text);
          flow += Utilitiy.GetFlowOfTreeUser(tnNode.Text);
          protocol += Neo.UI.NeoTreeUser.Zgn_Protocol;
          this._NeoProtocol = zgnProtocol;
          // NeoImageIndex is recorded only for ZGN files, and setFocus compares it when the
          // context menu is enabled.
          this._NeoImageIndex = tnNode.ImageIndex;
        }
        else if (tnNode.ImageIndex == icImageCollection.IndexOfKey("TV31.ico")) {                         // 受信フローファイル
          iconType = Common.IconType.ReceiveFile;
          user += tnNode.Parent.Text;
          file += Utilitiy.GetFileOfTreeUser(tnNode.Text);
          flow += Utilitiy.GetFlowOfTreeUser(tnNode.Text);
          protocol += Neo.UI.NeoTreeUser.Zgn_Protocol;
          this._NeoProtocol = zgnProtocol;
          this._NeoImageIndex = tnNode.ImageIndex;
        }
        else {                                                            // 受信フロー[BOX]
          // Any image not matched above counts as a JX receive box. In setTreeNode that is the
          // TV7.ico node, whose parent is the user node.
          iconType = Common.IconType.Receive;
          user += tnNode.Parent.Text;
          file += "box";
          flow += string.Empty;
          protocol += Neo.UI.NeoTreeUser.Jxc_Protocol;
          this._NeoProtocol = jxProtocol;
        }
        #endregion


        #region 引数情報を設定
        // With the menu enabled, every value goes to the shared Common instance; schedule and
        // fileMonitor are empty and flowType is Normal here. Otherwise only the user, file and
        // protocol code are kept in this control's own fields.
        if (this._NeoContextMenuVisible) {
          this._NeoCommon.NeoSelectedIconType        = iconType;
          this._NeoCommon.NeoSelectedProtocol        = protocol;
          this._NeoCommon.NeoSelectedUser            = user;
          this._NeoCommon.NeoSelectedFile            = file;
          this._NeoCommon.NeoSelectedFlow            = flow;
          this._NeoCommon.NeoSelectedSchedule        = schedule;
          this._NeoCommon.NeoSelectedFileMonitor     = fileMonitor;
          this._NeoCommon.NeoParentFlowType          = flowType;

        } else {
          this._NeoUser = user;
          this._NeoFile = file;
          this._NeoSelectedProtocol = protocol;
        }

        // Makes the clicked node the tree's selection as well.
        this.tvwUser.SelectedNode = tnNode;
        #endregion
      } catch (Exception ex) {
        Logging.DebugException(ex);
      }
    }


    /// <summary>
    /// ファイル型式から送受信を推測して返却します。
    /// </summary>
    /// <param name="fileType">ファイル型式</param>
    /// <returns>送受信を返却（送信：Send、受信：Receive）</returns>
    public string GetSendOrReceive(string fileType) {
      // Maps send codes 3 and 15 to "Send" and receive codes 7 and 17 to "Receive". For example,
      // "15" gives "Send", and an unknown code gives an empty string. A null fileType throws at
      // the first Equals.
      if (fileType.Equals(FileOfSend)) {
        return "Send";
      }
      else if (fileType.Equals(FileOfReceive)) {
        return "Receive";
      } else if (fileType.Equals(zgnFileOfSend)) {
        return "Send";
      } else if (fileType.Equals(zgnFileOfReceive)) {
        return "Receive";
      }
      return string.Empty;
    }
    #region 基点となる節を作成するメソッド（setTreeNode）
    /// <summary>
    /// 基点となる節を作成します。
    /// </summary>
    /// <param name="dtTree">表示するツリー</param>
    /// <param name="rootNode">ツリーコントロールのルートノード</param>
    private void setTreeNode(DataTable dtTree, TreeNode rootNode) {
      // Rows are walked in order, and the current user node is reused while consecutive rows
      // belong to the same user. Send files hang under the user node. A JX receive file hangs
      // under the receive-box node created earlier for the same user, and a ZGN receive file hangs
      // directly under the user.
      Logging.DebugBegan();
      TreeNode userNode = null;
      TreeNode userBoxFileNode = null;
      TreeNode fileNode = null;
      // Both branch nodes are created even when a license hides them. A user placed under a branch
      // that was not added stays out of the tree.
      TreeNode jxTreeNode = new TreeNode();
      TreeNode zgnTreeNode = new TreeNode();
      if (this._LicenseJX == 0 || this._LicenseJX == 1) {
        this.createJXTreeNode(jxTreeNode, this._NeoJX);
        rootNode.Nodes.Add(jxTreeNode);
      }
      if (this._LicenseZgn == 0 || this._LicenseZgn == 1) {
        this.createZgnTreeNode(zgnTreeNode, this._NeoZgn);
        rootNode.Nodes.Add(zgnTreeNode);
      }


      foreach (DataRow r in dtTree.Rows) {
        // UserType and FileType are read with ToString, so DBNull in those columns yields an empty
        // string.
        string user     = r.IsNull("User")       ? null : (string)r["User"];       // ユーザ名を取得
        string protocol = r.IsNull("Protocol")   ? null : (string)r["Protocol"];   // プロトコル名を取得
        string comment  = r.IsNull("Comment")    ? null : (string)r["Comment"];    // コメントを取得
        string fileName = string.Empty;
        string userType = r["UserType"].ToString();                                // ユーザ区分を取得
        string fileType = r["FileType"].ToString();                                // ファイル区分を取得
        string file     = r.IsNull("File")       ? null : (string)r["File"];       // ファイル名を取得
        string sendOrReceive = string.Empty;                                                  // 送受信を取得

        // [ユーザ]ノードに配下が存在していない場合
        if (userNode == null || !userNode.Text.Equals(user) || userNode.ImageIndex != Common.TryParseInt(userType)) {
          userNode = new TreeNode();
          this.createUserTreeNode(userNode, user, userType, comment);
          // A protocol other than JXC or ZGN gives a user node with no parent, so its files do not
          // appear.
          if (protocol.Equals(Neo.UI.NeoTreeUser.Jxc_Protocol)) {
            jxTreeNode.Nodes.Add(userNode);
          } else if (protocol.Equals(Neo.UI.NeoTreeUser.Zgn_Protocol)) {
            zgnTreeNode.Nodes.Add(userNode);
          }
          // A new user starts without a box node, so a JX receive file needs a box row earlier for
          // the same user.
          fileNode = null;
          userBoxFileNode = null;
        }
        // [ファイル]（[送信フローファイル]または[受信フローファイル]）ノードを作成
        if (!string.IsNullOrEmpty(fileType)) {          // ファイルチェック
          // [送信フローファイル]を作成
          if (fileType.Equals(FileOfSend) || fileType.Equals(zgnFileOfSend)) {
            sendOrReceive = "Send";
            fileName = StaticHelper.GetName(protocol, user, file, sendOrReceive);
            if (!string.IsNullOrEmpty(fileName)) {
              // The display name is appended in angle brackets. For example, file "A" with name
              // "B" is shown as "A <B>". SelectedIcon and setFocus pass the label to
              // Utilitiy.GetFileOfTreeUser to get the file part back.
              file = file + " <" + fileName + ">";
            }
            fileNode = new TreeNode();
            this.createFileTreeNode(fileNode, user, file, fileType, comment);
            userNode.Nodes.Add(fileNode);
          }
          // [受信フローファイル]を作成
          if (fileType.Equals(FileOfReceive) || fileType.Equals(zgnFileOfReceive)) {
            // [受信フローBOXノード]を作成
            if (protocol.Equals(Neo.UI.NeoTreeUser.Jxc_Protocol) && file.Equals("BoxReceive")) {
              userBoxFileNode = new TreeNode();
              this.createFileTreeNode(userBoxFileNode, user, string.Empty, "BoxReceive", comment);
              userNode.Nodes.Add(userBoxFileNode);
            }

            // [受信フローファイル]配下にファイルノードを作成
            if (!file.Equals("BoxReceive")) {
              sendOrReceive = "Receive";
              fileName = StaticHelper.GetName(protocol, user, file, sendOrReceive);
              if (!string.IsNullOrEmpty(fileName)) {
                file = file + " <" + fileName + ">";
              }
              fileNode = new TreeNode();
              this.createFileTreeNode(fileNode, user, file, fileType, comment);
              if (protocol.Equals(Neo.UI.NeoTreeUser.Jxc_Protocol)) {
                userBoxFileNode.Nodes.Add(fileNode);
              } else if (protocol.Equals(Neo.UI.NeoTreeUser.Zgn_Protocol)) {
                userNode.Nodes.Add(fileNode);
              }
            }
          }
        }
      }
    }

    /// <summary>
    /// Builds an empty table with columns named by TreeListColumns, whose types come from type-name
    /// strings in the resources. The table is added to dsTreeJXC, so it has a parent DataSet.
    /// </summary>
    private DataTable createJXCDataTable() {
      Logging.DebugBegan();
      //中颯のデータセット（テーブル）を作成
      this.dsTreeJXC = new DataSet(Resources.Index.TreeDataSetName);
      DataTable dtTbl1 = this.dsTreeJXC.Tables.Add(Resources.Index.TreeDataTableName);

      //読込対象カラムをテーブルに追加
      dtTbl1.Columns.Add(TreeListColumns.Id.ToString(), Type.GetType(Resources.Index.DataTypeInt));
      dtTbl1.Columns.Add(TreeListColumns.Protocol.ToString(), Type.GetType(Resources.Index.DataTypeString));
      dtTbl1.Columns.Add(TreeListColumns.UserImageIndex.ToString(), Type.GetType(Resources.Index.DataTypeInt));
      dtTbl1.Columns.Add(TreeListColumns.User.ToString(), Type.GetType(Resources.Index.DataTypeString));
      dtTbl1.Columns.Add(TreeListColumns.FileImageIndex.ToString(), Type.GetType(Resources.Index.DataTypeInt));
      dtTbl1.Columns.Add(TreeListColumns.File.ToString(), Type.GetType(Resources.Index.DataTypeString));
      dtTbl1.Columns.Add(TreeListColumns.PackageCheckSum.ToString(), Type.GetType(Resources.Index.DataTypeString));
      dtTbl1.Columns.Add(TreeListColumns.Comment.ToString(), Type.GetType(Resources.Index.DataTypeString));
      return dtTbl1;
    }
    /// <summary>
    /// テーブルにデータ行を追加
    /// </summary>
    /// <param name="dtZgnTree">対象テーブル</param>
    /// <param name="drUser">ユーザ情報</param>
    /// <returns>行データ</returns>
    private DataRow createUserRow(DataTable dtZgnTree, DataRow drUser) {
      // The row is only created here, not added; the caller adds it. Protocol and user image index
      // come from resource values, and user and comment come from the settings row.
      Logging.DebugBegan();
      //中颯のデータセット（テーブル）を作成
      DataRow dr = dtZgnTree.NewRow();
      dr[TreeListColumns.Protocol.ToString()]       = Resources.Index.ProtocolName;
      dr[TreeListColumns.UserImageIndex.ToString()] = Common.TryParseInt(Resources.Index.ImageIndexUser);
      dr[TreeListColumns.User.ToString()]           = (string)drUser["User"];
      dr[TreeListColumns.Comment.ToString()]        = (string)drUser["Comment"];
      return dr;
    }
    /// <summary>
    /// テーブルにデータ行を追加
    /// </summary>
    /// <param name="dtZgnTree">対象テーブル</param>
    /// <param name="drUser">ユーザ情報</param>
    /// <param name="drFile">ファイル情報</param>
    /// <returns>行データ</returns>
    private DataRow createFileRow(DataTable dtZgnTree, DataRow drUser, DataRow drFile) {
      Logging.DebugBegan();
      //中颯のデータセット（テーブル）を作成
      DataRow dr = dtZgnTree.NewRow();
      dr[TreeListColumns.Protocol.ToString()]       = Resources.Index.ProtocolName;
      dr[TreeListColumns.UserImageIndex.ToString()] = Common.TryParseInt(Resources.Index.ImageIndexUser);
      dr[TreeListColumns.User.ToString()]           = (string)drUser["User"];
      // Any SendOrReceive value other than "Send", "BoxReceive" included, gets the receive image
      // index.
      dr[TreeListColumns.FileImageIndex.ToString()] = ((string)drFile["SendOrReceive"]).Equals("Send") ? Common.TryParseInt(Resources.Index.ImageIndexSendFile) : Common.TryParseInt(Resources.Index.ImageIndexReceiveFile);
      dr[TreeListColumns.File.ToString()]           = (string)drFile["File"];
      // The comment column is picked by direction: BoxReceive reads JXCBOX_Comment, Send reads
      // JXCSend_Comment, and anything else reads JXCReceive_Comment.
      if (((string)drFile["SendOrReceive"]).Equals("BoxReceive")) {
        dr[TreeListColumns.Comment.ToString()]      = (string)drFile["JXCBOX_Comment"];
      }
      else {
        dr[TreeListColumns.Comment.ToString()]      = ((string)drFile["SendOrReceive"]).Equals("Send") ? (string)drFile["JXCSend_Comment"] : (string)drFile["JXCReceive_Comment"];
      }
      return dr;
    }

    /// <summary>
    /// For a license of 0 or 1, each user row is followed by all file rows of the same user. Names
    /// are compared with case-sensitive Equals, which gives the grouping that setTreeNode relies
    /// on. Any other license returns the empty table with its columns.
    /// </summary>
    private DataTable getJXCTreeDataTable() {
      Logging.DebugBegan();

      DataTable dtTbl = this.createJXCDataTable();
      if (this.LicenseJX == 0 || this.LicenseJX == 1) {
        DataTable dtUser = this._DstUser.Tables[0];
        DataTable dtFile = this._DstFile.Tables[0];

        foreach (DataRow ur in dtUser.Rows) {
          dtTbl.Rows.Add(this.createUserRow(dtTbl, ur));
          foreach (DataRow fr in dtFile.Rows) {
            if (((string)ur["User"]).Equals((string)fr["User"]))
            {
              dtTbl.Rows.Add(this.createFileRow(dtTbl, ur, fr));
            }
          }
        }
      }

      return dtTbl;
    }
    /// <summary>
    /// TreePane.Edit fills DsZgnTree, and its first table becomes the ZGN rows. The license is
    /// checked after Edit, so for values other than 0 or 1 the result is replaced by an empty table
    /// that adds no rows when merged.
    /// </summary>
    private DataTable getZGNTreeDataTable() {
      Logging.DebugBegan();
      DataTable dtZgnTree = new DataTable();
      Privano.Neo.Zgn.Biz.TreePane treePaneBl = new Privano.Neo.Zgn.Biz.TreePane();
      treePaneBl.Edit();
      dtZgnTree = treePaneBl.DsZgnTree.Tables[0];
      if (this.LicenseZgn != 0 && this.LicenseZgn != 1) {
        dtZgnTree = new DataTable();
      }

      return dtZgnTree;
    }

    /// <summary>
    /// 必要な情報を取得します。
    /// </summary>
    private void readSettings() {
      // Runs only when the context menu is disabled. It builds fresh user and file lists, lets
      // ReadAllUser fill them, and collects read errors in errorList.
      Logging.DebugBegan();
      if (!this._NeoContextMenuVisible) {
        //配置設定からユーザ配置情報・ファイル配置情報を再取得
        ErrorList errorList = new ErrorList();
        this._DstUser = Settings.CreateUserList();
        this._DstFile = Settings.CreateFileList();
        this._NeoSettings.ReadAllUser(_DstUser, _DstFile, ref errorList);
        // Each error is logged as a failed operation, with its position and message joined into
        // one text.
        for (int i = 0; i < errorList.Count; i++) {
          string message = string.Empty;
          message += errorList[i].Position;
          message += errorList[i].ErrorMessage;
          this._NeoLogger.OperationID = "10000002";
          this._NeoLogger.OperationStatus = Logging.OperationStatusType.Failure;
          this._NeoLogger.OperationAppend(this.Text, string.Empty, string.Empty, message);
        }
      }
    }


    /// <summary>
    /// [後続JX]ルートノードを作成します。
    /// </summary>
    private void createJXTreeNode(TreeNode jxNode, string nodeName) {
      Logging.DebugBegan();
      // Starts with the closed-branch key TV23.ico. AfterExpand changes it to TV24.ico, and
      // AfterCollapse changes it back.
      jxNode.Text = nodeName;
      jxNode.ImageIndex = this.imageList.Images.IndexOfKey("TV23.ico");
      jxNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV23.ico");
    }


    /// <summary>
    /// [ZGｰWEB プロトコル]ルートノードを作成します。
    /// </summary>
    private void createZgnTreeNode(TreeNode zgnNode, string nodeName) {
      Logging.DebugBegan();
      zgnNode.Text = nodeName;
      zgnNode.ImageIndex = this.imageList.Images.IndexOfKey("TV25.ico");
      zgnNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV25.ico");
    }


    /// <summary>
    /// [ユーザ]ノードを作成します。
    /// </summary>
    private void createUserTreeNode(TreeNode targetNode, string user, string type, string comment) {
      Logging.DebugBegan();
      targetNode.Text = user;
      // A type other than the JX or ZGN user code leaves the node's default image index.
      if (type.Equals(jxUser)) {
        targetNode.ImageIndex = this.imageList.Images.IndexOfKey("TV1.ico");
        targetNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV1.ico");
      }
      else if(type.Equals(zgnUser)) {
        targetNode.ImageIndex = this.imageList.Images.IndexOfKey("TV27.ico");
        targetNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV27.ico");
      }
      targetNode.ToolTipText = comment;
    }


    /// <summary>
    /// [送受信フローファイル]ノードを作成します。
    /// </summary>
    private void createFileTreeNode(TreeNode targetNode, string user, string file, string type, string comment) {
      Logging.DebugBegan();
      // ImageIndex and SelectedImageIndex get different keys, such as TV3.ico and TV4.ico, so a
      // selected node shows another icon while SelectedIcon still classifies it by ImageIndex. An
      // unknown type leaves Text empty, but Tag and ToolTipText are still set.
      switch (type) {
        case FileOfSend:
          targetNode.Text = file;
          targetNode.ImageIndex = this.imageList.Images.IndexOfKey("TV3.ico");
          targetNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV4.ico");
          break;
        case FileOfReceive:
          targetNode.Text = file;
          targetNode.ImageIndex = this.imageList.Images.IndexOfKey("TV5.ico");
          targetNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV6.ico");
          break;
        case zgnFileOfSend:
          targetNode.Text = file;
          targetNode.ImageIndex = this.imageList.Images.IndexOfKey("TV29.ico");
          targetNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV30.ico");
          break;
        case zgnFileOfReceive:
          targetNode.Text = file;
          targetNode.ImageIndex = this.imageList.Images.IndexOfKey("TV31.ico");
          targetNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV32.ico");
          break;
        case "BoxReceive":
          // A box node shows the fixed receive-box text and ignores the file argument.
          targetNode.Text = this._ReceiveBox;
          targetNode.ImageIndex = this.imageList.Images.IndexOfKey("TV7.ico");
          targetNode.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV11.ico");
          break;
      }
      targetNode.Tag = type;
      targetNode.ToolTipText = comment;
    }


    /// <summary>
    /// 送受信フラグで指定した内容に基づき情報テーブルを作成します。
    /// </summary>
    /// <param name="dtTree">ツリー情報が記録されている対象のテーブル</param>
    /// <returns>作成したテーブル</returns>
    private DataTable createTreeDataTable(DataTable dtTree) {
      // Filters the merged rows through a DataView and copies them into a clone with the same
      // columns. For example, "Send" keeps FileType 3 and 15. Rows without a file type are
      // dropped, but setTreeNode still builds user nodes from the file rows. A flag that is
      // neither Send nor Receive sets no filter, so every row is copied.
      DataView dvTree = new DataView(dtTree);     // ツリー情報
      DataTable dtTreeSendRecv = dtTree.Clone();  // 送受信ファイルツリー情報
      if (this.NeoSendOrReceive.Equals(Common.SendOrReceive.Send.ToString())) {
        dvTree.RowFilter = Utility.QualifyWhereCondition("FileType IN ( '{0}','{1}' )", new string[] { FileOfSend, zgnFileOfSend });
      }
      else if (this.NeoSendOrReceive.Equals(Common.SendOrReceive.Receive.ToString())) {
        dvTree.RowFilter = Utility.QualifyWhereCondition("FileType IN ( '{0}','{1}' )", new string[] { FileOfReceive, zgnFileOfReceive });
      }

      foreach (DataRowView r in dvTree) {
        DataRow dr = dtTreeSendRecv.NewRow();
        for (int i = 0; i < dr.Table.Columns.Count - 1; i++) {
          string colName = dr.Table.Columns[i].ColumnName;
          dr[colName] = r[colName];
        }
        dtTreeSendRecv.Rows.Add(dr);
      }
      return dtTreeSendRecv;
    }
    #endregion メソッド定義
    /// <summary>
    /// 全てのコンテキストメニューアイテムのプロパティ設定を行います。
    /// </summary>
    /// <param name="visible">表示：true、非表示：false</param>
    private void allVisibleToolStripItem(bool visible) {
      // Hides every item, the separators included, so visibleToolStripItem only has to turn items
      // back on.
      Logging.DebugBegan();
      foreach (ToolStripItem tsiItem in this.contextMenuStrip.Items) {
        tsiItem.Visible = visible;
      }
    }


    /// <summary>
    /// コンテキストメニューアイテムのプロパティ設定を行います。
    /// </summary>
    private void visibleToolStripItem() {
      // At the system root, the JX and ZGN new-user items follow NewUserMenuVisible when their
      // license is 0 or 1, and the generic new-user item stays hidden. At other nodes the generic
      // item is shown instead.
      Logging.DebugBegan();
      newJXUserToolStripMenuItem.Visible = false;
      newZGNUserToolStripMenuItem.Visible = false;
      // 新規ユーザメニューの有効無効を制御
      if (this._NeoCommon.NeoSelectedIconType.Equals(Common.IconType.System)) {
        if (this._LicenseJX == 0 || this._LicenseJX == 1) {
          newJXUserToolStripMenuItem.Visible = this._NewUserMenuVisible;
        }
        if (this._LicenseZgn == 0 || this._LicenseZgn == 1) {
          newZGNUserToolStripMenuItem.Visible = this._NewUserMenuVisible;
        }

      } else {
        this.newUserToolStripMenuItem.Visible = this._NewUserMenuVisible;
      }
      // 新規送信フローメニューの有効無効を制御
      this.newSendToolStripMenuItem.Visible = this._NewSendFileMenuVisible;

      // 新規受信フローメニューの有効無効を制御
      this.newReceiveToolStripMenuItem.Visible = this._NewReceiveFileMenuVisible;

      // 編集メニューの有効無効を制御
      this.editToolStripMenuItem.Visible = this._EditSettingMenuVisible;

      // コピーメニューの有効無効を制御
      this.copyToolStripMenuItem.Visible = this._EditCopyMenuVisible;

      // 削除メニューの有効無効を制御
      this.deleteToolStripMenuItem.Visible = this._EditDeleteMenuVisible;

      // 実行メニューの有効無効を制御
      this.executeToolStripMenuItem.Visible = this._ExecuteMenuVisible;
      // The top separator shows only when Execute and at least one edit item are both visible. The
      // bottom one shows only when an edit item and a new item are both visible.
      if (this._ExecuteMenuVisible) {
        if (this._EditSettingMenuVisible || this._EditCopyMenuVisible || this._EditDeleteMenuVisible) {
          this.settingsToptoolStripSeparator.Visible = true;
        }
      }
      if (this._EditSettingMenuVisible || this._EditCopyMenuVisible || this._EditDeleteMenuVisible) {
        if (this._NewUserMenuVisible || this._NewSendFileMenuVisible || this._NewReceiveFileMenuVisible) {
          this.settingsBottomtoolStripSeparator.Visible = true;
        }
      }
    }


    /// <summary>
    /// プロトコル選択時のフォーカス位置を設定します。
    /// </summary>
    private void setFocus() {
      // Walks root, branch, user, file and, for JX, the receive files under a box. Each match
      // overwrites the previous selection, so the deepest and last match wins and the root is the
      // fallback. For example, a JX protocol with user "abc" and file "f1" selects the "f1 <name>"
      // node under ABC. The walk ends with a synthetic left click on the node it chose.
      Logging.DebugBegan();
      ImageList.ImageCollection icImageCollection = this.imageList.Images;

      #region ツリーコントロールの走査
      foreach (TreeNode node in this.tvwUser.Nodes) {
        this.tvwUser.SelectedNode = node;
        if (node.Nodes.Count != 0) {
          foreach (TreeNode nodeOfSecond in node.Nodes) {
            // NeoProtocol is compared with the branch text, which is why SelectedIcon stores the
            // fixed display text rather than the code.
            if (this.NeoProtocol.Equals(nodeOfSecond.Text)) {
              this.tvwUser.SelectedNode = nodeOfSecond;
              if (nodeOfSecond.Nodes.Count != 0) {
                if (this.NeoProtocol.Equals(this._NeoJX)) {
                  foreach (TreeNode nodeOfThird in nodeOfSecond.Nodes) {
                    if (this.NeoUser.ToLower().Equals(nodeOfThird.Text.ToLower())) {
                      this.tvwUser.SelectedNode = nodeOfThird;
                    }

                    if (nodeOfThird.Nodes.Count != 0) {
                      foreach (TreeNode nodeOfFourth in nodeOfThird.Nodes) {
                        string file = Utilitiy.GetFileOfTreeUser(nodeOfFourth.Text);
                        if (this.NeoUser.ToLower().Equals(nodeOfThird.Text.ToLower()) && this.NeoFile.ToLower().Equals(file.ToLower())) {
                          this.tvwUser.SelectedNode = nodeOfFourth;
                        }

                        if (nodeOfFourth.Nodes.Count != 0) {
                          foreach (TreeNode nodeOfFifth in nodeOfFourth.Nodes) {
                            string fileOfFifth = Utilitiy.GetFileOfTreeUser(nodeOfFifth.Text);
                            if (this.NeoUser.ToLower().Equals(nodeOfThird.Text.ToLower()) && this.NeoFile.ToLower().Equals(fileOfFifth.ToLower())) {
                              this.tvwUser.SelectedNode = nodeOfFifth;
                            }
                          }
                        }
                      }
                    }
                  }
                } else if (this.NeoProtocol.Equals(this._NeoZgn)) {
                  foreach (TreeNode nodeOfThird in nodeOfSecond.Nodes) {
                    if (this.NeoUser.ToLower().Equals(nodeOfThird.Text.ToLower())) {
                      this.tvwUser.SelectedNode = nodeOfThird;
                    }

                    if (nodeOfThird.Nodes.Count != 0) {
                      foreach (TreeNode nodeOfFourth in nodeOfThird.Nodes) {
                        string file = Utilitiy.GetFileOfTreeUser(nodeOfFourth.Text);
                        if (this._NeoContextMenuVisible) {
                          // With the menu enabled, a ZGN file also needs the matching image index,
                          // which separates a send file and a receive file with the same name.
                          if (this.NeoUser.ToLower().Equals(nodeOfThird.Text.ToLower()) && this.NeoProtocol.ToLower().Equals(nodeOfSecond.Text.ToLower()) && this.NeoFile.ToLower().Equals(file.ToLower()) && this.NeoImageIndex == nodeOfFourth.ImageIndex) {
                            this.tvwUser.SelectedNode = nodeOfFourth;
                          }
                        } else {
                          if (this.NeoUser.ToLower().Equals(nodeOfThird.Text.ToLower()) && this.NeoProtocol.ToLower().Equals(nodeOfSecond.Text.ToLower()) && this.NeoFile.ToLower().Equals(file.ToLower())) {
                            // Without the menu, the direction comes from the image key: TV29.ico
                            // gives Send, and any other key gives Receive. For example, a TV31.ico
                            // file is chosen only when NeoSendOrReceive is "receive" in any case.
                            string target = (nodeOfFourth.ImageIndex == icImageCollection.IndexOfKey("TV29.ico") ? Common.SendOrReceive.Send.ToString() : Common.SendOrReceive.Receive.ToString());
                            if (target.ToLower().Equals(this.NeoSendOrReceive.ToLower())) {
                              this.tvwUser.SelectedNode = nodeOfFourth;
                            }
                          }
                        }
                      }
                    }
                  }
                }
              }
            }
          }
        }
      }
      #endregion
      TreeNodeMouseClickEventArgs e;
      // Passes the node's top-left corner so that the hit test in the click handler lands on the
      // chosen node. The handler then runs SelectedIcon and raises NodeMouseClick as a real click
      // would.
      e = new TreeNodeMouseClickEventArgs(this.tvwUser.SelectedNode, MouseButtons.Left, 1, this.tvwUser.SelectedNode.Bounds.Location.X, this.tvwUser.SelectedNode.Bounds.Location.Y);
      this.tvwUser_NodeMouseClick(this.tvwUser, e);
    }
    #region イベントハンドラ定義
    /// <summary>
    /// ノードが折りたたまれたとき、アイコンをノードを閉じた状態に変更します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void tvwUser_AfterCollapse(object sender, TreeViewEventArgs e) {
      // Swaps open keys back to closed ones: TV24.ico to TV23.ico, TV26.ico to TV25.ico, TV2.ico
      // to TV1.ico, and TV28.ico to TV27.ico. SelectedImageIndex is set too, so a selected node
      // looks the same. SelectedIcon accepts both keys of each pair, so classification still works
      // in either state.
      Logging.DebugBegan();
      try {
        // 引数情報を設定
        if (e.Node.ImageIndex == this.imageList.Images.IndexOfKey("TV24.ico")) {
          e.Node.ImageIndex = this.imageList.Images.IndexOfKey("TV23.ico");
          e.Node.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV23.ico");
        }
        else if (e.Node.ImageIndex == this.imageList.Images.IndexOfKey("TV26.ico")) {
          e.Node.ImageIndex = this.imageList.Images.IndexOfKey("TV25.ico");
          e.Node.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV25.ico");

        }
        else if (e.Node.ImageIndex == this.imageList.Images.IndexOfKey("TV2.ico")) {
          e.Node.ImageIndex = this.imageList.Images.IndexOfKey("TV1.ico");
          e.Node.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV1.ico");
        }
        else if (e.Node.ImageIndex == this.imageList.Images.IndexOfKey("TV28.ico")) {
          e.Node.ImageIndex = this.imageList.Images.IndexOfKey("TV27.ico");
          e.Node.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV27.ico");
        }
      } catch (Exception ex) {
        Logging.DebugException(ex);
      }
    }


    /// <summary>
    /// ノードが開かれた時、アイコンをノードを開いた状態に変更します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void tvwUser_AfterExpand(object sender, TreeViewEventArgs e) {
      // Reverses the swap made on collapse for the same branch and user keys. File and box nodes
      // keep their icons.
      Logging.DebugBegan();
      try {
        // 引数情報を設定
        if (e.Node.ImageIndex == this.imageList.Images.IndexOfKey("TV23.ico")) {
          e.Node.ImageIndex = this.imageList.Images.IndexOfKey("TV24.ico");
          e.Node.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV24.ico");

        }
        else if (e.Node.ImageIndex == this.imageList.Images.IndexOfKey("TV25.ico")) {
          e.Node.ImageIndex = this.imageList.Images.IndexOfKey("TV26.ico");
          e.Node.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV26.ico");

        }
        else if (e.Node.ImageIndex == this.imageList.Images.IndexOfKey("TV1.ico")) {
          e.Node.ImageIndex = this.imageList.Images.IndexOfKey("TV2.ico");
          e.Node.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV2.ico");
        }
        else if (e.Node.ImageIndex == this.imageList.Images.IndexOfKey("TV27.ico")) {
          e.Node.ImageIndex = this.imageList.Images.IndexOfKey("TV28.ico");
          e.Node.SelectedImageIndex = this.imageList.Images.IndexOfKey("TV28.ico");
        }
      } catch (Exception ex) {
        Logging.DebugException(ex);
      }
    }


    /// <summary>
    /// ノードを選択した時、アイコンを反転（選択反転）文字色も変更します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void tvwUser_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e) {
      // Highlighting is done by hand: the node kept from the last click gets the tree's colors
      // back, and the new node gets them swapped. All menu items start hidden, and only a right
      // click with the menu enabled turns some back on. A click on blank space finds no node; it
      // clears the kept node and raises nothing.
      Logging.DebugBegan();
      try {
        this.allVisibleToolStripItem(false);

        // The node is found from the event coordinates, not from e.Node, so the synthetic click
        // from setFocus has to carry a point inside the node.
        TreeNode tvnCurrentNode = this.tvwUser.GetNodeAt(e.X, e.Y);        // 対象のノード
        // 保持しているノードを解除
        if (this._SelectedNode != null) {
          this._SelectedNode.BackColor = this.tvwUser.BackColor;           // ノードの背景色
          this._SelectedNode.ForeColor = this.tvwUser.ForeColor;           // ノードの文字色
        }

        this._SelectedNode = tvnCurrentNode;
        if (tvnCurrentNode != null) {
          // 選択したノードによって、表示処理の設定
          SelectedIcon(e.X, e.Y);
          //ノードクリック時のイベントハンドラを呼び出す
          this.NodeMouseClick(sender, e);

          //コンテキストメニュー表示とあり、右クリックの場合
          if (this._NeoContextMenuVisible && e.Button == MouseButtons.Right) {
            visibleToolStripItem();
          }
          // Foreground and background are swapped to mark the selected node.
          tvnCurrentNode.BackColor = this.tvwUser.ForeColor;
          tvnCurrentNode.ForeColor = this.tvwUser.BackColor;
        }

      } catch (Exception ex) {
        Logging.DebugException(ex);
      }

    }


    /// <summary>
    /// アイコンをダブルクリックしたときの処理です。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void tvwUser_NodeMouseDoubleClick(object sender, TreeNodeMouseClickEventArgs e) {
      // Double clicks are forwarded only when the context menu is enabled.
      Logging.DebugBegan();
      if (this._NeoContextMenuVisible) {
        this.NodeMouseDoubleClick(sender, e);
      }
    }

    /// <summary>
    /// 新規ユーザメニューをクリックしたときの動作をメインフォームに返却します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void newUserToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      // The menu item as sender and the original arguments are passed on unchanged; the selection
      // itself is already in the shared Common instance.
      this.MenuNewUserClick(sender, e);
    }

    /// <summary>
    /// 新規送信フローメニューをクリックしたときの動作をメインフォームに返却します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void newSendToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      this.MenuNewSendClick(sender, e);
    }

    /// <summary>
    /// 新規受信フローメニューをクリックしたときの動作をメインフォームに返却します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void newReceiveToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      this.MenuNewReceiveClick(sender, e);
    }

    /// <summary>
    /// 編集メニューをクリックしたときの動作をメインフォームに返却します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void editToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      this.MenuEditClick(sender, e);
    }

    /// <summary>
    /// コピーメニューをクリックしたときの動作をメインフォームに返却します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void copyToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      this.MenuCopyClick(sender, e);
    }

    /// <summary>
    /// 削除メニューをクリックしたときの動作をメインフォームに返却します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void deleteToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      this.MenuDeleteClick(sender, e);
    }


    /// <summary>
    /// 実行メニューをクリックしたときの動作をメインフォームに返却します。
    /// </summary>
    /// <param name="sender">イベント発生元</param>
    /// <param name="e">イベントデータ</param>
    private void executeToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      this.MenuExecuteClick(sender, e);
    }
    #endregion イベントハンドラ定義

    /// <summary>
    /// Relays the JX new-user item, which is shown only at the system root under a valid JX
    /// license.
    /// </summary>
    private void newJXUserToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      this.MenuNewJXUserClick(sender, e);
    }

    /// <summary>
    /// Relays the ZGN new-user item, which is shown only at the system root under a valid ZGN
    /// license.
    /// </summary>
    private void newZGNUserToolStripMenuItem_Click(object sender, EventArgs e) {
      Logging.DebugBegan();
      this.MenuNewZGNUserClick(sender, e);
    }
  }
}
