/*
 * Drives the main window's menu and toolbar states and its copy, settings and delete commands.
 * Recursive routines can disable every menu and toolbar item. enableMenuAndTool clears the
 * license-controlled items, turns on those whose codes come back from the license lookup, derives
 * each parent menu from its enabled leaves, and then mirrors the menu states onto the toolbar
 * buttons. The edit commands read the current selection from _NeoCommon (protocol, icon type,
 * user, file, flow, schedule, file monitor), run a schema check where one is made, and dispatch by
 * icon type to a dialog or a delete routine. Delete also asks for confirmation, reloads settings,
 * and reselects and repaints both trees, while the page buttons and status label are refreshed
 * from the paging and tree-filter fields.
 */
using System;
using System.Data;
using System.Text;
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
public partial class frmMain : Form
{

  #region "==================== 独自メソッド ===================="

  #region "---------- DisableLicense ----------"

  #region "disableToolStripMenu"
  /// <summary>
  /// Disables every top-level menu item and every nested item below it, at any depth. The foreach
  /// casts each top-level entry to ToolStripMenuItem, so the menu strip is expected to hold only
  /// menu items.
  /// </summary>
  private void disableToolStripMenu()
  {
    Logging.DebugBegan();
    foreach (ToolStripMenuItem item in this.menuStrip.Items)
    {
      if (item.HasDropDownItems)
      {
        this.disableToolStripMenuItem(item);
      }
      item.Enabled = false;
    }
  }
  #endregion

  #region "disableToolStripMenuItem"
  /// <summary>
  /// Depth first: a child with its own drop-down is descended into before it is disabled itself.
  /// Each such child is cast to ToolStripMenuItem so this same overload handles the next level.
  /// </summary>
  private void disableToolStripMenuItem(ToolStripMenuItem tsmi)
  {
    Logging.DebugBegan();
    foreach (ToolStripDropDownItem child in tsmi.DropDownItems)
    {
      if (child.HasDropDownItems)
      {
        this.disableToolStripMenuItem((ToolStripMenuItem)child);
      }
      child.Enabled = false;
    }
  }
  #endregion

  #region "disableToolStripItem"
  /// <summary>
  /// Disables every toolbar item. Drop-down buttons are matched by exact runtime type name, so a
  /// class derived from ToolStripDropDownButton would be disabled itself while its drop-down
  /// entries stay as they are.
  /// </summary>
  private void disableToolStripItem()
  {
    Logging.DebugBegan();
    foreach (ToolStripItem item in this.toolStrip.Items)
    {
      if (item.GetType().Name.Equals("ToolStripDropDownButton"))
      {
        ToolStripDropDownButton tsddb = (ToolStripDropDownButton)item;
        if (tsddb.HasDropDownItems)
        {
          // Overload resolution picks the ToolStripDropDownButton version, which goes only one
          // level deep.
          this.disableToolStripMenuItem(tsddb);
        }
      }
      item.Enabled = false;
    }
  }
  #endregion

  #region "disableToolStripMenuItem"
  /// <summary>
  /// Disables only the direct entries of a toolbar drop-down button. Unlike the menu overload it
  /// does not recurse, and the foreach casts each entry to ToolStripMenuItem.
  /// </summary>
  private void disableToolStripMenuItem(ToolStripDropDownButton tsddb)
  {
    Logging.DebugBegan();
    foreach (ToolStripMenuItem child in tsddb.DropDownItems)
    {
      child.Enabled = false;
    }
  }
  #endregion

  #endregion ---------- DisableLicense ----------

  #region "---------- editCopy ----------"

  #region "editCopy"
  /// <summary>
  /// [コピー]メニューの[クリック]イベント操作を行います。
  /// <para>（コピー画面を表示）</para>
  /// </summary>
  private void editCopy()
  {
    Logging.DebugBegan();

    // プロトコル
    bool isProtocolJ = false;
    bool isProtocolZ = false;

    // Everything runs inside the try, so a null selected protocol makes Equals throw. The
    // exception is only logged, and no dialog is shown.
    try
    {
      // プロトコルの設定
      if (_NeoCommon.NeoSelectedProtocol.Equals(Common.Protocol.J.ToString()))
      {
        isProtocolJ = true;
      }
      else if (_NeoCommon.NeoSelectedProtocol.Equals(Common.Protocol.Z.ToString()))
      {
        isProtocolZ = true;
      }

      // スキーマチェック処理
      if (!this.checkSchema("Copy", this.setSelectedType(), _NeoCommon.NeoSelectedProtocol, _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile, _NeoCommon.NeoSelectedFlow))
      {
        // A failed schema check ends the copy before any dialog opens.
        return;
      }

      // アイコンタイプ
      switch (_NeoCommon.NeoSelectedIconType)
      {
        // When the protocol is neither J nor Z, the user and file icons below open nothing,
        // because both flags stay false.
        case Common.IconType.TreeUChi:
          if (isProtocolJ)
          {
            this.showUserJXClientSettings("Copy", _NeoCommon.NeoSelectedUser);
          }
          else if (isProtocolZ)
          {
            this.showUserZGNClientSettings("Copy", _NeoCommon.NeoSelectedUser);
          }
          break;

        case Common.IconType.TreeFS:
          if (isProtocolJ)
          {
            this.showSendSettings("Copy", _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile);
          }
          else if (isProtocolZ)
          {
            this.showZgnSendSettings("Copy", _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile);
          }
          break;

        case Common.IconType.TreeFR:
          if (isProtocolJ)
          {
            this.showReceiveSettings("Copy", _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile);
          }
          else if (isProtocolZ)
          {
            this.showZgnReceiveSettings("Copy", _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile);
          }
          break;

        // Every icon type not listed above goes to the flow settings dialog, which receives the
        // raw protocol string rather than the J or Z flags.
        default:
          this.showFlowSettings("Copy", _NeoCommon.NeoSelectedProtocol, _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFlow);
          break;
      }
    }
    catch (Exception ex)
    {
      Logging.DebugException(ex);
    }
  }
  #endregion

  #endregion ---------- editCopy ----------

  #region "---------- editDelete ----------"

  #region "editDelete"
  /// <summary>
  /// [削除]メニューの[クリック]イベント操作を行います。
  /// <para>（選択アイコンを削除）</para>
  /// </summary>
  private void editDelete()
  {
    Logging.DebugBegan();

    // プロトコル
    bool isProtocolJ = false;
    bool isProtocolZ = false;

    // ネオユーザー名に紐づくジョブフロー名
    string flw = string.Empty;

    // ネオユーザー名に紐づくスケジュール名
    string sel = string.Empty;

    // ネオユーザー名に紐づくファイル監視名
    string sfe = string.Empty;

    // (ファイル種別)送受信
    string sr = string.Empty;

    // Works in three phases: collect what is linked to the selection for the warning text, ask for
    // confirmation, then delete, reload settings, and restore tree selection and drawing.
    try
    {
      // プロトコルの設定
      if (_NeoCommon.NeoSelectedProtocol.Equals(Common.Protocol.J.ToString()))
      {
        isProtocolJ = true;
      }
      else if (_NeoCommon.NeoSelectedProtocol.Equals(Common.Protocol.Z.ToString()))
      {
        isProtocolZ = true;
      }

      /*
      削除確認
      */
      bool exist = false;
      // warning collects the name of the item being deleted. exist marks a linked flow name held
      // in flw, exist1 a linked schedule in sel, and exist2 a linked file monitor in sfe.
      bool exist1 = false;
      bool exist2 = false;
      string warning = string.Empty;
      if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeUChi)
      {
        // ネオユーザー名
        warning += _NeoCommon.NeoSelectedUser;
        DataTable dt = null;
        if (isProtocolJ)
        {
          // For a J user, every row of the first file table whose User matches has its File looked
          // up. The first non-empty flow name sets exist and stops the scan, so only one linked
          // flow is reported even when several exist.
          dt = this._DsFile.Tables[0];
          for (int i = 0; i < dt.Rows.Count; i++)
          {
            DataRow row = dt.Rows[i];
            if (Common.TryParseString(row["User"]).Equals(_NeoCommon.NeoSelectedUser))
            {
              flw = Privano.Neo.Afp.Biz.BusinessLogics.GetName("Jxc"
                , _NeoCommon.NeoSelectedUser
                , (string)row["File"]
                );
              if (!string.IsNullOrEmpty(flw))
              {
                exist = true;
                break;
              }
            }
          }
        }
        else if (isProtocolZ)
        {
          // For a Z user the tree data is rebuilt first and a copy replaces _DsZgn, so that field
          // is refreshed even if the user later cancels.
          Privano.Neo.Zgn.Biz.TreePane biz = new Neo.Zgn.Biz.TreePane();
          biz.Edit();
          this._DsZgn = biz.DsZgnTree.Copy();
          dt = this._DsZgn.Tables[0];
          for (int i = 0; i < dt.Rows.Count; i++)
          {
            DataRow row = dt.Rows[i];
            if (Common.TryParseString(row["User"]).Equals(_NeoCommon.NeoSelectedUser))
            {
              // Rows without a File are skipped, which also keeps the string cast below from
              // meeting a DBNull value.
              if (row.IsNull("File"))
                continue;

              // The send or receive direction is derived from the row's FileType and passed as an
              // extra argument that the J lookup does not take.
              sr = this.neoTreeUser.GetSendOrReceive(row["FileType"].ToString());
              flw = Privano.Neo.Afp.Biz.BusinessLogics.GetName("Zgn"
                , _NeoCommon.NeoSelectedUser
                , (string)row["File"]
                , sr
                );
              if (!string.IsNullOrEmpty(flw))
              {
                exist = true;
                break;
              }
            }
          }
        }
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFS ||
        _NeoCommon.NeoSelectedIconType == Common.IconType.TreeFR)
      {
        // ネオファイル名
        warning += _NeoCommon.NeoSelectedFile;

        // ネオジョブフロー名に紐づくネオファイル名が取得できた
        if (!string.IsNullOrEmpty(_NeoCommon.NeoSelectedFlow))
        {
          // ネオジョブフロー名が選択中
          flw = _NeoCommon.NeoSelectedFlow;
          // For send and receive file icons, a link is assumed whenever a flow is currently
          // selected; no lookup is made.
          exist = true;
        }
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFSFol ||
        _NeoCommon.NeoSelectedIconType == Common.IconType.TreeFRFol ||
        _NeoCommon.NeoSelectedIconType == Common.IconType.TreeFFol)
      {
        // ネオジョブフロー名
        if (string.IsNullOrEmpty(flw))
        {
          warning += _NeoCommon.NeoSelectedFlow;
        }
        else
        {
          warning += flw;
        }

        // ジョブフローに紐づくスケジュール名
        sel = new Privano.Neo.Schedule.Biz.Watch().GetName(_NeoCommon.NeoSelectedUser, string.Empty, _NeoCommon.NeoSelectedFlow);
        if (!string.IsNullOrEmpty(sel))
        {
          exist1 = true;
        }

        // ジョブフローに紐づくファイル監視名
        sfe = new Privano.Neo.FileMonitor.Biz.Watch().GetName(_NeoCommon.NeoSelectedUser, string.Empty, _NeoCommon.NeoSelectedFlow);
        if (!string.IsNullOrEmpty(sfe))
        {
          exist2 = true;
        }
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeSChi)
      {
        // ネオスケジュール名
        warning += _NeoCommon.NeoSelectedSchedule;
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFEChi)
      {
        // ネオファイル監視名
        warning += _NeoCommon.NeoSelectedFileMonitor;
      }

      // 削除前チェック
      string message = string.Empty;
      // businesslogicが存在
      if (exist)
      {
        // MessageID is shared state read by GetVariableMessage, so it must be set just before each
        // call. For example, flw "F1" and warning "U1" give the flow message for F1, a newline,
        // then the delete message for U1.
        _NeoCommon.MessageID = "10000032";
        message = string.Format("{0}{1}", _NeoCommon.GetVariableMessage(flw), Environment.NewLine);
        _NeoCommon.MessageID = "10000021";
        message += _NeoCommon.GetVariableMessage(warning);
      }
      // scheduleかfilemonitorが存在
      else if (exist1 | exist2)
      {
        // Linked-item lines come first and the delete line last. If both a schedule and a monitor
        // exist, the text is schedule line, monitor line, delete line, separated by newlines.
        string sforsfe = string.Empty;
        _NeoCommon.MessageID = "10000021";
        sforsfe = _NeoCommon.GetVariableMessage(warning);
        string sorsfe = string.Empty;
        if (exist1)
        {
          _NeoCommon.MessageID = "10000035";
          sorsfe = _NeoCommon.GetVariableMessage(sel);
        }
        if (exist2)
        {
          _NeoCommon.MessageID = "10000036";
          // A separator is added only when a schedule line already exists, so a monitor-only
          // message does not start with an empty line.
          if (!string.IsNullOrEmpty(sorsfe)) { sorsfe = sorsfe + Environment.NewLine; }
          sorsfe = sorsfe + _NeoCommon.GetVariableMessage(sfe);
        }
        message = sorsfe + Environment.NewLine + sforsfe;
      }
      // 存在しない
      else
      {
        // With nothing linked, only the plain delete message with the item name is shown.
        _NeoCommon.MessageID = "10000021";
        message += _NeoCommon.GetVariableMessage(warning);
      }
      // Cancel is the default button, so pressing Enter keeps the item. Cancelling returns before
      // any change, though the finally block still resets the processing flag and cursor.
      if (MessageBox.Show(message, this.Text, MessageBoxButtons.OKCancel
        , MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == DialogResult.Cancel) return;

      /*
      削除処理
      */
      this.Cursor = Cursors.WaitCursor;
      // IsProcessing stays true through the delete, reload and repaint. It is cleared only in
      // finally, which also runs when an exception is logged.
      _NeoCommon.IsProcessing = true;

      // 変数
      bool isDeleteFlow = false;


      // ツリーのタブ
      int userOrFlowIndex = this.tabTree.SelectedIndex;

      // ジョブフロータイプ
      Common.FlowType type = _NeoCommon.NeoParentFlowType;

      // アイコンタイプ
      Common.IconType iconType = _NeoCommon.NeoSelectedIconType;

      // プロトコル
      string protocol = string.Empty;
      // Items whose parent flow type is Flow are deleted with the protocol name "None". Otherwise
      // J or Z is used, and if the selected protocol is neither, protocol stays empty.
      if (type == Common.FlowType.Flow)
      {
        protocol = "None";
      }
      else
      {
        if (isProtocolJ)
        {
          protocol = Common.Protocol.J.ToString();
        }
        else if (isProtocolZ)
        {
          protocol = Common.Protocol.Z.ToString();
        }
      }

      // ネオユーザー名
      string user = _NeoCommon.NeoSelectedUser;

      // ネオファイル名
      string file = _NeoCommon.NeoSelectedFile;

      // ネオジョブフロー名
      string flow = _NeoCommon.NeoSelectedFlow;

      // ネオスケジュール名
      string schedule = _NeoCommon.NeoSelectedSchedule;

      // ネオファイル監視名
      string filemonitor = _NeoCommon.NeoSelectedFileMonitor;


      // アイコン削除処理
      switch (iconType)
      {
        case Common.IconType.TreeUChi:
          // ユーザー情報
          // ユーザ削除処理
          if (isProtocolJ)
          {
            // The exist flag from the confirmation phase is passed on. The returned isDeleteFlow
            // decides, in the second switch, which node is selected again.
            isDeleteFlow = this.deleteUser(protocol, user, exist);
          }
          // 全銀削除処理
          if (isProtocolZ)
          {
            isDeleteFlow = this.deleteZgnUser(protocol, user, exist);
          }
          break;

        case Common.IconType.TreeFS:
          // ファイル情報（送信）
          // ファイル削除処理
          if (isProtocolJ)
          {
            isDeleteFlow = this.deleteFile(protocol, user, file, exist);
          }
          // 全銀削除処理
          if (isProtocolZ)
          {
            isDeleteFlow = this.deleteZgnFile(protocol, user, file, "Send", exist);
          }
          break;

        case Common.IconType.TreeFR:
          // ファイル情報（受信）
          // ファイル削除処理
          if (isProtocolJ)
          {
            isDeleteFlow = this.deleteFile(protocol, user, file, exist);
          }
          // 全銀削除処理
          if (isProtocolZ)
          {
            isDeleteFlow = this.deleteZgnFile(protocol, user, file, "Receive", exist);
          }
          break;

        case Common.IconType.TreeFSFol:
          // ジョブフロー
          // フロー削除処理
          isDeleteFlow = this.deleteFlow(protocol, user, flow, false);
          // All three flow folder kinds use the same deleteFlow call with the same arguments.
          break;

        case Common.IconType.TreeFRFol:
          // ジョブフロー
          // フロー削除処理
          isDeleteFlow = this.deleteFlow(protocol, user, flow, false);
          break;

        case Common.IconType.TreeFFol:
          // ジョブフロー
          // フロー削除処理
          isDeleteFlow = this.deleteFlow(protocol, user, flow, false);
          break;

        case Common.IconType.TreeSChi:
          // スケジュール
          // スケジュール削除処理
          isDeleteFlow = this.deleteSchedule(protocol, user, file, flow, schedule, false, false);
          break;

        case Common.IconType.TreeFEChi:
          // ファイル監視
          // ファイル監視削除処理
          isDeleteFlow = this.deleteFileMonitor(protocol, user, file, flow, filemonitor, false, false);
          break;

        // An unlisted icon type deletes nothing, but settings are still reloaded and the trees
        // repainted.
        default:
          break;
      }
      // readSettings runs after the delete and before _DsUser and _DsFile are handed to the user
      // tree below.
      this.readSettings();


      // ツリーの再読み込み
      if (userOrFlowIndex == 0)
      {
        // Only the active tab's tree has its selection properties cleared; the other tree keeps
        // its remembered selection.
        this.neoTreeUser.NeoUser = string.Empty;
        this.neoTreeUser.NeoFile = string.Empty;
      }
      else
      {
        this.neoTreeAfp.NeoUser = string.Empty;
        this.neoTreeAfp.NeoFlow = string.Empty;
        this.neoTreeAfp.NeoSchedule = string.Empty;
        this.neoTreeAfp.NeoFileMonitor = string.Empty;
      }

      // 「紐づくジョブ」が存在しない（スキーマから削除できた）場合：削除したアイコンを再選択
      switch (iconType)
      {
        case Common.IconType.TreeUChi:
          // The user node is selected again only when isDeleteFlow is false; otherwise nothing in
          // the user tree is selected.
          if (!isDeleteFlow)
          {
            this.neoTreeUser.NeoUser = user;
          }
          break;

        case Common.IconType.TreeFS:
          this.neoTreeUser.NeoUser = user;
          if (!isDeleteFlow)
          {
            this.neoTreeUser.NeoFile = file;
          }
          break;

        case Common.IconType.TreeFR:
          this.neoTreeUser.NeoUser = user;
          if (!isDeleteFlow)
          {
            this.neoTreeUser.NeoFile = file;
          }
          else
          {
            // For a receive file whose delete returned true, selection falls back to the receive
            // box entry under the same user.
            this.neoTreeUser.NeoFile = Privano.Neo.Gui.Resources.Statements.RcvBox;
          }
          break;

        case Common.IconType.TreeFSFol:
          this.neoTreeAfp.NeoUser = user;
          if (!isDeleteFlow)
          {
            this.neoTreeAfp.NeoFlow = flow;
          }
          break;

        case Common.IconType.TreeFRFol:
          this.neoTreeAfp.NeoUser = user;
          // JxBox is set first as a fallback and is replaced by the flow name only when
          // isDeleteFlow is false.
          this.neoTreeAfp.NeoFlow = Privano.Neo.Gui.Resources.Statements.JxBox;
          if (!isDeleteFlow)
          {
            this.neoTreeAfp.NeoFlow = flow;
          }
          break;

        case Common.IconType.TreeFFol:
          this.neoTreeAfp.NeoUser = user;
          if (!isDeleteFlow)
          {
            this.neoTreeAfp.NeoFlow = flow;
          }
          break;

        default:
          // The default branch covers schedule and file monitor icons and any type not handled
          // above. It selects the flow, or JxBox when no flow is selected, then reselects the
          // schedule or monitor when isDeleteFlow is false.
          this.neoTreeAfp.NeoUser = user;
          if (string.IsNullOrEmpty(flow))
          {
            this.neoTreeAfp.NeoFlow = Privano.Neo.Gui.Resources.Statements.JxBox;
          }
          else
          {
            this.neoTreeAfp.NeoFlow = flow;
          }
          if (!isDeleteFlow)
          {
            if (iconType == Common.IconType.TreeSChi)
            {
              this.neoTreeAfp.NeoSchedule = schedule;
            }
            else
            {
              this.neoTreeAfp.NeoFileMonitor = filemonitor;
            }
          }
          break;
      }

      // Restores the tab index captured before the delete, so the same tree stays in front.
      this.tabTree.SelectedIndex = userOrFlowIndex;
      if (userOrFlowIndex == 0)
      {
        // On the user tab the flow tree is repainted first and the user tree last. On the other
        // tab the helper data is reloaded and the flow tree is painted last, so the visible tree
        // is always drawn last.
        this.neoTreeAfp.RePaint(this);
        this.neoTreeUser.DstUser = this._DsUser;
        this.neoTreeUser.DstFile = this._DsFile;
        this.neoTreeUser.RePaint(this);
      }
      else
      {
        Privano.Neo.Afp.Biz.StaticHelper.Reload();
        this.neoTreeUser.DstUser = this._DsUser;
        this.neoTreeUser.DstFile = this._DsFile;
        this.neoTreeUser.RePaint(this);
        this.neoTreeAfp.RePaint(this);
      }
      return;
    }
    catch (Exception ex)
    {
      // Exceptions anywhere in confirmation or deletion are only logged; no message box reports
      // them.
      Logging.DebugException(ex);
    }
    finally
    {
      _NeoCommon.IsProcessing = false;
      this.Cursor = Cursors.Default;
    }
  }
  #endregion

  #endregion ---------- editDelete ----------

  #region "---------- editSettings ----------"

  #region "setSelectedType"
  /// <summary>
  /// Maps the selected icon type to the SelectedType passed to checkSchema. Any icon type not
  /// listed falls back to User, and so does a caught exception.
  /// </summary>
  private SelectedType setSelectedType()
  {
    Logging.DebugBegan();
    var _SelectedType = SelectedType.User;
    try
    {
      if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeUChi)
      {
        _SelectedType = SelectedType.User;
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFRC)
      {
        _SelectedType = SelectedType.ReceiveBox;
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFR)
      {
        _SelectedType = SelectedType.ReceiveFile;
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFS)
      {
        _SelectedType = SelectedType.SendFile;
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFRFolChi)
      {
        _SelectedType = SelectedType.FlowBox;
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFFol ||
        _NeoCommon.NeoSelectedIconType == Common.IconType.TreeFRFol ||
        _NeoCommon.NeoSelectedIconType == Common.IconType.TreeFSFol)
      {
        _SelectedType = SelectedType.Flow;
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeSChi)
      {
        _SelectedType = SelectedType.Schedule;
      }
      else if (_NeoCommon.NeoSelectedIconType == Common.IconType.TreeFEChi)
      {
        _SelectedType = SelectedType.FileMonitor;
      }
    }
    catch (Exception ex)
    {
      Logging.DebugException(ex);
    }
    return _SelectedType;
  }
  #endregion

  #region "editSettings"
  /// <summary>
  /// [設定変更]メニューの[クリック]イベント操作を行います。
  /// <para>（設定変更画面を表示）</para>
  /// </summary>
  private void editSettings()
  {
    Logging.DebugBegan();

    // プロトコル
    bool isProtocolJ = false;
    bool isProtocolZ = false;

    // プロトコル
    string protocol = string.Empty;

    try
    {
      // プロトコルの設定
      if (_NeoCommon.NeoSelectedProtocol.Equals(Common.Protocol.J.ToString()))
      {
        isProtocolJ = true;
      }
      else if (_NeoCommon.NeoSelectedProtocol.Equals(Common.Protocol.Z.ToString()))
      {
        isProtocolZ = true;
      }
      // スキーマチェック処理
      if (!this.checkSchema("Edit", this.setSelectedType(), _NeoCommon.NeoSelectedProtocol, _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile, _NeoCommon.NeoSelectedFlow))
      {
        // A failed schema check ends here before any dialog opens. checkSchema gets "Edit" and the
        // same mapped type as the copy path.
        return;
      }
      switch (_NeoCommon.NeoSelectedIconType)
      {
        case Common.IconType.TreeUChi:
          // ユーザー情報
          if (isProtocolJ)
          {
            this.showUserJXClientSettings("Edit", _NeoCommon.NeoSelectedUser);
          }
          else if (isProtocolZ)
          {
            this.showUserZGNClientSettings("Edit", _NeoCommon.NeoSelectedUser);
          }
          break;

        case Common.IconType.TreeFS:
          // ファイル情報（送信）
          if (isProtocolJ)
          {
            this.showSendSettings("Edit", _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile);
          }
          else if (isProtocolZ)
          {
            this.showZgnSendSettings("Edit", _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile);
          }
          break;

        // The receive-box icon opens its dialog without checking the protocol flags, unlike the
        // single send and receive file icons.
        case Common.IconType.TreeFRC:
          // ファイル情報（受信一括）
          this.showBoxReceiveSettings("Edit", _NeoCommon.NeoSelectedUser);
          break;

        case Common.IconType.TreeFR:
          // ファイル情報（受信）
          if (isProtocolJ)
          {
            this.showReceiveSettings("Edit", _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile);
          }
          else if (isProtocolZ)
          {
            this.showZgnReceiveSettings("Edit", _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile);
          }
          break;

        case Common.IconType.TreeSChi:
          // スケジュール

          // プロトコル
          if (_NeoCommon.NeoParentFlowType == Common.FlowType.Flow)
          {
            protocol = "None";
          }
          else
          {
            if (isProtocolJ)
            {
              protocol = Common.Protocol.J.ToString();
            }
            else if (isProtocolZ)
            {
              protocol = Common.Protocol.Z.ToString();
            }
          }
          this.showScheduleSettings("Edit", protocol, _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile, _NeoCommon.NeoSelectedFlow, _NeoCommon.NeoParentFlowType, _NeoCommon.NeoSelectedSchedule);
          break;

        case Common.IconType.TreeFEChi:
          // ファイル監視

          // プロトコル
          if (_NeoCommon.NeoParentFlowType == Common.FlowType.Flow)
          {
            protocol = "None";
          }
          else
          {
            if (isProtocolJ)
            {
              protocol = Common.Protocol.J.ToString();
            }
            else if (isProtocolZ)
            {
              protocol = Common.Protocol.Z.ToString();
            }
          }
          this.showFileMonitorSettings("Edit", protocol, _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile, _NeoCommon.NeoSelectedFlow, _NeoCommon.NeoParentFlowType, _NeoCommon.NeoSelectedFileMonitor);
          break;

        default:
          // Flow folders and any other unlisted icon type open the flow settings dialog with the
          // raw selected protocol.
          this.showFlowSettings("Edit", _NeoCommon.NeoSelectedProtocol, _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFlow);
          break;
      }
    }
    catch (Exception ex)
    {
      Logging.DebugException(ex);
    }
  }
  #endregion

  #endregion ---------- editSettings ----------

  #region "---------- enableLicense ----------"

  #region "enableMenu"
  /// <summary>
  /// Enables one menu item per code; for example, "ES" enables editSettingsSToolStripMenuItem.
  /// Codes not in the switch are ignored, and nothing is set to false here, so the items must have
  /// been disabled beforehand.
  /// </summary>
  private void enableMenu(string menuType)
  {
    Logging.DebugBegan();
    switch (menuType)
    {
      case "NUJ":
        this.newUserJXClentJToolStripMenuItem.Enabled = true;
        break;
      case "NUZ":
        this.newUserZenginClientJToolStripMenuItem.Enabled = true;
        break;
      case "NFS":
        this.newFileSendSToolStripMenuItem.Enabled = true;
        break;
      case "NFR":
        this.newFileReceiveRToolStripMenuItem.Enabled = true;
        break;
      case "NL":
        this.newFlowLToolStripMenuItem.Enabled = true;
        break;
      case "NS":
        this.newScheduleSToolStripMenuItem.Enabled = true;
        break;
      case "NM":
        this.newFileMonitorMToolStripMenuItem.Enabled = true;
        break;
      case "ES":
        this.editSettingsSToolStripMenuItem.Enabled = true;
        break;
      case "EC":
        this.editCopyCToolStripMenuItem.Enabled = true;
        break;
      case "ED":
        this.editDeleteDToolStripMenuItem.Enabled = true;
        break;
      case "VT":
        this.visibleToolBarTToolStripMenuItem.Enabled = true;
        break;
      case "VVU":
        this.visibleTreeUserUToolStripMenuItem.Enabled = true;
        break;
      case "VVL":
        this.visibleTreeFlowLToolStripMenuItem.Enabled = true;
        break;
      case "VSD":
        this.visibleSortOrderDateDToolStripMenuItem.Enabled = true;
        break;
      case "VSE":
        this.visibleSortOrderExecuteEToolStripMenuItem.Enabled = true;
        break;
      case "VSL":
        this.visibleScheduleListLToolStripMenuItem.Enabled = true;
        break;
      case "VFN":
        this.visibleFilterOnToolStripMenuItem.Enabled = true;
        break;
      case "VFF":
        this.visibleFilterOffToolStripMenuItem.Enabled = true;
        break;
      case "VO":
        this.visibleFilterCustomizeToolStripMenuItem.Enabled = true;
        break;
      case "XX":
        this.executeExecuteEToolStripMenuItem.Enabled = true;
        break;
      case "TD":
        this.toolDataDToolStripMenuItem.Enabled = true;
        break;
      case "SS":
        this.settingsSettingsSToolStripMenuItem.Enabled = true;
        break;
      case "HO":
        this.helpOnlineHelpOToolStripMenuItem.Enabled = true;
        break;
      case "HV":
        this.helpVersionVToolStripMenuItem.Enabled = true;
        break;
      case "HL":
        this.helpLicenseLToolStripMenuItem.Enabled = true;
        break;
    }
  }
  #endregion

  #region "enableMenuAndTool"
  private void enableMenuAndTool()
  {
    Logging.DebugBegan();
    try
    {
      this._NeoLicense.SetLicenseProperty();
      // If the license settings cannot be read, the method returns before any menu or toolbar
      // state changes.
      if (this._NeoLicense.ReadSettingInformation() == false) return;

      // The page buttons are saved and restored around the blanket disable, so their paging state
      // survives it.
      var prevEnabled1 = prevToolStripButton.Enabled;
      var nextEnabled1 = nextToolStripButton.Enabled;

      // ライセンスに関するメニュー＆ツール＆コンテキストについて全て無効にする
      disableMenuAndToolAndContext();
      prevToolStripButton.Enabled = prevEnabled1;
      nextToolStripButton.Enabled = nextEnabled1;

      // ツリーメニューの値毎に分割
      string[] menuValues = this.getMenuNodeValue().Split(',');

      // ツリーメニューとライセンス文字列をマッピングして有効にすべきメニュー＆ツール＆コンテキスト取得
      StringBuilder transactionType = new StringBuilder();
      // The transaction type is User while the user tree is shown and Flow otherwise, so the
      // enabled set follows the visible tree.
      if (visibleTreeUserUToolStripMenuItem.Checked)
      {
        transactionType.Append(Common.TransactionType.User.ToString());
      }
      else
      {
        transactionType.Append(Common.TransactionType.Flow.ToString());
      }
      string[] menus = this.getMenuLicenseValue(menuValues, transactionType.ToString()).Split(',');

      // 有効にすべきメニュー＆ツール＆コンテキストを有効にする
      foreach (string menu in menus)
      {
        enableMenu(menu);
      }
      // ライセンス制御
      this.enableToolStripMenu();
      // Set after the parents are recomputed and before enableToolBar copies it onto the filter
      // button, so that button is disabled while the filter window is visible.
      this.visibleFilterCustomizeToolStripMenuItem.Enabled = _Filter == null || !_Filter.Visible;
      this.enableToolBar();
      this.visibleTreeContextMenu();
    }
    catch (Exception ex)
    {
      Logging.DebugException(ex);
    }
  }
  #endregion

  #region "enableToolBar"
  /// <summary>
  /// Copies menu item states onto toolbar buttons, so it must run after the menu states are final.
  /// The user drop-down is enabled if either of its entries is, while the file drop-down follows
  /// the parent new-file menu, whose state enableToolStripMenu derived from its children.
  /// </summary>
  private void enableToolBar()
  {
    Logging.DebugBegan();

    // ユーザー
    this.userJXClientToolStripMenuItem.Enabled = this.newUserJXClentJToolStripMenuItem.Enabled;
    this.userZenginClientToolStripMenuItem.Enabled = this.newUserZenginClientJToolStripMenuItem.Enabled;
    this.userToolStripDropDownButton.Enabled = (this.userJXClientToolStripMenuItem.Enabled || this.userZenginClientToolStripMenuItem.Enabled);

    // ファイル
    this.fileSendToolStripMenuItem.Enabled = this.newFileSendSToolStripMenuItem.Enabled;
    this.fileReceiveToolStripMenuItem.Enabled = this.newFileReceiveRToolStripMenuItem.Enabled;
    this.fileToolStripDropDownButton.Enabled = this.newFileFToolStripMenuItem.Enabled;

    // ジョブフロー
    this.flowToolStripButton.Enabled = this.newFlowLToolStripMenuItem.Enabled;

    // スケジュール
    this.scheduleToolStripButton.Enabled = this.newScheduleSToolStripMenuItem.Enabled;

    // ファイル監視
    this.fileMonitorToolSTripButton.Enabled = this.newFileMonitorMToolStripMenuItem.Enabled;

    // 設定変更
    this.editSettingsToolStripButton.Enabled = this.editSettingsSToolStripMenuItem.Enabled;

    // コピー
    this.editCopyToolStripButton.Enabled = this.editCopyCToolStripMenuItem.Enabled;

    // 削除
    this.editDeleteToolStripButton.Enabled = this.editDeleteDToolStripMenuItem.Enabled;

    // 実行
    this.executeToolStripButton.Enabled = this.executeExecuteEToolStripMenuItem.Enabled;

    // フィルター
    this.filterOnToolStripButton.Enabled = this.visibleFilterOnToolStripMenuItem.Enabled;
    this.filterOffToolStripButton.Enabled = this.visibleFilterOffToolStripMenuItem.Enabled;
    this.filterToolStripButton.Enabled = this.visibleFilterCustomizeToolStripMenuItem.Enabled;

    // 並び順
    this.orderByDateToolStripButton.Enabled = this.visibleSortOrderDateDToolStripMenuItem.Enabled;
    this.orderByExecuteToolStripButton.Enabled = this.visibleSortOrderExecuteEToolStripMenuItem.Enabled;

    // スケジュール
    this.scheduleListToolStripButton.Enabled = this.visibleScheduleListLToolStripMenuItem.Enabled;

    // 設定
    this.settingsToolStripButton.Enabled = this.settingsSettingsSToolStripMenuItem.Enabled;

    // ヘルプ
    this.helpToolStripButton.Enabled = this.helpOnlineHelpOToolStripMenuItem.Enabled;
  }
  #endregion

  #region "enableToolStripMenu"
  /// <summary>
  /// Enables each top-level menu only if at least one leaf under it is enabled. A top-level item
  /// with no drop-down gets a count of 0 and is disabled.
  /// </summary>
  private void enableToolStripMenu()
  {
    Logging.DebugBegan();
    foreach (ToolStripMenuItem item in this.menuStrip.Items)
    {
      int count = 0;
      this.enableToolStripMenuItem(item, ref count);
      item.Enabled = (count > 0);
    }
  }
  #endregion

  #region "enableToolStripMenuItem"
  /// <summary>
  /// Counts the enabled leaves below tsmi and sets each submenu's Enabled from its own count, so
  /// the leaf states decide every ancestor. For example, a submenu with leaves enabled, disabled
  /// and enabled gets a count of 2, becomes enabled, and adds 2 to its parent.
  /// </summary>
  private void enableToolStripMenuItem(ToolStripMenuItem tsmi, ref int enableCount)
  {
    Logging.DebugBegan();
    foreach (ToolStripDropDownItem child in tsmi.DropDownItems)
    {
      if (child.HasDropDownItems)
      {
        int count = 0;
        this.enableToolStripMenuItem((ToolStripMenuItem)child, ref count);
        child.Enabled = (count > 0);
        enableCount += count;
      }
      else if (child.Enabled)
      {
        enableCount += 1;
      }
    }
  }
  #endregion

  #endregion ---------- enableLicense ----------

  #region "---------- enablePrevAndNext ----------"

  #region "enablePrevAndNext"
  /// <summary>
  /// 自動更新の有無に応じて、一ページ前ボタン、次ページボタンの有効化／無効化を行います。
  /// </summary>
  private void enablePrevAndNext()
  {
    Logging.DebugBegan();

    // Applies only without auto update; while auto update is on, the buttons keep their state.
    // Pages count from 1: page 1 of 3 disables previous and enables next, and page 3 of 3 does the
    // reverse.
    if (this._IsAutoUpdate == false)
    {
      this.prevToolStripButton.Enabled = (this._PageIndex > 1);
      this.nextToolStripButton.Enabled = (this._PageIndex < this._PageIndexMax);
    }
  }
  #endregion

  #endregion ---------- enablePrevAndNext ----------

  #region "---------- setStatusLabel ----------"

  #region "setStatusLabel"
  /// <summary>
  /// 各タブ毎のステータスの文言をセットします。
  /// </summary>
  private void setStatusLabel()
  {
    Logging.DebugBegan();
    // GetVariableMessage with no argument returns a format string, which string.Format fills with
    // a single name.
    string message = string.Empty;
    // ツリーフィルター無し
    if (string.IsNullOrEmpty(this._TreeFilterProtocol))
    {
      // With neither a protocol filter nor a user filter the message stays empty, which clears the
      // label.
      if (!string.IsNullOrEmpty(this._TreeFilterUser))
      {
        _NeoCommon.MessageID = "10201877";
        // The name comes from the flow tree's selected node, whether or not a protocol filter is
        // set.
        message = string.Format(_NeoCommon.GetVariableMessage(), this.neoTreeAfp.SelectedNode.Text);
      }
    }
    else
    {
      if (string.IsNullOrEmpty(this._TreeFilterUser))
      {
        _NeoCommon.MessageID = "10201877";
        message = string.Format(_NeoCommon.GetVariableMessage(), this.neoTreeAfp.SelectedNode.Text);
      }
      else
      {
        if (string.IsNullOrEmpty(this._TreeFilterFlow))
        {
          // A file filter of BOX in any letter case picks the box message with the user name. Any
          // other file value uses the general message with the user name.
          if (this._TreeFilterFile.ToUpper().Equals("BOX"))
          {
            _NeoCommon.MessageID = "10201878";
            message = string.Format(_NeoCommon.GetVariableMessage(), this._TreeFilterUser);
          }
          else
          {
            _NeoCommon.MessageID = "10201877";
            message = string.Format(_NeoCommon.GetVariableMessage(), this._TreeFilterUser);
          }
        }
        else
        {
          // When a flow filter is set, its name is shown whatever the file filter holds.
          _NeoCommon.MessageID = "10201877";
          message = string.Format(_NeoCommon.GetVariableMessage(), this._TreeFilterFlow);
        }
      }
    }
    this.toolStripStatusLabel.Text = message;
  }
  #endregion

  #endregion ---------- setStatusLabel ----------

  #endregion "==================== 独自メソッド ===================="

}
}
