using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.UI.Resources;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Afp.Biz.Resources;

namespace Privano.Neo.UI
{
    /// <summary>
    /// 申請フロー＆Zgnネットワークオブジェクトの各名称を表示するTreeViewクラスです。
    /// </summary>
    public class NeoTreeAfp : UserControl
    {
        #region メンバ変数

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private String _NeoRootTreeName;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private String _NeoProtocol;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private String _NeoUser;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private String _NeoFlow;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private String _NeoSchedule;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private String _NeoFileMonitor;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _NeoContextMenuVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _NewFlowMenuVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _NewScheduleVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _NewFileMonitorVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _EditSettingMenuVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _EditCopyMenuVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _EditDeleteMenuVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _ExecuteMenuVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _ReExecuteMenuVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _FilterOnVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Boolean _FilterOffVisible;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Int32 _LicenseJX;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Int32 _LicenseZgn;

        /// <summary>
        /// プロパティ値を保管します。
        /// </summary>
        private Int32 _LicenseBasic;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(NodeMouseClick)を表します。
        /// </summary>
        public event TreeNodeMouseClickEventHandler NodeMouseClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(NodeMouseDoubleClick)を表します。
        /// </summary>
        public event TreeNodeMouseClickEventHandler NodeMouseDoubleClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MennNewFlowClick)を表します。
        /// </summary>
        public event EventHandler MenuNewFlowClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MennNewScheduleClick)を表します。
        /// </summary>
        public event EventHandler MenuNewScheduleClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MennNewFileMonitorClick)を表します。
        /// </summary>
        public event EventHandler MenuNewFileMonitorClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MenuEditClick)を表します。
        /// </summary>
        public event EventHandler MenuEditClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MenuCopyClick)を表します。
        /// </summary>
        public event EventHandler MenuCopyClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MenuDeleteClick)を表します。
        /// </summary>
        public event EventHandler MenuDeleteClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MenuExecuteClick)を表します。
        /// </summary>
        public event EventHandler MenuExecuteClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MenuReExecuteClick)を表します。
        /// </summary>
        public event EventHandler MenuReExecuteClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MenuFilterOnClick)を表します。
        /// </summary>
        public event EventHandler MenuFilterOnClick;

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラ(MenuFilterOffClick)を表します。
        /// </summary>
        public event EventHandler MenuFilterOffClick;

        /// <summary>
        /// 共通クラスのインスタンス化
        /// </summary>
        private Common _NeoCommon;

        /// <summary>
        /// 前の選択したノードを取得します。
        /// </summary>
        private TreeNode _SelectedNode;
        #endregion

        #region プロパティ
        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public String NeoRootTreeName
        {
            get
            {
                return this._NeoRootTreeName;
            }
            set
            {
                this._NeoRootTreeName = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public String NeoProtocol
        {
            get
            {
                return this._NeoProtocol;
            }
            set
            {
                this._NeoProtocol = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public String NeoUser
        {
            get
            {
                return this._NeoUser;
            }
            set
            {
                this._NeoUser = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public String NeoFlow
        {
            get
            {
                return this._NeoFlow;
            }
            set
            {
                this._NeoFlow = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public String NeoSchedule
        {
            get
            {
                return this._NeoSchedule;
            }
            set
            {
                this._NeoSchedule = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public String NeoFileMonitor
        {
            get
            {
                return this._NeoFileMonitor;
            }
            set
            {
                this._NeoFileMonitor = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Description("コンテキストメニューの表示要否を指定します。")]
        public Boolean NeoContextMenuVisible
        {
            get
            {
                return this._NeoContextMenuVisible;
            }
            set
            {
                this._NeoContextMenuVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public override ContextMenuStrip ContextMenuStrip
        {
            get
            {
                return base.ContextMenuStrip;
            }
            set
            {
                base.ContextMenuStrip = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        public TreeNode SelectedNode
        {
            get
            {
                return this.tvwFlow.SelectedNode;
            }
            set
            {
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean NewFlowMenuVisible
        {
            get
            {
                return this._NewFlowMenuVisible;
            }
            set
            {
                this._NewFlowMenuVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean NewScheduleVisible
        {
            get
            {
                return this._NewScheduleVisible;
            }
            set
            {
                this._NewScheduleVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean NewFileMonitorVisible
        {
            get
            {
                return this._NewFileMonitorVisible;
            }
            set
            {
                this._NewFileMonitorVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean EditSettingMenuVisible
        {
            get
            {
                return this._EditSettingMenuVisible;
            }
            set
            {
                this._EditSettingMenuVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean EditCopyMenuVisible
        {
            get
            {
                return this._EditCopyMenuVisible;
            }
            set
            {
                this._EditCopyMenuVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean EditDeleteMenuVisible
        {
            get
            {
                return this._EditDeleteMenuVisible;
            }
            set
            {
                this._EditDeleteMenuVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean ExecuteMenuVisible
        {
            get
            {
                return this._ExecuteMenuVisible;
            }
            set
            {
                this._ExecuteMenuVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean ReExecuteMenuVisible
        {
            get
            {
                return this._ReExecuteMenuVisible;
            }
            set
            {
                this._ReExecuteMenuVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean FilterOnVisible
        {
            get
            {
                return this._FilterOnVisible;
            }
            set
            {
                this._FilterOnVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Boolean FilterOffVisible
        {
            get
            {
                return this._FilterOffVisible;
            }
            set
            {
                this._FilterOffVisible = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Int32 LicenseJX
        {
            get
            {
                return this._LicenseJX;
            }
            set
            {
                this._LicenseJX = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Int32 LicenseZgn
        {
            get
            {
                return this._LicenseZgn;
            }
            set
            {
                this._LicenseZgn = value;
            }
        }

        /// <summary>
        /// プロパティ値を取得、または設定します。
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Int32 LicenseBasic
        {
            get
            {
                return this._LicenseBasic;
            }
            set
            {
                this._LicenseBasic = value;
            }
        }

        #endregion
        #region デザイナーが生成した、ツリーコンポーネント用 Windows フォーム デザイナーのサポートに必要です。

        private System.ComponentModel.IContainer components;

        #endregion
        #region デザイナーが生成した、ツリーコンポーネント用 Windows フォーム デザイナーのサポートに必要です。
        private ContextMenuStrip mnuContext;
        private ToolStripMenuItem treeNewFlowToolStripMenuItem;
        private ToolStripMenuItem treeEditToolStripMenuItem;
        private ToolStripMenuItem treeDeleteToolStripMenuItem;
        private ToolStripMenuItem treeExecuteToolStripMenuItem;
        private TreeView tvwFlow;
        private ImageList imgIcons;
        private ToolStripSeparator settingsBottomtoolStripSeparator;
        private ToolStripSeparator settingsToptoolStripSeparator;
        private ToolStripMenuItem treeNewScheduleToolStripMenuItem;
        private ToolStripMenuItem treeNewFileMonitorToolStripMenuItem;
        private ToolStripMenuItem treeCopyToolStripMenuItem;
        private ToolStripSeparator filteringToptoolStripSeparator;
        private ToolStripMenuItem filterOnToolStripMenuItem;
        private ToolStripMenuItem filterOffToolStripMenuItem;
        private ToolStripMenuItem treeReExecuteToolStripMenuItem;
        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public NeoTreeAfp()
        {
            // この呼び出しは、用に必要ですデザイナー
            this.InitializeComponent();
        }

      

        #endregion //コンストラクタ
        #region 公開メソッド

        /// <summary>
        /// TreeViewコントロールのノードを初期状態に戻します。
        /// </summary>
        public void SelectedRoot()
        {
            // デバッグログ出力
            Logging.DebugBegan();

            try
            {
                // TreeViewコントロールの選択情報クリア
                _NeoCommon.NeoSelectedIconType = Common.IconType.Root;
                _NeoCommon.NeoSelectedUser = String.Empty;
                _NeoCommon.NeoSelectedFile = String.Empty;
                _NeoCommon.NeoSelectedFlow = String.Empty;
                this.tvwFlow.SelectedNode = this.tvwFlow.Nodes[0];
                this.tvwFlow.Focus();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// データベースから取得したデータを元にツリーを再描画します。
        /// </summary>
        /// <param name="targetForm">対象フォーム</param>
        public void RePaint(Form targetForm)
        {
            RePaint(true, targetForm);
        }

        public void RePaint(Boolean view, Form targetForm)
        {
            // デバッグログ出力
            Logging.DebugBegan();

            targetForm.Cursor = Cursors.WaitCursor;

            try
            {
                // PGID作成
                this._NeoCommon = Common.GetInstance();

                // 申請フロー情報リスト作成処理
                StaticHelper.Reload();
                FlowTreeEntity treeEntity = (FlowTreeEntity)new ApplicationFlowBiz().Edit();

                // TreeViewコントロール初期化
                this.tvwFlow.Invalidate();
                this.tvwFlow.Nodes.Clear();

                //ルートを作成
                TreeNode root = new TreeNode(this._NeoRootTreeName, 0, 0);
                root.Name = "Root";

                // ルートをTreeViewに追加
                if (view)
                {
                    this.tvwFlow.Nodes.Add(root);
                }

                if (_LicenseBasic != (int)Common.LicenseType.DemoMode)
                {
                    // 申請フロー情報リストを元にツリーを作成
                    this.setTreeNode(treeEntity, root);
                }
                if (!view)
                {
                    this.tvwFlow.Nodes.Add(root);
                }

                treeEntity.Dispose();
                treeEntity = null;

                // ツリーを全開
                this.tvwFlow.ExpandAll();

                // ツリー部再描画
                this.tvwFlow.Refresh();

                // 選択フォーカスをセットする
                this.setFocus();

                if (this.tvwFlow.SelectedNode != null)
                {
                    this.tvwFlow.SelectedNode.EnsureVisible();
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                this.tvwFlow.Focus();
                if (!this._NeoCommon.IsProcessing)
                {
                    targetForm.Cursor = Cursors.Default;
                }
            }
        }

        /// <summary>
        /// ツリー全体を畳み込みます。
        /// </summary>
        public void CollapseAll()
        {
            // デバッグログ出力
            Logging.DebugBegan();

            this.tvwFlow.CollapseAll();
        }

        /// <summary>
        /// 指定された位置にあるノードを取得し、それを選択状態にします。
        /// </summary>
        /// <param name="x">X座標</param>
        /// <param name="y">Y座標</param>
        public void SelectedIcon(int x, int y)
        {
            // デバッグログ出力
            Logging.DebugBegan();

            // PGIDを取得
            _NeoCommon.MessageID = "10201952";
            String STRJX = _NeoCommon.GetFixedMessage();
            _NeoCommon.MessageID = "10201954";
            String STRZgn = _NeoCommon.GetFixedMessage();

            TreeNode treeNode = this.tvwFlow.GetNodeAt(x, y);

            // 選択状態のオブジェクトアイコン種別
            Common.IconType neoSelectedIconType;
            // 選択状態のプロトコル
            String neoSelectedProtocol = String.Empty;
            // 選択状態の利用者
            String neoSelectedUser = String.Empty;
            // 選択状態のファイル名
            String neoSelectedFile = String.Empty;
            // 選択状態のフロー番号
            String neoSelectedFlow = String.Empty;
            // 選択状態のスケジュール名
            String neoSelectedSchedule = String.Empty;
            // 選択状態のファイル更新監視名
            String neoSelectedFileMonitor = String.Empty;
            // 選択状態の上位フロー種別
            Common.FlowType neoParentFlowType = Common.FlowType._DummyFlowType;
            // 選択状態のプロトコル種別
            _NeoProtocol = String.Empty;

            // 指定されたインデックスの画像を切り出したIconを取得します
            ImageList.ImageCollection imgTemplateColle = this.imgIcons.Images;
            if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TB0.ico"))
            {
                neoSelectedIconType = Common.IconType.Root;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV23.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV24.ico"))
            {
                neoSelectedIconType = Common.IconType.JXTreeRoot;
                neoSelectedProtocol += Common.Protocol.JX.ToString();                              //プロトコル情報格納
                _NeoProtocol = STRJX;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV25.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV26.ico"))
            {
                neoSelectedIconType = Common.IconType.ZgnTreeRoot;
                neoSelectedProtocol = Common.Protocol.ZGN.ToString();                               //プロトコル情報格納
                _NeoProtocol = STRZgn;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV1.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV2.ico"))
            {// 選択状態が利用者
                neoSelectedIconType = Common.IconType.User;
                neoSelectedUser += treeNode.Text;
                neoSelectedProtocol += Common.Protocol.JX.ToString();                               //プロトコル情報格納
                _NeoProtocol = STRJX;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV17.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV18.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV37.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV38.ico"))
            {// 選択状態が送信ファイル
                neoSelectedIconType = Common.IconType.SendFile;

                //選択したツリーのフロー情報取得
                neoSelectedUser += treeNode.Parent.Text;
                neoSelectedProtocol += Common.Protocol.JX.ToString();                              //プロトコル情報格納
                _NeoProtocol = STRJX;

                // ツリーからファイルオブジェクト、フロー属性を抽出
                String tmpUser = String.Empty;
                Utilitiy.GetUserAndFileAndFlowOfFlowTreeNodeTag(Common.TryParseString(treeNode.Text), ref tmpUser, ref neoSelectedFile, ref neoSelectedFlow);

                // フロー種別を再取得
                neoParentFlowType = Common.FlowType.Send;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV13.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV14.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV41.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV42.ico"))
            {// 選択状態が受信ファイル
                neoSelectedIconType = Common.IconType.RevFile;

                //選択したツリーのフロー情報取得
                neoSelectedUser += treeNode.Parent.Parent.Text;
                neoSelectedProtocol += Common.Protocol.JX.ToString();                              //プロトコル情報格納
                _NeoProtocol = STRJX;

                // ツリーからファイルオブジェクト、フロー属性を抽出
                String tmpUser = String.Empty;
                Utilitiy.GetUserAndFileAndFlowOfFlowTreeNodeTag(Common.TryParseString(treeNode.Text), ref tmpUser, ref neoSelectedFile, ref neoSelectedFlow);

                // フロー種別を再取得
                neoParentFlowType = Common.FlowType.Receive;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV27.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV28.ico"))
            {
                neoSelectedIconType = Common.IconType.User;

                //選択したツリーのフロー情報取得
                neoSelectedUser += treeNode.Text;
                neoSelectedProtocol += Common.Protocol.ZGN.ToString();                              //プロトコル情報格納
                _NeoProtocol = STRZgn;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV33.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV34.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV43.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV44.ico"))
            {
                neoSelectedIconType = Common.IconType.SendFile;

                //選択したツリーのフロー情報取得
                neoSelectedUser += treeNode.Parent.Text;
                neoSelectedProtocol += Common.Protocol.ZGN.ToString();                              //プロトコル情報格納
                _NeoProtocol = STRZgn;

                // ツリーからファイルオブジェクト、フロー属性を抽出
                String tmpUser = String.Empty;
                Utilitiy.GetUserAndFileAndFlowOfFlowTreeNodeTag(Common.TryParseString(treeNode.Text), ref tmpUser, ref neoSelectedFile, ref neoSelectedFlow);

                // フロー種別を再取得
                neoParentFlowType = Common.FlowType.Send;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV35.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV36.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV45.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV46.ico"))
            {
                neoSelectedIconType = Common.IconType.RevFile;
                //選択したツリーのフロー情報取得
                neoSelectedUser += treeNode.Parent.Text;
                neoSelectedProtocol += Common.Protocol.ZGN.ToString();                              //プロトコル情報格納
                _NeoProtocol = STRZgn;

                // ツリーからファイルオブジェクト、フロー属性を抽出
                String tmpUser = String.Empty;
                Utilitiy.GetUserAndFileAndFlowOfFlowTreeNodeTag(Common.TryParseString(treeNode.Text), ref tmpUser, ref neoSelectedFile, ref neoSelectedFlow);

                // フロー種別を再取得
                neoParentFlowType = Common.FlowType.Receive;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV15.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV16.ico"))
            {
                neoSelectedIconType = Common.IconType.NoFile;

                //選択したツリーのフロー情報取得
                neoSelectedUser += treeNode.Text;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV21.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV22.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV47.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TV48.ico"))
            {
                neoSelectedIconType = Common.IconType.EmptyFile;

                //選択したツリーのフロー情報取得
                neoSelectedUser += treeNode.Parent.Text;
                neoSelectedFlow += treeNode.Text;

                neoParentFlowType = Common.FlowType.Empty;
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TB9_all.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TB11_all.ico"))
            {//選択状態がスケジュール
                neoSelectedIconType = Common.IconType.Schedule;

                // ツリーからフロー属性を抽出
                Utilitiy.GetUserAndFileAndFlowOfFlowTreeNodeTag(Common.TryParseString(treeNode.Tag), ref neoSelectedUser, ref neoSelectedFile, ref neoSelectedFlow);
                neoSelectedSchedule += treeNode.Text;

                if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV19.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV20.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV39.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV40.ico"))
                {
                    neoParentFlowType = Common.FlowType.SendAndReceive;
                    neoSelectedFlow = String.Empty;
                    neoSelectedProtocol += Common.Protocol.JX.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRJX;
                }
                else if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV17.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV18.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV37.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV38.ico"))
                {
                    neoParentFlowType = Common.FlowType.Send;
                    neoSelectedFile = String.Empty;
                    neoSelectedProtocol += Common.Protocol.JX.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRJX;
                }
                else if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV13.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV14.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV41.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV42.ico"))
                {
                    neoParentFlowType = Common.FlowType.Receive;
                    neoSelectedFile = String.Empty;
                    neoSelectedProtocol += Common.Protocol.JX.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRJX;
                }
                else if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV33.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV34.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV43.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV44.ico"))
                {
                    neoParentFlowType = Common.FlowType.Send;
                    neoSelectedFile = String.Empty;
                    neoSelectedProtocol += Common.Protocol.ZGN.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRZgn;
                }
                else if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV35.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV36.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV45.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV46.ico"))
                {
                    neoParentFlowType = Common.FlowType.Receive;
                    neoSelectedFile = String.Empty;
                    neoSelectedProtocol += Common.Protocol.ZGN.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRZgn;
                }
                else
                {
                    neoParentFlowType = Common.FlowType.Empty;
                    neoSelectedFile = String.Empty;
                }
            }
            else if (treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TB10_all.ico") || treeNode.ImageIndex == imgTemplateColle.IndexOfKey("TB12_all.ico"))
            {
                //選択状態がファイル更新監視
                neoSelectedIconType = Common.IconType.FileMonitor;

                // ツリーからフロー属性を抽出
                Utilitiy.GetUserAndFileAndFlowOfFlowTreeNodeTag(Common.TryParseString(treeNode.Tag), ref neoSelectedUser, ref neoSelectedFile, ref neoSelectedFlow);
                neoSelectedFileMonitor += treeNode.Text;

                if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV19.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV20.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV39.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV40.ico"))
                {
                    neoParentFlowType = Common.FlowType.SendAndReceive;
                    neoSelectedFlow = String.Empty;
                    neoSelectedProtocol += Common.Protocol.JX.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRJX;
                }
                else if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV17.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV18.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV37.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV38.ico"))
                {
                    neoParentFlowType = Common.FlowType.Send;
                    neoSelectedFile = String.Empty;
                    neoSelectedProtocol += Common.Protocol.JX.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRJX;
                }
                else if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV13.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV14.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV41.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV42.ico"))
                {
                    neoParentFlowType = Common.FlowType.Receive;
                    neoSelectedFile = String.Empty;
                    neoSelectedProtocol += Common.Protocol.JX.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRJX;
                }
                else if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV33.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV34.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV43.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV44.ico"))
                {
                    neoParentFlowType = Common.FlowType.Send;
                    neoSelectedFile = String.Empty;
                    neoSelectedProtocol += Common.Protocol.ZGN.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRZgn;
                }
                else if (treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV35.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV36.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV45.ico") || treeNode.Parent.ImageIndex == imgTemplateColle.IndexOfKey("TV46.ico"))
                {
                    neoParentFlowType = Common.FlowType.Receive;
                    neoSelectedFile = String.Empty;
                    neoSelectedProtocol += Common.Protocol.ZGN.ToString();                          //プロトコル情報格納
                    _NeoProtocol = STRZgn;
                }
                else
                {
                    neoParentFlowType = Common.FlowType.Empty;
                    neoSelectedFile = String.Empty;
                }
            }
            else
            {
                //選択状態が申請フロー
                neoSelectedIconType = Common.IconType.Flow;

                //選択したツリーのフロー情報取得
                neoSelectedUser += treeNode.Parent.Text;
                neoSelectedFile += "box";
                neoSelectedFlow += String.Empty;
                neoParentFlowType = Common.FlowType.SendAndReceive;
                neoSelectedProtocol += Common.Protocol.JX.ToString();                          //プロトコル情報格納
                _NeoProtocol = STRJX;
            }

            // MEMBERSクラスに選択情報格納
            _NeoCommon.NeoSelectedIconType = neoSelectedIconType;
            _NeoCommon.NeoSelectedProtocol = neoSelectedProtocol;
            _NeoCommon.NeoSelectedUser = neoSelectedUser;
            _NeoCommon.NeoSelectedFile = neoSelectedFile;
            _NeoCommon.NeoSelectedFlow = neoSelectedFlow;
            _NeoCommon.NeoSelectedSchedule = neoSelectedSchedule;
            _NeoCommon.NeoSelectedFileMonitor = neoSelectedFileMonitor;
            _NeoCommon.NeoParentFlowType = neoParentFlowType;

            this.tvwFlow.SelectedNode = treeNode;
        }

        #endregion

        #region 非公開メソッド

        /// <summary>
        /// 申請フローのツリー構造を構築します。
        /// </summary>
        /// <remarks>
        /// 申請フローのツリー構造を、フロー申請取得処理部で作成された
        /// 申請フロー情報(FlowTreeEntity)から再構成します。
        /// 再構成完了した該当ツリー構造を基に、Zgnネットワークのツリー構造を追加します。
        /// さらに、「未割当フォルダ」のツリー構造を作成し、他のルートに追加します。
        /// </remarks>
        /// <param name="entity">ツリー情報</param>
        /// <param name="root">ツリー情報の一番末端</param>
        private void setTreeNode(FlowTreeEntity entity, TreeNode root)
        {
            Logging.Debug("↓Performance start to structure tree.");
            TreeNode treeNodeUser = null;
            TreeNode treeNodeFile = null;
            TreeNode treeNodeFlow = null;
            TreeNode treeNodeSchedule = null;

            // PGIDを取得
            this._NeoCommon.MessageID = "10201952";
            String STRJX = this._NeoCommon.GetFixedMessage();
            this._NeoCommon.MessageID = "10201954";
            String STRZgn = this._NeoCommon.GetFixedMessage();

            String protocol = String.Empty;

            //-------------ツリーノードを動的に生成する

            //-------------JX-TreeNodeを動的に生成する
            TreeNode treeNodeJX = new TreeNode();
            if (LicenseJX == (int)Common.LicenseType.FreeMode || LicenseJX == (int)Common.LicenseType.ProductMode)
            {
                createJXTreeNode(treeNodeJX, STRJX);
                // ツリーに追加
                root.Nodes.Add(treeNodeJX);
            }

            //-------------Zgn-TreeNodeを動的に生成する
            TreeNode treeNodeZgn = new TreeNode();
            if (LicenseZgn == (int)Common.LicenseType.FreeMode || LicenseZgn == (int)Common.LicenseType.ProductMode)
            {
                createZgnTreeNode(treeNodeZgn, STRZgn);
                // ツリーに追加
                root.Nodes.Add(treeNodeZgn);
            }

            //-------------未作成-TreeNodeを動的に生成する
            TreeNode treeNodeNoCreate = new TreeNode(Privano.Neo.UI.Resources.Index.NoFileOfFlow.ToString(), entity.GetUserOfNoUser(), entity.GetUserOfNoUser());
            // ツリーに追加
            if (LicenseBasic == (int)Common.LicenseType.FreeMode || LicenseBasic == (int)Common.LicenseType.ProductMode)
            {
                root.Nodes.Add(treeNodeNoCreate);
            }

            for (int i = 0; i < entity.Count(); i++)
            {

                // 制御を返す
                Application.DoEvents();
                //ツリーを全開
                this.tvwFlow.ExpandAll();
                // ツリー部再描画
                this.tvwFlow.Refresh();

                // NodeEntityのプロトコルと、ユーザー名称の親子
                if (treeNodeUser == null || !treeNodeUser.Name.Equals(entity.GetUser(i)) || !protocol.Equals(entity.GetProtocol(i)))
                {
                    // Entityのプロトコルを格納
                    protocol = entity.GetProtocol(i);
                    treeNodeUser = new TreeNode(entity.GetUser(i), entity.GetUserType(i), entity.GetUserType(i) + 1);//利用者フォルダ作成
                    treeNodeUser.Name = entity.GetUser(i);//フォルダの識別名称を作成

                    // Nodeのプロトコルが基幹系の処理
                    // 行のプロトコルはフロー定義の通信の型名（Jxc / Zgn）：JX は JXC と比べます
                    if (protocol.ToUpper().Equals(Common.Protocol.JXC.ToString()))
                    {
                        // 希望プロトコルが基幹系と通常系
                        if (LicenseJX == (int)Common.LicenseType.FreeMode || LicenseJX == (int)Common.LicenseType.ProductMode)
                        {
                            // ツリーNodeのJXの名称の下に追加
                            treeNodeJX.Nodes.Add(treeNodeUser);
                        }
                    }
                    // Nodeのプロトコルがzgnの処理
                    if (protocol.ToUpper().Equals(Common.Protocol.ZGN.ToString()))
                    {
                        // 希望プロトコルがZgnと通常系
                        if (LicenseZgn == (int)Common.LicenseType.FreeMode || LicenseZgn == (int)Common.LicenseType.ProductMode)
                        {
                            // ツリーNodeのZgnの名称の下に追加
                            treeNodeZgn.Nodes.Add(treeNodeUser);
                        }
                    }

                    treeNodeFlow = null;
                    treeNodeFile = null;
                    treeNodeSchedule = null;
                }

                // NodeEntityのファイル種がボックスの場合
                if (entity.GetFileType(i) == entity.GetIndexOfJxcBox() || entity.GetFileType(i) == entity.GetIndexOfJxcBoxError())
                {
                    // スケジュール起動でないことのチェック
                    if (String.IsNullOrEmpty(entity.GetLauncherName(i)))
                    {
                        treeNodeFile = new TreeNode(entity.GetText(i), entity.GetFileType(i), entity.GetFileType(i) + 1);   // ツリーNode作成
                        treeNodeFile.Name = entity.GetName(i);                                                              // ツリーNodeの識別名称作成
                        treeNodeFile.Tag = treeNodeUser.Nodes.Add(treeNodeFile);                                                  // ツリーNodeを親下に作成
                    }
                }

                // NodeEntityのファイル名称が前のファイル名称と異なる、または未作成の場合
                if (treeNodeFlow == null || !treeNodeFlow.Name.Equals(entity.GetName(i)))
                {
                    // スケジュール起動でないことのチェック
                    if (String.IsNullOrEmpty(entity.GetLauncherName(i)))
                    {
                        // 送信フォルダのファイル情報作成
                        if (entity.GetFileType(i) == entity.GetIndexOfJxcSend() || entity.GetFileType(i) == entity.GetIndexOfZgnSend() || entity.GetFileType(i) == entity.GetIndexOfJxcSendError() || entity.GetFileType(i) == entity.GetIndexOfZgnSendError())
                        {
                            treeNodeFlow = new TreeNode(entity.GetText(i), entity.GetFileType(i), entity.GetFileType(i) + 1);       // ツリーNode作成
                            treeNodeFlow.Name = entity.GetName(i);                                                                  // ツリーNodeの識別名称作成
                            treeNodeFlow.ToolTipText = entity.GetComment(i);  // ツールチップにコメント追加
                            treeNodeUser.Nodes.Add(treeNodeFlow);                                                                         // ツリーNodeを親下に作成
                        }
                        // 受信フォルダのファイル情報作成
                        else if (entity.GetFileType(i) == entity.GetIndexOfJxcReceive() || entity.GetFileType(i) == entity.GetIndexOfZgnReceive() || entity.GetFileType(i) == entity.GetIndexOfJxcReceiveError() || entity.GetFileType(i) == entity.GetIndexOfZgnReceiveError())
                        {
                            treeNodeFlow = new TreeNode(entity.GetText(i), entity.GetFileType(i), entity.GetFileType(i) + 1);       // ツリーNode作成
                            treeNodeFlow.Name = entity.GetName(i);                                                                  // ツリーNodeの識別名称作成
                            treeNodeFlow.ToolTipText = entity.GetComment(i);  // ツールチップにコメント追加
                            if (protocol.ToUpper().Equals(Common.Protocol.JXC.ToString()))
                            {
                                // 基幹系は、ボックスのサブフォルダで作成
                                treeNodeFile.Nodes.Add(treeNodeFlow);                                                                         // ツリーNodeを親下に作成
                            }
                            else
                            {
                                // 標準系と【受信箱】は、申請者のサブフォルダで作成
                                treeNodeUser.Nodes.Add(treeNodeFlow);                                                                         // ツリーNodeを親下に作成
                            }
                        }
                        else if (entity.GetFileType(i) == entity.GetFileOfNoFile() || entity.GetFileType(i) == entity.GetFileOfNoFileError())
                        {
                            // NOFILEの場合は、NOFILEの親下に作成
                            treeNodeFlow = new TreeNode(entity.GetText(i), entity.GetFileType(i), entity.GetFileType(i) + 1);       // ツリーNode作成
                            treeNodeFlow.Name = entity.GetName(i);                                                                  // ツリーNodeの識別名称作成
                            treeNodeFlow.ToolTipText = entity.GetComment(i);  // ツールチップにコメント追加
                            treeNodeNoCreate.Nodes.Add(treeNodeFlow);                                                               // ツリーNodeを親下に作成
                        }
                    }
                }

                // NodeEntityの起動種別がスケジュールの場合、またはファイル更新監視の場合
                if (entity.GetLauncherType(i) == entity.GetWatchOfSchedule() || entity.GetLauncherType(i) == entity.GetWatchOfWatch())
                {
                    treeNodeSchedule = new TreeNode(entity.GetLauncherName(i), entity.GetLauncherType(i), entity.GetLauncherType(i) + 12);   // ツリーNode作成
                    treeNodeSchedule.Name = entity.GetName(i);                                                                              // ツリーNodeの識別名称作成
                    treeNodeSchedule.ToolTipText = entity.GetComment(i);  // ツールチップにコメント追加
                    treeNodeSchedule.Tag = entity.GetText(i);                                                                               // ツリーNodeに置くものについて

                    // NodeEntityのファイル種がボックスの場合
                    if (entity.GetFileType(i) == entity.GetIndexOfJxcBox() || entity.GetFileType(i) == entity.GetIndexOfJxcBoxError())
                    {

                        treeNodeFile.Nodes.Add(treeNodeSchedule);
                    }
                    else
                    {
                        // 親下に作成
                        // NodeEntityのファイル種がbox用(基幹)以外の場合

                        treeNodeFlow.Nodes.Add(treeNodeSchedule);                                                                           // ツリーNodeを親下に作成
                    }
                }
            }
            Logging.Debug("↑Performance start to structure tree.");
        }


        /// <summary>
        /// TreeNode形式のデータを作成をする。（JX用）
        /// </summary>
        /// <param name="jxNode">ツリーノードJXの名称</param>
        /// <param name="nodeName">JXの名称</param>
        private void createJXTreeNode(TreeNode jxNode, string nodeName)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            jxNode.Text = nodeName;
            // 黄色い箱の画像を指定する（基幹）
            jxNode.ImageIndex = imgIcons.Images.IndexOfKey("TV23.ico");
            jxNode.SelectedImageIndex = imgIcons.Images.IndexOfKey("TV23.ico");
        }

        /// <summary>
        /// TreeNode形式のデータを作成をする。（zgn用）
        /// </summary>
        /// <param name="zgnNode">ツリーノードzgnの名称</param>
        /// <param name="nodeName">zgnの名称</param>
        private void createZgnTreeNode(TreeNode zgnNode, string nodeName)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            zgnNode.Text = nodeName;
            // 黄色い箱の画像を指定する（標準）
            zgnNode.ImageIndex = imgIcons.Images.IndexOfKey("TV25.ico");
            zgnNode.SelectedImageIndex = imgIcons.Images.IndexOfKey("TV25.ico");
        }

        /// <summary>
        /// ノードメニューのToolStripItemのVisibleプロパティを一括で設定します。
        /// </summary>
        /// <param name="visible">設定値</param>
        private void allVisibleToolStripItem(Boolean visible)
        {
            // デバッグログ出力
            Logging.DebugBegan();

            foreach (ToolStripItem tooltripitem in this.mnuContext.Items)
            {
                tooltripitem.Visible = visible;
            }
        }

        /// <summary>
        /// ノードをクリックしたときに、ログインユーザのライセンスの有無によってノードメニューの表示/非表示を設定します。
        /// </summary>
        /// <param name="e">eの種類：TreeNodeMouseClickEventArgs</param>
        private void visibleToolStripItem(TreeNodeMouseClickEventArgs e)
        {
            // デバッグログ出力
            Logging.DebugBegan();

            this.treeExecuteToolStripMenuItem.Visible = this._ExecuteMenuVisible;
            this._ReExecuteMenuVisible = (e.Node.ImageIndex >= 27 && e.Node.ImageIndex <= 37 ? true : false);
            this.treeReExecuteToolStripMenuItem.Visible = this._ReExecuteMenuVisible;
            this.filterOnToolStripMenuItem.Visible = this._FilterOnVisible;
            this.filterOffToolStripMenuItem.Visible = this._FilterOffVisible;
            this.treeEditToolStripMenuItem.Visible = this._EditSettingMenuVisible;
            this.treeCopyToolStripMenuItem.Visible = this._EditCopyMenuVisible;
            this.treeDeleteToolStripMenuItem.Visible = this._EditDeleteMenuVisible;
            this.treeNewFlowToolStripMenuItem.Visible = this._NewFlowMenuVisible;
            this.treeNewScheduleToolStripMenuItem.Visible = this._NewScheduleVisible;
            this.treeNewFileMonitorToolStripMenuItem.Visible = this._NewFileMonitorVisible;

            if (this._ExecuteMenuVisible || this._ReExecuteMenuVisible)
            {
                if (this._FilterOnVisible || this._FilterOffVisible)
                {
                    this.filteringToptoolStripSeparator.Visible = true;
                }
            }
            if (this._FilterOnVisible || this._FilterOffVisible)
            {
                if (this._EditSettingMenuVisible || this._EditCopyMenuVisible || this._EditDeleteMenuVisible)
                {
                    this.settingsToptoolStripSeparator.Visible = true;
                }
                else if (this._NewFlowMenuVisible || this._NewScheduleVisible || this._NewFileMonitorVisible)
                {
                    this.settingsToptoolStripSeparator.Visible = true;
                }
            }
            if (_EditSettingMenuVisible || _EditCopyMenuVisible || _EditDeleteMenuVisible)
            {
                if (this._NewFlowMenuVisible || this._NewScheduleVisible || this._NewFileMonitorVisible)
                {
                    this.settingsBottomtoolStripSeparator.Visible = true;
                }
            }
        }

        /// <summary>
        /// 再描画、または選択状態の初期化が実行された際、初期の選択状態に戻します。
        /// </summary>
        private void setFocus()
        {
            // デバッグログ出力
            Logging.DebugBegan();

            // PGIDを取得
            this._NeoCommon.MessageID = "10201952";
            String STRJX = this._NeoCommon.GetFixedMessage();
            this._NeoCommon.MessageID = "10201954";
            String STRZgn = this._NeoCommon.GetFixedMessage();

            // 指定されたインデックスの画像を切り出したIconを取得します
            ImageList.ImageCollection imgTemplateColle = this.imgIcons.Images;

            // ■ ツリーを再描画して、選択状態をセットする
            foreach (TreeNode rootNode in this.tvwFlow.Nodes)
            {
                // ルートを選択
                this.tvwFlow.SelectedNode = rootNode;

                // JX名称及びZgn名称を探索する
                foreach (TreeNode treeNode in rootNode.Nodes)
                {
                    // 利用者名称、またはプロトコル名称と比較する
                    if (this.NeoProtocol.ToLower().Equals(treeNode.Text.ToLower()) || this.NeoUser.ToLower().Equals(treeNode.Text.ToLower()))
                    {
                        // 選択したノードをセット
                        this.tvwFlow.SelectedNode = treeNode;

                        // 子Nodeがある場合のみ配下を探索する
                        if (treeNode.Nodes.Count != 0)
                        {
                            // プロトコルが基幹系の処理
                            if (this.NeoProtocol.ToLower().Equals(STRJX.ToLower()))
                            {
                                // プロトコル下の利用者を探索する
                                foreach (TreeNode itemNode in treeNode.Nodes)
                                {
                                    // Userの名称が等しい処理を、ツリーに描画する
                                    if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()))
                                    {
                                        // 選択したノードをセット
                                        this.tvwFlow.SelectedNode = itemNode;
                                    }
                                    // 子Nodeがある場合は、Nodeの配下にフローの名称とNodeの比較に行く
                                    if (itemNode.Nodes.Count != 0)
                                    {
                                        // ユーザー下のフローを探索する
                                        foreach (TreeNode fileNode in itemNode.Nodes)
                                        {
                                            // フロー名称を申請フロー識別IDのみに整形する
                                            String tmpFlow = Utilitiy.GetFlowOfTreeFlow(fileNode.Text);

                                            // 利用者名称を一致して、フロー名称と比較する
                                            if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpFlow.ToLower()))
                                            {
                                                // 選択したノードをセット
                                                this.tvwFlow.SelectedNode = fileNode;
                                            }
                                            // 子Nodeがある場合は、Nodeの配下を探索する
                                            if (fileNode.Nodes.Count != 0)
                                            {
                                                // フロー配下のスケジュールを探索する
                                                foreach (TreeNode fileNodeItem in fileNode.Nodes)
                                                {
                                                    // フロー名称を申請フロー識別IDのみに整形する
                                                    String tmpSubFlow = Utilitiy.GetFlowOfTreeFlow(fileNodeItem.Text);

                                                    // 【受信箱】フォルダの場合、且つ、利用者名称を一致して、フロー名称と比較する
                                                    if (fileNodeItem.ImageIndex == imgTemplateColle.IndexOfKey("TV13.ico") || fileNodeItem.ImageIndex == imgTemplateColle.IndexOfKey("TV41.ico"))
                                                    {
                                                        if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpSubFlow.ToLower()))
                                                        {
                                                            // 選択したノードをセット
                                                            this.tvwFlow.SelectedNode = fileNodeItem;
                                                        }
                                                    }
                                                    else if (fileNodeItem.ImageIndex == imgTemplateColle.IndexOfKey("TB9_all.ico"))
                                                    {
                                                        // スケジュール名称の場合、且つ、利用者名称を一致して、フロー名称と一致し、スケジュール名称と比較する
                                                        if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpFlow.ToLower()) && this.NeoSchedule.ToLower().Equals(fileNodeItem.Text.ToLower()))
                                                        {
                                                            // 選択したノードをセット
                                                            this.tvwFlow.SelectedNode = fileNodeItem;
                                                        }
                                                    }
                                                    else if (fileNodeItem.ImageIndex == imgTemplateColle.IndexOfKey("TB10_all.ico"))
                                                    {
                                                        // ファイル更新監視名称の場合、且つ、利用者名称を一致して、フロー名称と一致し、ファイル更新監視名称と比較する
                                                        if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpFlow.ToLower()) && this.NeoFileMonitor.ToLower().Equals(fileNodeItem.Text.ToLower()))
                                                        {
                                                            // 選択したノードをセット
                                                            this.tvwFlow.SelectedNode = fileNodeItem;
                                                        }
                                                    }

                                                    // 子Nodeが存在する場合は配下を探索する
                                                    if (fileNodeItem.Nodes.Count != 0)
                                                    {
                                                        // 子Nodeが存在する場合のNode配下を探索する
                                                        foreach (TreeNode secondItemNode in fileNodeItem.Nodes)
                                                        {
                                                            if (secondItemNode.ImageIndex == imgTemplateColle.IndexOfKey("TB9_all.ico"))
                                                            {
                                                                // スケジュール名称の場合、且つ、利用者名称を一致して、フロー名称と一致し、スケジュール名称と比較する
                                                                if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpSubFlow.ToLower()) && this.NeoSchedule.ToLower().Equals(secondItemNode.Text.ToLower()))
                                                                {
                                                                    // 選択したノードをセット
                                                                    this.tvwFlow.SelectedNode = secondItemNode;
                                                                }
                                                            }
                                                            else if (secondItemNode.ImageIndex == imgTemplateColle.IndexOfKey("TB10_all.ico"))
                                                            {
                                                                // ファイル更新監視名称の場合、且つ、利用者名称を一致して、フロー名称と一致し、ファイル更新監視名称と比較する
                                                                if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpSubFlow.ToLower()) && this.NeoFileMonitor.ToLower().Equals(secondItemNode.Text.ToLower()))
                                                                {
                                                                    // 選択したノードをセット
                                                                    this.tvwFlow.SelectedNode = secondItemNode;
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
                            // プロトコルがzgnの処理
                            else if (this.NeoProtocol.Equals(STRZgn))
                            {
                                // プロトコル下の利用者を探索する
                                foreach (TreeNode itemNode in treeNode.Nodes)
                                {
                                    // Userの名称が等しい処理を、ツリーに描画する
                                    if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()))
                                    {
                                        // 選択したノードをセット
                                        this.tvwFlow.SelectedNode = itemNode;
                                    }
                                    // 子Nodeがある場合は、Nodeの配下にフローの名称とNodeの比較に行く
                                    if (itemNode.Nodes.Count != 0)
                                    {
                                        // ユーザー下のフローを探索する
                                        foreach (TreeNode fileNode in itemNode.Nodes)
                                        {
                                            // フロー名称を申請フロー識別IDのみに整形する
                                            String tmpFlow = Utilitiy.GetFlowOfTreeFlow(fileNode.Text);

                                            // 利用者名称を一致して、フロー名称と比較する
                                            if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpFlow.ToLower()))
                                            {
                                                // 選択したノードをセット
                                                this.tvwFlow.SelectedNode = fileNode;
                                            }
                                            // 子Nodeがある場合は、Nodeの配下を探索する
                                            if (fileNode.Nodes.Count != 0)
                                            {
                                                // フロー配下のスケジュールを探索する
                                                foreach (TreeNode fileNodeItem in fileNode.Nodes)
                                                {
                                                    if (fileNodeItem.ImageIndex == imgTemplateColle.IndexOfKey("TB9_all.ico"))
                                                    {
                                                        // 利用者名称を一致して、フロー名称を一致し、スケジュール名称と比較する
                                                        if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpFlow.ToLower()) && this.NeoSchedule.ToLower().Equals(fileNodeItem.Text.ToLower()))
                                                        {
                                                            // 選択したノードをセット
                                                            this.tvwFlow.SelectedNode = fileNodeItem;
                                                        }
                                                    }
                                                    else if (fileNodeItem.ImageIndex == imgTemplateColle.IndexOfKey("TB10_all.ico"))
                                                    {
                                                        // 利用者名称を一致して、フロー名称を一致し、ファイル更新監視名称と比較する
                                                        if (this.NeoUser.ToLower().Equals(itemNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpFlow.ToLower()) && this.NeoFileMonitor.ToLower().Equals(fileNodeItem.Text.ToLower()))
                                                        {
                                                            // 選択したノードをセット
                                                            this.tvwFlow.SelectedNode = fileNodeItem;
                                                        }
                                                    }
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                            // それ以外の対応
                            else
                            {
                                // 利用者名称を一致して、フロー名称を一致し、スケジュール名称と比較する
                                foreach (TreeNode itemNode in treeNode.Nodes)
                                {
                                    // フロー名称を申請フロー識別IDのみに整形する
                                    String tmpSubFlow = Utilitiy.GetFlowOfTreeFlow(itemNode.Text);

                                    // 利用者名称を一致して、フロー名称と比較する
                                    if (this.NeoUser.ToLower().Equals(treeNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpSubFlow.ToLower()))
                                    {
                                        // 選択したノードをセット
                                        this.tvwFlow.SelectedNode = itemNode;
                                    }
                                    // 子Nodeがある場合は、Nodeの配下にフローの名称とNodeの比較に行く
                                    if (itemNode.Nodes.Count != 0)
                                    {
                                        // 子Nodeが存在する場合のNode配下を探索する
                                        foreach (TreeNode secondItemNode in itemNode.Nodes)
                                        {
                                            if (secondItemNode.ImageIndex == imgTemplateColle.IndexOfKey("TB9_all.ico"))
                                            {
                                                // 利用者名称を一致して、フロー名称を一致し、スケジュール名称と比較する
                                                if (this.NeoUser.ToLower().Equals(treeNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpSubFlow.ToLower()) && this.NeoSchedule.ToLower().Equals(secondItemNode.Text.ToLower()))
                                                {
                                                    // 選択したノードをセット
                                                    this.tvwFlow.SelectedNode = secondItemNode;
                                                }
                                            }
                                            else if (secondItemNode.ImageIndex == imgTemplateColle.IndexOfKey("TB10_all.ico"))
                                            {
                                                // 利用者名称を一致して、フロー名称を一致し、ファイル監視名称と比較する
                                                if (this.NeoUser.ToLower().Equals(treeNode.Text.ToLower()) && this.NeoFlow.ToLower().Equals(tmpSubFlow.ToLower()) && this.NeoFileMonitor.ToLower().Equals(secondItemNode.Text.ToLower()))
                                                {
                                                    // 選択したノードをセット
                                                    this.tvwFlow.SelectedNode = secondItemNode;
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

            // TreeViewコントロールのNodeMouseClickイベント呼び出し
            TreeNodeMouseClickEventArgs treeEventArg = new TreeNodeMouseClickEventArgs(this.tvwFlow.SelectedNode, MouseButtons.Left, 1, this.tvwFlow.SelectedNode.Bounds.Location.X, this.tvwFlow.SelectedNode.Bounds.Location.Y);
            this.tvwFlow_NodeMouseClick(this.tvwFlow, treeEventArg);
        }

        #endregion

        #region イベント

        /// <summary>
        /// ツリーを展開する場合に、該当ノードのアイコンイメージを変更します。
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void tvwFlow_AfterExpand(object sender, TreeViewEventArgs e)
        {
            // デバッグログ出力
            Logging.DebugBegan();

            try
            {
                if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV23.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV24.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV24.ico");
                }
                else if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV25.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV26.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV26.ico");
                }
                else if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV1.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV2.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV2.ico");
                }
                else if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV27.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV28.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV28.ico");
                }
                else if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV15.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV16.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV16.ico");
                }
            }
            catch (System.Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ツリーを折りたたむ場合に、該当ノードのアイコンイメージを変更します。
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void tvwFlow_AfterCollapse(object sender, TreeViewEventArgs e)
        {
            // デバッグログ出力
            Logging.DebugBegan();

            try
            {
                if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV24.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV23.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV23.ico");
                }
                else if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV26.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV25.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV25.ico");
                }
                else if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV2.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV1.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV1.ico");
                }
                else if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV28.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV27.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV27.ico");
                }
                else if (e.Node.ImageIndex == this.imgIcons.Images.IndexOfKey("TV16.ico"))
                {
                    e.Node.ImageIndex = this.imgIcons.Images.IndexOfKey("TV15.ico");
                    e.Node.SelectedImageIndex = this.imgIcons.Images.IndexOfKey("TV15.ico");
                }
            }
            catch (System.Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ツリー ノードがクリックされたときに発生します。
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void tvwFlow_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            try
            {
                //ライセンス紐づけで表示チェックを行う。
                allVisibleToolStripItem(false);

                TreeNode treeNode = this.tvwFlow.GetNodeAt(e.X, e.Y);

                if (_SelectedNode != null)
                {
                    this._SelectedNode.BackColor = this.tvwFlow.BackColor;
                    this._SelectedNode.ForeColor = this.tvwFlow.ForeColor;
                }
                this._SelectedNode = treeNode;

                if (treeNode != null)
                {
                    //選択しているコードの情報の取得と保持
                    SelectedIcon(e.X, e.Y);

                    //親フォーム等にイベントハンドラの使用
                    NodeMouseClick.Invoke(sender, e);

                    //右クリック、且つ、コンテキストメニュー表示フラグがTrueの場合、コンテキストメニューの表示を行う
                    if (this._NeoContextMenuVisible && e.Button == MouseButtons.Right)
                    {
                        //ライセンス紐づけで表示チェックを行う。
                        visibleToolStripItem(e);
                    }

                    //現在選択しているNodeの設定
                    treeNode.BackColor = this.tvwFlow.ForeColor;
                    treeNode.ForeColor = this.tvwFlow.BackColor;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ツリー部をダブルクリックすると画面の遷移を行います。
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void tvwFlow_NodeMouseDoubleClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            NodeMouseDoubleClick.Invoke(sender, e);
        }

        /// <summary>
        /// 起動スケジュールの新規登録を標記呼び出し(申請フロー設定画面)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void treeNewFlowToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuNewFlowClick.Invoke(sender, e);
        }

        /// <summary>
        /// 起動スケジュールの新規登録を標記呼び出し(スケジュール設定画面)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void treeNewScheduleToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuNewScheduleClick.Invoke(sender, e);
        }

        /// <summary>
        /// 起動スケジュールの新規登録を標記呼び出し(ファイル更新監視)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void treeNewFileMonitorToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuNewFileMonitorClick.Invoke(sender, e);
        }

        /// <summary>
        /// 選択したノードの編集を標記呼び出し(申請フロー設定＆スケジュール設定＆ファイル更新監視)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void treeEditToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuEditClick.Invoke(sender, e);
        }

        /// <summary>
        /// 選択したノードのコピーを標記呼び出し(申請フロー設定＆スケジュール設定＆ファイル更新監視)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void treeCopyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuCopyClick.Invoke(sender, e);
        }

        /// <summary>
        /// 選択したノードの削除を標記呼び出し(申請フロー設定＆スケジュール設定＆ファイル更新監視)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void treeDeleteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuDeleteClick.Invoke(sender, e);
        }

        /// <summary>
        ///  申請フローの実行を標記呼び出し(申請フロー設定＆スケジュール設定＆ファイル更新監視)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void treeExecuteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuExecuteClick.Invoke(sender, e);
        }

        /// <summary>
        ///  申請フロー監視ON実行を標記呼び出し(申請フロー設定＆スケジュール設定＆ファイル更新監視)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void filterOnToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuFilterOnClick.Invoke(sender, e);
        }

        /// <summary>
        ///  申請フロー監視OFF実行を標記呼び出し(申請フロー設定＆スケジュール設定＆ファイル更新監視)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void filterOffToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuFilterOffClick.Invoke(sender, e);
        }

        /// <summary>
        ///  申請フロー再実行を標記呼び出し(申請フロー設定＆スケジュール設定＆ファイル更新監視)の親フォーム等にイベントハンドラの使用
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">TreeViewEventArgs</param>
        private void treeReExecuteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //デバッグログ出力
            Logging.DebugBegan();

            //親フォーム等にイベントハンドラの使用
            MenuReExecuteClick.Invoke(sender, e);
        }

        #endregion

        #region 終了処理
        /// <summary>
        /// コンポーネントが使用中の全てのリソースをクリーンアップする。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion   
        #region コンポーネント デザイナによって生成されたコード

        /// <summary> 
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(NeoTreeAfp));
            this.mnuContext = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.treeExecuteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.treeReExecuteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.filteringToptoolStripSeparator = new System.Windows.Forms.ToolStripSeparator();
            this.filterOnToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.filterOffToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.settingsToptoolStripSeparator = new System.Windows.Forms.ToolStripSeparator();
            this.treeEditToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.treeCopyToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.treeDeleteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.settingsBottomtoolStripSeparator = new System.Windows.Forms.ToolStripSeparator();
            this.treeNewFlowToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.treeNewScheduleToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.treeNewFileMonitorToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.tvwFlow = new System.Windows.Forms.TreeView();
            this.imgIcons = new System.Windows.Forms.ImageList(this.components);
            this.mnuContext.SuspendLayout();
            this.SuspendLayout();
            // 
            // mnuContext
            // 
            this.mnuContext.AccessibleDescription = null;
            this.mnuContext.AccessibleName = null;
            resources.ApplyResources(this.mnuContext, "mnuContext");
            this.mnuContext.BackgroundImage = null;
            this.mnuContext.Font = null;
            this.mnuContext.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.treeExecuteToolStripMenuItem,
            this.treeReExecuteToolStripMenuItem,
            this.filteringToptoolStripSeparator,
            this.filterOnToolStripMenuItem,
            this.filterOffToolStripMenuItem,
            this.settingsToptoolStripSeparator,
            this.treeEditToolStripMenuItem,
            this.treeCopyToolStripMenuItem,
            this.treeDeleteToolStripMenuItem,
            this.settingsBottomtoolStripSeparator,
            this.treeNewFlowToolStripMenuItem,
            this.treeNewScheduleToolStripMenuItem,
            this.treeNewFileMonitorToolStripMenuItem});
            this.mnuContext.Name = "mnuContext";
            // 
            // treeExecuteToolStripMenuItem
            // 
            this.treeExecuteToolStripMenuItem.AccessibleDescription = null;
            this.treeExecuteToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.treeExecuteToolStripMenuItem, "treeExecuteToolStripMenuItem");
            this.treeExecuteToolStripMenuItem.BackgroundImage = null;
            this.treeExecuteToolStripMenuItem.Name = "treeExecuteToolStripMenuItem";
            this.treeExecuteToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.treeExecuteToolStripMenuItem.Click += new System.EventHandler(this.treeExecuteToolStripMenuItem_Click);
            // 
            // treeReExecuteToolStripMenuItem
            // 
            this.treeReExecuteToolStripMenuItem.AccessibleDescription = null;
            this.treeReExecuteToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.treeReExecuteToolStripMenuItem, "treeReExecuteToolStripMenuItem");
            this.treeReExecuteToolStripMenuItem.BackgroundImage = null;
            this.treeReExecuteToolStripMenuItem.Name = "treeReExecuteToolStripMenuItem";
            this.treeReExecuteToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.treeReExecuteToolStripMenuItem.Click += new System.EventHandler(this.treeReExecuteToolStripMenuItem_Click);
            // 
            // filteringToptoolStripSeparator
            // 
            this.filteringToptoolStripSeparator.AccessibleDescription = null;
            this.filteringToptoolStripSeparator.AccessibleName = null;
            resources.ApplyResources(this.filteringToptoolStripSeparator, "filteringToptoolStripSeparator");
            this.filteringToptoolStripSeparator.Name = "filteringToptoolStripSeparator";
            // 
            // filterOnToolStripMenuItem
            // 
            this.filterOnToolStripMenuItem.AccessibleDescription = null;
            this.filterOnToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.filterOnToolStripMenuItem, "filterOnToolStripMenuItem");
            this.filterOnToolStripMenuItem.BackgroundImage = null;
            this.filterOnToolStripMenuItem.Name = "filterOnToolStripMenuItem";
            this.filterOnToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.filterOnToolStripMenuItem.Click += new System.EventHandler(this.filterOnToolStripMenuItem_Click);
            // 
            // filterOffToolStripMenuItem
            // 
            this.filterOffToolStripMenuItem.AccessibleDescription = null;
            this.filterOffToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.filterOffToolStripMenuItem, "filterOffToolStripMenuItem");
            this.filterOffToolStripMenuItem.BackgroundImage = null;
            this.filterOffToolStripMenuItem.Name = "filterOffToolStripMenuItem";
            this.filterOffToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.filterOffToolStripMenuItem.Click += new System.EventHandler(this.filterOffToolStripMenuItem_Click);
            // 
            // settingsToptoolStripSeparator
            // 
            this.settingsToptoolStripSeparator.AccessibleDescription = null;
            this.settingsToptoolStripSeparator.AccessibleName = null;
            resources.ApplyResources(this.settingsToptoolStripSeparator, "settingsToptoolStripSeparator");
            this.settingsToptoolStripSeparator.Name = "settingsToptoolStripSeparator";
            // 
            // treeEditToolStripMenuItem
            // 
            this.treeEditToolStripMenuItem.AccessibleDescription = null;
            this.treeEditToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.treeEditToolStripMenuItem, "treeEditToolStripMenuItem");
            this.treeEditToolStripMenuItem.BackgroundImage = null;
            this.treeEditToolStripMenuItem.Name = "treeEditToolStripMenuItem";
            this.treeEditToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.treeEditToolStripMenuItem.Click += new System.EventHandler(this.treeEditToolStripMenuItem_Click);
            // 
            // treeCopyToolStripMenuItem
            // 
            this.treeCopyToolStripMenuItem.AccessibleDescription = null;
            this.treeCopyToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.treeCopyToolStripMenuItem, "treeCopyToolStripMenuItem");
            this.treeCopyToolStripMenuItem.BackgroundImage = null;
            this.treeCopyToolStripMenuItem.Name = "treeCopyToolStripMenuItem";
            this.treeCopyToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.treeCopyToolStripMenuItem.Click += new System.EventHandler(this.treeCopyToolStripMenuItem_Click);
            // 
            // treeDeleteToolStripMenuItem
            // 
            this.treeDeleteToolStripMenuItem.AccessibleDescription = null;
            this.treeDeleteToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.treeDeleteToolStripMenuItem, "treeDeleteToolStripMenuItem");
            this.treeDeleteToolStripMenuItem.BackgroundImage = null;
            this.treeDeleteToolStripMenuItem.Name = "treeDeleteToolStripMenuItem";
            this.treeDeleteToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.treeDeleteToolStripMenuItem.Click += new System.EventHandler(this.treeDeleteToolStripMenuItem_Click);
            // 
            // settingsBottomtoolStripSeparator
            // 
            this.settingsBottomtoolStripSeparator.AccessibleDescription = null;
            this.settingsBottomtoolStripSeparator.AccessibleName = null;
            resources.ApplyResources(this.settingsBottomtoolStripSeparator, "settingsBottomtoolStripSeparator");
            this.settingsBottomtoolStripSeparator.Name = "settingsBottomtoolStripSeparator";
            // 
            // treeNewFlowToolStripMenuItem
            // 
            this.treeNewFlowToolStripMenuItem.AccessibleDescription = null;
            this.treeNewFlowToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.treeNewFlowToolStripMenuItem, "treeNewFlowToolStripMenuItem");
            this.treeNewFlowToolStripMenuItem.BackgroundImage = null;
            this.treeNewFlowToolStripMenuItem.Name = "treeNewFlowToolStripMenuItem";
            this.treeNewFlowToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.treeNewFlowToolStripMenuItem.Click += new System.EventHandler(this.treeNewFlowToolStripMenuItem_Click);
            // 
            // treeNewScheduleToolStripMenuItem
            // 
            this.treeNewScheduleToolStripMenuItem.AccessibleDescription = null;
            this.treeNewScheduleToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.treeNewScheduleToolStripMenuItem, "treeNewScheduleToolStripMenuItem");
            this.treeNewScheduleToolStripMenuItem.BackgroundImage = null;
            this.treeNewScheduleToolStripMenuItem.Name = "treeNewScheduleToolStripMenuItem";
            this.treeNewScheduleToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.treeNewScheduleToolStripMenuItem.Click += new System.EventHandler(this.treeNewScheduleToolStripMenuItem_Click);
            // 
            // treeNewFileMonitorToolStripMenuItem
            // 
            this.treeNewFileMonitorToolStripMenuItem.AccessibleDescription = null;
            this.treeNewFileMonitorToolStripMenuItem.AccessibleName = null;
            resources.ApplyResources(this.treeNewFileMonitorToolStripMenuItem, "treeNewFileMonitorToolStripMenuItem");
            this.treeNewFileMonitorToolStripMenuItem.BackgroundImage = null;
            this.treeNewFileMonitorToolStripMenuItem.Name = "treeNewFileMonitorToolStripMenuItem";
            this.treeNewFileMonitorToolStripMenuItem.ShortcutKeyDisplayString = null;
            this.treeNewFileMonitorToolStripMenuItem.Click += new System.EventHandler(this.treeNewFileMonitorToolStripMenuItem_Click);
            // 
            // tvwFlow
            // 
            this.tvwFlow.AccessibleDescription = null;
            this.tvwFlow.AccessibleName = null;
            resources.ApplyResources(this.tvwFlow, "tvwFlow");
            this.tvwFlow.BackgroundImage = null;
            this.tvwFlow.ContextMenuStrip = this.mnuContext;
            this.tvwFlow.Font = null;
            this.tvwFlow.ImageList = this.imgIcons;
            this.tvwFlow.Name = "tvwFlow";
            this.tvwFlow.ShowNodeToolTips = true;
            this.tvwFlow.NodeMouseDoubleClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.tvwFlow_NodeMouseDoubleClick);
            this.tvwFlow.AfterCollapse += new System.Windows.Forms.TreeViewEventHandler(this.tvwFlow_AfterCollapse);
            this.tvwFlow.NodeMouseClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.tvwFlow_NodeMouseClick);
            this.tvwFlow.AfterExpand += new System.Windows.Forms.TreeViewEventHandler(this.tvwFlow_AfterExpand);
            // 
            // imgIcons
            // 
            this.imgIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imgIcons.ImageStream")));
            this.imgIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.imgIcons.Images.SetKeyName(0, "TB0.ico");
            this.imgIcons.Images.SetKeyName(1, "TV1.ico");
            this.imgIcons.Images.SetKeyName(2, "TV2.ico");
            this.imgIcons.Images.SetKeyName(3, "TV17.ico");
            this.imgIcons.Images.SetKeyName(4, "TV18.ico");
            this.imgIcons.Images.SetKeyName(5, "TV19.ico");
            this.imgIcons.Images.SetKeyName(6, "TV20.ico");
            this.imgIcons.Images.SetKeyName(7, "TV13.ico");
            this.imgIcons.Images.SetKeyName(8, "TV14.ico");
            this.imgIcons.Images.SetKeyName(9, "TV15.ico");
            this.imgIcons.Images.SetKeyName(10, "TV16.ico");
            this.imgIcons.Images.SetKeyName(11, "TV21.ico");
            this.imgIcons.Images.SetKeyName(12, "TV22.ico");
            this.imgIcons.Images.SetKeyName(13, "TB9_all.ico");
            this.imgIcons.Images.SetKeyName(14, "TB10_all.ico");
            this.imgIcons.Images.SetKeyName(15, "TV23.ico");
            this.imgIcons.Images.SetKeyName(16, "TV24.ico");
            this.imgIcons.Images.SetKeyName(17, "TV25.ico");
            this.imgIcons.Images.SetKeyName(18, "TV26.ico");
            this.imgIcons.Images.SetKeyName(19, "TV27.ico");
            this.imgIcons.Images.SetKeyName(20, "TV28.ico");
            this.imgIcons.Images.SetKeyName(21, "TV33.ico");
            this.imgIcons.Images.SetKeyName(22, "TV34.ico");
            this.imgIcons.Images.SetKeyName(23, "TV35.ico");
            this.imgIcons.Images.SetKeyName(24, "TV36.ico");
            this.imgIcons.Images.SetKeyName(25, "TV11_all.ico");
            this.imgIcons.Images.SetKeyName(26, "TV12_all.ico");
            this.imgIcons.Images.SetKeyName(27, "TV37.ico");
            this.imgIcons.Images.SetKeyName(28, "TV38.ico");
            this.imgIcons.Images.SetKeyName(29, "TV39.ico");
            this.imgIcons.Images.SetKeyName(30, "TV40.ico");
            this.imgIcons.Images.SetKeyName(31, "TV41.ico");
            this.imgIcons.Images.SetKeyName(32, "TV42.ico");
            this.imgIcons.Images.SetKeyName(33, "TV43.ico");
            this.imgIcons.Images.SetKeyName(34, "TV44.ico");
            this.imgIcons.Images.SetKeyName(35, "TV45.ico");
            this.imgIcons.Images.SetKeyName(36, "TV46.ico");
            this.imgIcons.Images.SetKeyName(37, "TV47.ico");
            this.imgIcons.Images.SetKeyName(38, "TV48.ico");
            // 
            // NeoTreeAfp
            // 
            this.AccessibleDescription = null;
            this.AccessibleName = null;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundImage = null;
            this.Controls.Add(this.tvwFlow);
            this.Font = null;
            this.Name = "NeoTreeAfp";
            this.mnuContext.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        #region デリゲート

        /// <summary>
        /// 親フォーム等に渡す為のイベントハンドラを表します。
        /// </summary>
        public delegate void EventHandler(object sender, System.EventArgs e);

        /// <summary>
        /// 親フォーム等に渡す為のノードクリック用イベントハンドラを表します。
        /// </summary>
        public delegate void TreeNodeMouseClickEventHandler(object sender, System.Windows.Forms.TreeNodeMouseClickEventArgs e);

        #endregion
    }
}
