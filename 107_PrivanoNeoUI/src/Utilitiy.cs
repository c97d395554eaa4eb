using Privano.Neo.UI.Resources;
using System;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Icon = System.Drawing.Icon;

namespace Privano.Neo.UI
{
    /// <summary>
    /// ユーティリティクラスです。
    /// </summary>
    public class Utilitiy
    {
        #region メソッド

        #region 共通

        /// <summary>
        /// 指定したコントロール内の指定した名称コントロールを検索します。
        /// </summary>
        /// <param name="targetParent">親コントロール</param>
        /// <param name="controlName">コントロール名</param>
        /// <returns>Controlオブジェクト</returns>
        public static Control FindControl(Control targetParent, string controlName)
        {
            // Depth-first search: each child's subtree is searched before the child's own name is
            // checked, so a matching descendant wins over the container holding it. The match is
            // case-sensitive, unlike the (string, Control) overload below, and targetParent itself
            // is never compared.
            Logging.DebugBegan();

            foreach (Control childControl in targetParent.Controls)
            {
                // 子にコントロールがあれば再帰コール
                if (childControl.HasChildren)
                {
                    // A hit in a subtree returns at once. A container that has children but no
                    // matching descendant still falls through and is compared by its own name
                    // below.
                    Control c = FindControl(childControl, controlName);
                    if (c != null)
                    {
                        return c;
                    }
                }

                // 指定した名称なら返却用の変数にセットする。
                if (childControl.Name.Equals(controlName))
                {
                    return childControl;
                }
            }
            // Returned when no descendant of targetParent carries controlName. The caller must
            // check for null.
            return null;
        }

        /// <summary>
        /// リストに指定した値を追加します。
        /// </summary>
        /// <param name="targetList">リスト</param>
        /// <param name="addValue">追加値</param>
        /// <param name="formText">メッセージボックスタイトルを指定します。</param>
        public static void AddListBox(ListBox targetList, object addValue, string formText)
        {
            // Items are matched by the text from Common.TryParseString, not by object identity, so
            // two different objects with the same text count as duplicates.
            Logging.DebugBegan();

            string addString = Common.TryParseString(addValue);
            try
            {
                // 重複チェック
                foreach (var Item in targetList.Items)
                {
                    // A duplicate shows a warning titled with formText and returns before adding
                    // anything, so the current selection is left unchanged.
                    if (Common.TryParseString(Item).Equals(addString))
                    {
                        Common.ShowMessageWarn("選択された値は、すでに追加されています。", formText);
                        return;
                    }
                }

                // リストに追加
                targetList.Items.Add(addValue);
                // The selection is cleared first because a sorted ListBox inserts the new item at
                // its sorted place, not at the end, so its index must be found again.
                targetList.SelectedIndex = -1;

                // 追加した子要素を選択状態にする。
                int i = 0;
                // Finds the first item whose text equals the added text; because duplicates were
                // rejected above, this is the item just added. Example: a sorted list holds "A"
                // and "C", and "B" is added: it lands between them, the loop stops at i = 1, and
                // index 1 is selected.
                foreach (object item in targetList.Items)
                {
                    if (Common.TryParseString(item).Equals(addString))
                    {
                        targetList.SelectedIndex = i;
                        break;
                    }
                    i++;
                }
            }
            catch (Exception se)
            {
                // Exceptions are logged and swallowed, so the caller gets no signal that the add
                // failed.
                Logging.DebugException(se);
            }
        }

        /// <summary>
        /// リストを指定した値で削除します。
        /// </summary>
        /// <param name="targetList">リスト</param>
        /// <param name="formText">メッセージボックスタイトルを指定します。</param>
        public static void DeleteListBox(ListBox targetList, string formText)
        {
            // Works in three steps: collect the selected items, ask for confirmation, then empty
            // the ListBox and re-add every item that is not selected. Matching is done on text
            // from Common.TryParseString, not on object identity.
            Logging.DebugBegan();

            try
            {
                // The shared Common instance carries the MessageID that GetVariableMessage reads
                // below, so the ID must be set on this same instance before the call.
                Common com = Common.GetInstance();
                //選択された項目数を調べる
                int c = targetList.SelectedItems.Count;
                // Nothing selected: a warning titled with formText is shown and the list is left
                // as it was.
                if (c < 1)
                {
                    Common.ShowMessageWarn("削除する値が、選択されていません。", formText);
                    return;
                }
                else
                {
                    string deleteValue = string.Empty;
                    // al keeps the selected objects in SelectedItems order, and deleteValue joins
                    // their texts with ", ". For example, selected "B" and "D" give "B, D" for the
                    // confirmation text.
                    System.Collections.ArrayList al = new System.Collections.ArrayList();
                    //選択された項目をArrayListに入れる
                    for (int i = 0; i < c; i++)
                    {
                        al.Add(targetList.SelectedItems[i]);
                        if (!string.IsNullOrEmpty(deleteValue))
                        {
                            deleteValue = deleteValue + ", ";
                        }
                        deleteValue = deleteValue + Common.TryParseString(targetList.SelectedItems[i]);
                    }

                    // メッセージを生成
                    com.MessageID = "10000021";
                    // The joined text is the single substitution value for the variable message
                    // identified by the MessageID set just above.
                    string[] values = new string[] { deleteValue };

                    // The second button (Cancel) is the default, so pressing Enter cancels. Only
                    // an explicit OK goes on to delete.
                    if (MessageBox.Show(com.GetVariableMessage(values), formText, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Cancel)
                    {
                        return;
                    }

                    //一度ListBoxを全部削除
                    System.Collections.ArrayList al2 = new System.Collections.ArrayList();
                    // A snapshot of every item is needed because the ListBox is emptied next and
                    // rebuilt from this copy.
                    foreach (object o in targetList.Items)
                    {
                        al2.Add(o);
                    }
                    // The count is captured before the loop because Items.Count shrinks as items
                    // are removed. Removing index 0 that many times empties the list.
                    int j = targetList.Items.Count;
                    for (int i = 0; i < j; i++)
                    {
                        targetList.Items.RemoveAt(0);
                    }
                    string getString = string.Empty;
                    int selectedIndex = 0;
                    // The rebuild walks the snapshot once while pointing at one selected text at a
                    // time, which relies on SelectedItems being in the same relative order as
                    // Items. Example: items A, B, C, D with B and D selected: A is kept, B is
                    // dropped and the pointer moves to D, C is kept, D is dropped, leaving A, C.
                    getString = Common.TryParseString(al[selectedIndex]);
                    foreach (object o2 in al2)
                    {
                        if (!Common.TryParseString(o2).Equals(getString))
                        {
                            targetList.Items.Add(o2);
                        }
                        else
                        {
                            // Once the pointer reaches the last selected text it stops advancing,
                            // so every later item with that same text is also dropped.
                            if (selectedIndex < (c - 1))
                            {
                                selectedIndex++;
                                getString = Common.TryParseString(al[selectedIndex]);
                            }
                        }
                    }
                }
            }
            catch (Exception se)
            {
                // Any exception is logged only. If it happens after the list was emptied, the
                // ListBox may be left only partly rebuilt.
                Logging.DebugException(se);
            }
        }

        /// <summary>
        /// グリッドの列のソートグリフと方向を初期化します。
        /// </summary>
        /// <param name="targetGrid">グリッド</param>
        public static void InitializeSortGlyph(DataGridView targetGrid)
        {
            Logging.DebugBegan();
            // Only the header arrow of each column is reset to none; the rows themselves are not
            // re-sorted here.
            for (int i = 0; i < targetGrid.Columns.Count; i++)
            {
                targetGrid.Columns[i].HeaderCell.SortGlyphDirection = SortOrder.None;
            }
        }

        /// <summary>
        /// 次回予約画面の実行ステータスアイコンを生成します。
        /// </summary>
        /// <param name="statusCode">実行ステータスコード</param>
        /// <returns>アイコン</returns>
        public static Icon CreateNextScheduleStatus(string statusCode)
        {
            Logging.DebugBegan();

            Icon returnIcon;
            // A switch on a string sends null and unknown codes to default, so anything other than
            // "Executing" or "Cancel", including "Zero", gets the wait icon.
            switch (statusCode)
            {
                case "Executing":
                    // Each call builds a new 16x16 Icon from the resource, so the caller owns the
                    // returned object.
                    returnIcon = new Icon(Resources.Icon.ST10, 16, 16);
                    break;

                case "Cancel":
                    returnIcon = new Icon(Resources.Icon.cancel, 16, 16);
                    break;

                case "Zero":
                default:
                    returnIcon = new Icon(Resources.Icon.wait, 16, 16);
                    break;
            }
            return returnIcon;
        }

        /// <summary>
        /// 次回予約画面の実行結果アイコンを生成します。
        /// </summary>
        /// <param name="executeResultCode">実行結果コード</param>
        /// <returns>アイコン</returns>
        public static Icon CreateNextScheduleExecuteResult(string executeResultCode)
        {
            Logging.DebugBegan();

            Icon returnIcon;
            // Unlike the status icon above, unknown or null result codes return null here, so
            // callers must handle a missing icon.
            switch (executeResultCode)
            {
                case "Success":
                    returnIcon = new Icon(Resources.Icon.success, 16, 16);
                    break;

                case "Failure":
                    returnIcon = new Icon(Resources.Icon.failure, 16, 16);
                    break;

                default:
                    returnIcon = null;
                    break;
            }
            return returnIcon;
        }

        /// <summary>
        /// カラムの幅を元に、カラムの幅を設定します。
        /// </summary>
        /// <param name="defaultWidth">規定の幅</param>
        /// <param name="autoWidth">自動の幅</param>
        /// <returns>幅</returns>
        public static int SetColumnWidth(int defaultWidth, int autoWidth)
        {
            Logging.DebugBegan();

            // Returns the larger of the two widths. For example, (80, 120) gives 120 and (80, 50)
            // gives 80; equal widths return defaultWidth.
            int returnWidth = defaultWidth;
            try
            {
                //規定の幅より自動の幅が大きい場合は、自動の幅を設定する。
                if (defaultWidth < autoWidth)
                {
                    returnWidth = autoWidth;
                }
            }
            catch (Exception se)
            {
                Logging.DebugException(se);
            }
            return returnWidth;
        }

        /// <summary>
        /// エラーの設定を使用できるかどうか取得します。
        /// </summary>
        /// <param name="flowType"></param>
        /// <param name="protocol"></param>
        /// <returns>
        /// true：使用できる（FTP、送信の場合）
        /// false：使用できない（FTP、送信以外の場合)
        /// </returns>
        public static bool EnabledErrorSettings(Common.FlowType flowType, string protocol)
        {
            Logging.DebugBegan();

            bool result = false;
            try
            {
                // True only when protocol equals the FTP enum name exactly (a case-sensitive
                // compare) and the flow is Send. A null protocol throws inside the try, the
                // exception is caught, and the result stays false.
                if (protocol.Equals(Common.Protocol.FTP.ToString()))
                {
                    if (flowType == Common.FlowType.Send)
                    {
                        result = true;
                    }
                }
            }
            catch (Exception se)
            {
                Logging.DebugException(se);
            }
            return result;
        }

        /// <summary>
        /// 受信サーバの設定を使用できるかどうか取得します。
        /// </summary>
        /// <param name="flowType"></param>
        /// <param name="protocol"></param>
        /// <returns>
        /// true：使用できる（FTP、受信の場合）
        /// false：使用できない（FTP、受信以外の場合)
        /// </returns>
        public static bool EnabledReceiveServerSettings(Common.FlowType flowType, string protocol)
        {
            Logging.DebugBegan();

            bool result = false;
            try
            {
                // Same test as EnabledErrorSettings except that the flow must be Receive, so for
                // an FTP protocol at most one of the two methods returns true.
                if (protocol.Equals(Common.Protocol.FTP.ToString()))
                {
                    if (flowType == Common.FlowType.Receive)
                    {
                        result = true;
                    }
                }
            }
            catch (Exception se)
            {
                Logging.DebugException(se);
            }
            return result;
        }

        /// <summary>
        /// 指定されたモニタで表示可能なすべての領域を包含する矩形の高さを取得します。
        /// </summary>
        /// <param name="screenType">物理画面サイズ、ワークエリアサイズ判別</param>
        /// <returns>高さ</returns>
        public static int GetAllScreensHeight(ScreenType screenType)
        {
            // Despite the summary, this returns the smallest height among all monitors, not a
            // combined height. That is either the working-area height or the full bounds height,
            // depending on screenType.
            Logging.DebugBegan();

            // スクリーンの一番小さい領域の高さをモニタの高さとして判断する。
            int returnHeight = 0;
            try
            {
                if (screenType == ScreenType.WorkingArea)
                {
                    foreach (var screen in Screen.AllScreens)
                    {
                        // Zero marks that no screen has been read yet, so the first screen seeds
                        // the value. Example: working heights 1040 and 728 give 728. If no screens
                        // are reported, 0 is returned.
                        if (returnHeight == 0)
                        {
                            returnHeight = screen.WorkingArea.Height;
                        }
                        else
                        {
                            if (returnHeight > screen.WorkingArea.Height)
                            {
                                returnHeight = screen.WorkingArea.Height;
                            }
                        }
                    }
                }
                else
                {
                    foreach (var screen in Screen.AllScreens)
                    {
                        if (returnHeight == 0)
                        {
                            returnHeight = screen.Bounds.Height;
                        }
                        else
                        {
                            if (returnHeight > screen.Bounds.Height)
                            {
                                returnHeight = screen.Bounds.Height;
                            }
                        }
                    }
                }
            }
            catch (Exception se)
            {
                Logging.DebugException(se);
            }
            return returnHeight;
        }

        /// <summary>
        /// 指定されたモニタで表示可能なすべての領域を包含する矩形の横幅を取得します。
        /// </summary>
        /// <param name="screenType">物理画面サイズ、ワークエリアサイズ判別</param>
        /// <returns>横幅</returns>
        public static int GetAllScreensWidth(ScreenType screenType)
        {
            // Widths are simply summed over all monitors whatever their layout, so two 1920-wide
            // screens give 3840 even if one sits above the other.
            Logging.DebugBegan();

            // 各スクリーンの横幅を取得し、各スクリーンの横幅の合計値をモニタの横幅とする。
            int returnWidth = 0;

            try
            {
                if (screenType == ScreenType.WorkingArea)
                {
                    foreach (var screen in Screen.AllScreens)
                    {
                        returnWidth += screen.WorkingArea.Width;
                    }
                }
                else
                {
                    foreach (var screen in Screen.AllScreens)
                    {
                        returnWidth += screen.Bounds.Width;
                    }
                }
            }
            catch (Exception se)
            {
                Logging.DebugException(se);
            }
            return returnWidth;
        }

        /// <summary>
        /// 画面のサイズ、画面の位置を設定します。
        /// </summary>
        /// <param name="targetForm">対象フォーム</param>
        /// <param name="targetX">対象x座標</param>
        /// <param name="targetY">対象y座標</param>
        /// <param name="targetWidth">対象横幅</param>
        /// <param name="targetHeight">対象高さ</param>
        /// <param name="defaultX">規定x座標</param>
        /// <param name="defaultY">規定y座標</param>
        /// <param name="defaultWidth">規定横幅</param>
        /// <param name="defaultHeight">規定高さ</param>
        /// <returns>成功：true</returns>
        public static bool SetDesktopBounds(Form targetForm, int targetX, int targetY, int targetWidth, int targetHeight, int defaultX, int defaultY, int defaultWidth, int defaultHeight)
        {
            Logging.DebugBegan();

            bool ret = false;
            try
            {
                // The limits are the summed working-area width and the smallest working-area
                // height. The left and top edges are checked against
                // SystemInformation.VirtualScreen, but the right and bottom edges are checked
                // against these totals.
                int screenWidth = Utilitiy.GetAllScreensWidth(ScreenType.WorkingArea);
                int screenHeight = Utilitiy.GetAllScreensHeight(ScreenType.WorkingArea);

                // 対象x座標と対象y座標が仮想画面（全モニタ）の左端・上端を下回らず、対象x座標と対象横幅の合計値と、対象y座標と対象高さの合計値が、スクリーンの横幅と高さ合計を下回っていれば真。
                if (targetX >= SystemInformation.VirtualScreen.Left && targetY >= SystemInformation.VirtualScreen.Top && targetX + targetWidth <= screenWidth && targetY + targetHeight <= screenHeight)
                {
                    ret = true;
                }

                // Example: two 1920x1040 working areas give limits 3840 and 1040. A target of
                // (100, 100, 800, 600) passes, since 900 <= 3840 and 700 <= 1040. A target of
                // (100, 500, 800, 600) fails because 1100 > 1040, so the default bounds are
                // applied instead.
                if (ret)
                {
                    targetForm.SetDesktopBounds(targetX, targetY, targetWidth, targetHeight);
                }
                else
                {
                    targetForm.SetDesktopBounds(defaultX, defaultY, defaultWidth, defaultHeight);
                }
            }
            catch (Exception se)
            {
                Logging.DebugException(se);
            }
            // True means the requested bounds were accepted; false means the defaults were used or
            // an exception was logged.
            return ret;
        }

        /// <summary>
        /// 画面の位置を設定します。
        /// </summary>
        /// <param name="targetForm">対象フォーム</param>
        /// <param name="targetX">対象x座標</param>
        /// <param name="targetY">対象y座標</param>
        /// <param name="defaultX">規定x座標</param>
        /// <param name="defaultY">規定y座標</param>
        /// <returns>成功：true</returns>
        public static bool SetDesktopLocation(Form targetForm, int targetX, int targetY, int defaultX, int defaultY)
        {
            Logging.DebugBegan();
            // The form's current size is passed both as the target size and as the default size,
            // so only the position is tested, and a rejected position falls back to the default
            // position at the unchanged size.
            return SetDesktopBounds(targetForm, targetX, targetY, targetForm.Width, targetForm.Height, defaultX, defaultY, targetForm.Width, targetForm.Height);
        }

        /// <summary>
        /// リストボックスの赤丸を設定
        /// </summary>
        /// <param name="targetList"></param>
        /// <param name="addString"></param>
        public static void SetListBoxSelectedIndex(ListBox targetList, string addString)
        {
            // Expects a data-bound ListBox whose items are DataRowView objects with a
            // "DisplayMember" column. Any other item type fails the cast, the exception is logged,
            // and the list is left with no selection because it was already cleared.
            Logging.DebugBegan();
            try
            {
                //リストボックスのチェックを外す。
                targetList.ClearSelected();

                // i serves first as the row index into the DataView and later as the ListBox
                // position, and it is reset between those two uses in the sorted branch.
                int i = 0;
                //リストボックスがソート対象かどうか
                if (targetList.Sorted)
                {
                    //リストボックスに登録されている値をArrayListに設定してソートをかける。
                    System.Collections.ArrayList al = new System.Collections.ArrayList();
                    foreach (object item in targetList.Items)
                    {
                        // Reads row i of the underlying DataView rather than the item itself. This
                        // relies on the view's row order matching the order of the items.
                        System.Data.DataView dv = ((DataRowView)item).DataView;
                        al.Add(dv[i]["DisplayMember"]);
                        i++;
                    }
                    //ソート
                    al.Sort();
                    // The display texts are sorted in the same way ListBox.Sorted orders its
                    // items, so the position in al stands in for the ListBox index. If addString
                    // is not found, nothing is selected.
                    i = 0;
                    foreach (object item in al)
                    {
                        if (addString.Equals(Common.TryParseString(item)))
                        {
                            targetList.SelectedIndex = i;
                            break;
                        }
                        i++;
                    }
                }
                else
                {
                    // The unsorted branch compares each row's display text in place, and the loop
                    // counter is also the index to select.
                    foreach (object item in targetList.Items)
                    {
                        System.Data.DataView dv = ((DataRowView)item).DataView;
                        //リストボックスの値を取得して、リストボックスを選択されているものであれば、丸をつける。
                        if (addString.Equals(Common.TryParseString(dv[i]["DisplayMember"])))
                        {
                            targetList.SelectedIndex = i;
                            break;
                        }
                        i++;
                    }
                }
            }
            catch (Exception se)
            {
                // Exceptions, including a null addString failing on Equals, are logged, and the
                // selection stays cleared.
                Logging.DebugException(se);
            }
        }

        /// <summary>
        /// グリッド（データテーブルの場合)を使い、スクロールバーを表示するかどうか設定します。
        /// </summary>
        /// <param name="targetGrid">対象グリッド</param>
        public static void VisibleVerticalSchroolBar(DataGridView targetGrid)
        {
            Logging.DebugBegan();
            try
            {
                // An empty grid gets no scroll bars at all. Any row count of 1 or more turns on
                // both horizontal and vertical bars, not only the vertical one.
                if (targetGrid.RowCount < 1)
                {
                    targetGrid.ScrollBars = ScrollBars.None;
                }
                else
                {
                    targetGrid.ScrollBars = ScrollBars.Both;
                }
            }
            catch (Exception se)
            {
                Logging.DebugException(se);
            }
        }

        /// <summary>
        /// 設定ファイルを更新し、操作ログのメッセージを設定します。
        /// </summary>
        /// <param name="cmn">共通クラスインスタンス</param>
        /// <param name="logger">ロギングインスタンス</param>
        /// <param name="setting">設定値</param>
        /// <param name="infoID">設定ファイルを更新した場合の情報メッセージID</param>
        /// <param name="fatalID">設定ファイルの更新に失敗した場合の致命的エラーメッセージID</param>
        /// <returns>設定ファイルの更新に成功した場合：true</returns>
        public static bool SetSetting(Common cmn, Logging logger, System.Collections.Generic.Dictionary<string, string> setting, string infoID, string fatalID)
        {
            // Saving is done by cmn.SetSetting. This method only adds an operation-log entry: INFO
            // with infoID when the save succeeded and cmn.IsSettingUpdate is true, or ERROR with
            // fatalID when the save failed. An empty ID skips logging in either case.
            Logging.DebugBegan();

            bool ret = false;
            try
            {
                ret = cmn.SetSetting(setting);
                // 成功時はメッセージ生成
                if (ret)
                {
                    // 設定ファイルを更新した場合は、情報メッセージを設定する。
                    if (cmn.IsSettingUpdate && !string.IsNullOrEmpty(infoID))
                    {
                        logger.OperationID = infoID;
                        logger.OperationStatus = Logging.OperationStatusType.INFO;
                        // Both log entries pass one empty string as the only substitution value
                        // for the message text.
                        string[] values = { string.Empty };
                        logger.OperationAppend(values);
                    }
                }
                else
                {
                    // 失敗時は致命的なエラーメッセージを設定する。
                    if (!string.IsNullOrEmpty(fatalID))
                    {
                        logger.OperationID = fatalID;
                        logger.OperationStatus = Logging.OperationStatusType.ERROR;
                        string[] values = { string.Empty };
                        logger.OperationAppend(values);
                    }
                }
            }
            catch (Exception se)
            {
                Logging.DebugException(se);
            }
            // The return value is cmn.SetSetting's result, or false if an exception was thrown
            // before it returned.
            return ret;
        }

        /// <summary>
        /// コントロールを検索します。
        /// </summary>
        /// <param name="name">コントロール名</param>
        /// <param name="container">コンテナコントロール</param>
        /// <returns>コントロール</returns>
        public static Control FindControl(string name, Control container)
        {
            // Differs from the (Control, string) overload: names are compared case-insensitively
            // through ToUpper, and any control that has children is only searched, never matched
            // itself. Only leaf controls can be returned. SetHelp relies on this overload.
            Control c = null;
            foreach (Control ctl in container.Controls)
            {
                if (ctl.HasChildren)
                {
                    // 子を持つ場合は、再帰して検索する。
                    c = Utilitiy.FindControl(name, ctl);
                    if (c != null)
                    {
                        return c;
                    }
                }
                else
                {
                    // Example: "btnOk" matches a leaf named "BTNOK" or "BtnOk".
                    if (ctl.Name.ToUpper().Equals(name.ToUpper()))
                    {
                        Logging.Debug(ctl.Name);
                        return ctl;
                    }
                }
            }
            // c is null here, either because nothing matched or because the last subtree searched
            // returned null.
            return c;
        }

        /// <summary>
        /// ヘルプインデックスのフィルタを取得します。
        /// </summary>
        /// <param name="text">画面名</param> 
        /// <returns>ヘルプインデックスのフィルタ</returns>
        private static string getHelpIndexFilter(string text)
        {
            // Builds a DataView RowFilter expression. For example, the form name frmMain gives
            // FormName = 'frmMain'. The text is inserted between quotes as it is.
            string filter = String.Format("FormName = '{0}'", text);
            return filter;
        }

        /// <summary>
        /// ヘルプを表示できるよう、フォームにヘルプをインプリメントします。
        /// </summary>
        /// <param name="form">フォーム</param>
        /// <param name="helpProvider">ヘルププロバイダ</param>
        public static void SetHelp(Form form, HelpProvider helpProvider)
        {
            // Loads the help index embedded in this assembly and points helpProvider at the help
            // file listed for this form. It then attaches a topic keyword to the form or to each
            // named control. Any failure along the way is caught at the bottom, and the form
            // simply gets no help.
            try
            {
                // 名前空間
                string nameSpace = (new StackTrace()).GetFrame(0).GetMethod().DeclaringType.Namespace;

                // ヘルプインデックス
                string resName = String.Format("{0}.Resources.{1}", nameSpace, Statements.HelpIndex);

                // Frame 0 is SetHelp itself, so the namespace is this class's namespace. The
                // resource name is that namespace, then ".Resources.", then Statements.HelpIndex.
                using (DataSet helpIndex = new DataSet())
                {
                    // The stream is disposed as soon as the XML has been read into the DataSet. A
                    // missing resource makes this step fail, and the failure ends in the catch
                    // block.
                    using (System.IO.Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resName))
                    {
                        // helpIndex.xmlを読み込む
                        helpIndex.ReadXml(stream);
                    }

                    // テーブル
                    DataTable indexTable = helpIndex.Tables[TableNames.Contents.ToString()];
                    // Table names come from the TableNames enum, so the XML must contain tables
                    // named "Contents" and "Topics".
                    DataTable topicsTable = helpIndex.Tables[TableNames.Topics.ToString()];

                    // 現在の画面名でフィルタする。
                    indexTable.DefaultView.RowFilter = getHelpIndexFilter(form.Name);

                    // ヘルプファイル名
                    string sFileName = (string)(indexTable.DefaultView[0]["FileName"]);
                    // Takes FileName from the first Contents row for this form and resolves it
                    // against the assembly's folder. If the form has no row, indexing row 0 throws
                    // and no help is set.
                    string scFileName = string.Format(@"{0}\{1}", GetAssemblyDirectory(), sFileName);

                    // ヘルプファイルを設定する。
                    helpProvider.HelpNamespace = scFileName;

                    // 現在の画面名でフィルタする。
                    topicsTable.DefaultView.RowFilter = getHelpIndexFilter(form.Name);

                    // コントロールをフォームに関連づける。
                    string formName = string.Empty;
                    // formName, controlName and control are reused on each pass of the topic loop
                    // and are overwritten for every matching row.
                    string controlName = string.Empty;

                    // コンテンツファイル内のトピック
                    string contentsTopic = string.Empty;
                    Control control = null;
                    // Rows with an empty Topic are skipped. The form name is checked again with a
                    // case-sensitive Equals on top of the RowFilter.
                    foreach (DataRowView dataRowView in topicsTable.DefaultView)
                    {
                        contentsTopic = (string)(dataRowView[TopicsColumns.Topic.ToString()]);
                        if (!contentsTopic.Equals(string.Empty))
                        {
                            // ヘルプを実装する。
                            formName = (string)(dataRowView[TopicsColumns.FormName.ToString()]);
                            // Only rows whose FormName equals form.Name exactly go on to be
                            // attached to a control.
                            if (formName.Equals(form.Name))
                            {
                                controlName = (string)(dataRowView[TopicsColumns.ControlName.ToString()]);

                                // フォーム自体に実装するか、フォーム内のコントロールに実装するかどうか判定する。
                                if (formName.Equals(controlName))
                                {
                                    // A row whose ControlName equals the form name attaches help
                                    // to the form itself rather than to a child control.
                                    control = form;
                                }
                                else
                                {
                                    // The lookup is case-insensitive and matches leaf controls
                                    // only. A name that is not found leaves control null, and the
                                    // row is skipped.
                                    control = Utilitiy.FindControl(controlName, form);
                                }

                                // コントロールにヘルプを実装する。
                                if (control != null)
                                {
                                    // The keyword is the topic, and the navigator is set to Topic,
                                    // so asking for help on that control opens the topic inside
                                    // the HelpNamespace file set above.
                                    helpProvider.SetHelpKeyword(control, contentsTopic);
                                    helpProvider.SetHelpNavigator(control, HelpNavigator.Topic);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Logged twice: the exception itself, then a note that help could not be attached.
                Logging.DebugException(ex);
                Logging.Debug("上記例外により、ヘルプをインプリメントすることができませんでした。");
            }
        }

        /// <summary>
        /// 取得した文字列が、禁止文字を含んでいるかどうかを判定します。
        /// </summary>
        /// <param name="text">文字列</param>
        /// <returns>真:文字列中に禁止された文字が含まれていた場合</returns>
        public static bool containsProhibitedCharacters(string text)
        {
            // Each prohibited character is tested one at a time as a one-character substring. For
            // example, "a&b" returns true when '&' is reached, and an empty text returns false. A
            // null text throws, because there is no try here.
            for (int i = 0; i < ProhibitedCharacters.Length; i++)
            {
                if (text.Contains(ProhibitedCharacters.Substring(i, 1)))
                {
                    return true;
                }
            }

            return false;
        }

        #endregion

        #region 画面コントロールの設定値関連

        /// <summary>
        /// フォーマットタイプをコンボボックスに設定します。
        /// </summary>
        /// <param name="targetCombo">コンボボックス</param>
        /// <param name="targetValue">設定値</param>
        public static void SetFormatType(ComboBox targetCombo, string targetValue)
        {
            // A value missing from the items is appended, so it can still be shown and selected.
            // Example: items "A" and "B" with value "C": "C" is added at index 2 and then
            // selected.
            Logging.DebugBegan();

            // 存在しない値の場合は追加する。
            if (targetCombo.Items.IndexOf(targetValue) == -1)
            {
                targetCombo.Items.Add(targetValue);
            }
            // The index is looked up again after the possible add, so it always points at the item
            // equal to targetValue.
            int index = targetCombo.Items.IndexOf(targetValue);
            targetCombo.SelectedIndex = index;
        }

        /// <summary>
        /// ドキュメントタイプをコンボボックスに設定します。
        /// </summary>
        /// <param name="targetCombo">コンボボックス</param>
        /// <param name="targetValue">設定値</param>
        public static void SetDocumentType(ComboBox targetCombo, string targetValue)
        {
            // Same add-if-missing and select behaviour as SetFormatType, applied to the
            // document-type combo.
            Logging.DebugBegan();

            // 存在しない値の場合は追加する。
            if (targetCombo.Items.IndexOf(targetValue) == -1)
            {
                targetCombo.Items.Add(targetValue);
            }
            int index = targetCombo.Items.IndexOf(targetValue);
            targetCombo.SelectedIndex = index;
        }

        /// <summary>
        /// 圧縮タイプをラジオボタンに設定します。
        /// </summary>
        /// <param name="targetTrue">圧縮する：ラジオボタン</param>
        /// <param name="targetFalse">圧縮しない：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetCompressType(RadioButton targetTrue, RadioButton targetFalse, string targetValue)
        {
            Logging.DebugBegan();

            // 値が設定されていれば圧縮する。
            bool isCompress = !string.IsNullOrEmpty(targetValue);
            targetTrue.Checked = isCompress;
            targetFalse.Checked = !isCompress;
        }

        /// <summary>
        /// ラジオボタンから圧縮タイプを取得します。
        /// </summary>
        /// <param name="targetTrue">圧縮する：ラジオボタン</param>
        /// <returns>圧縮タイプ</returns>
        public static string GetCompressType(RadioButton targetTrue)
        {
            Logging.DebugBegan();

            // Empty string means no compression; only the compress radio's state is read.
            string result = string.Empty;
            if (targetTrue.Checked)
            {
                result = "application/zip";
            }
            return result;
        }

        /// <summary>
        /// 送信後削除をラジオボタンに設定します。
        /// </summary>
        /// <param name="rdoTrue">削除する：ラジオボタン</param>
        /// <param name="rdoFalse">削除しない：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetIsSendDelete(RadioButton rdoTrue, RadioButton rdoFalse, string targetValue)
        {
            Logging.DebugBegan();

            // An empty or null value means false without parsing. Otherwise Common.TryParseBool
            // decides. Exactly one of the two radios ends up checked.
            bool isChecked = false;
            if (!string.IsNullOrEmpty(targetValue))
            {
                isChecked = Common.TryParseBool(targetValue);
            }
            rdoTrue.Checked = isChecked;
            rdoFalse.Checked = !isChecked;
        }

        /// <summary>
        /// ラジオボタンから送信後削除を取得します。
        /// </summary>
        /// <param name="rdoTrue">削除する：ラジオボタン</param>
        /// <returns>"true" または "false"</returns>
        public static string GetIsSendDelete(RadioButton rdoTrue)
        {
            Logging.DebugBegan();
            // Lowercasing makes the text lowercase however the bool is rendered, so the stored
            // string reads the same as the values parsed back by SetIsSendDelete.
            return Common.TryParseString(rdoTrue.Checked).ToLower();
        }

        /// <summary>
        /// 接続エラー時のリトライをラジオボタンに設定します。
        /// </summary>
        /// <param name="targetTrue">リトライする：ラジオボタン</param>
        /// <param name="targetFalse">リトライしない：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetIsRetryConnectionError(RadioButton targetTrue, RadioButton targetFalse, string targetValue)
        {
            // Same empty-means-false rule as SetIsSendDelete, applied to the
            // retry-on-connection-error radios.
            Logging.DebugBegan();

            bool isChecked = false;
            if (!string.IsNullOrEmpty(targetValue))
            {
                isChecked = Common.TryParseBool(targetValue);
            }
            targetTrue.Checked = isChecked;
            targetFalse.Checked = !isChecked;
        }

        /// <summary>
        /// ラジオボタンから接続エラー時のリトライを取得します。
        /// </summary>
        /// <param name="targetTrue">リトライする：ラジオボタン</param>
        /// <returns>"true" または "false"</returns>
        public static string GetIsRetryConnectionError(RadioButton targetTrue)
        {
            Logging.DebugBegan();
            // Reads only the "retry" radio and relies on the pair being mutually exclusive.
            return Common.TryParseString(targetTrue.Checked).ToLower();
        }

        /// <summary>
        /// ボックス受信件数をラジオボタンに設定します。
        /// </summary>
        /// <param name="rdoZero">0件：ラジオボタン</param>
        /// <param name="rdoNotZero">0件以外：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetBoxReceiveCount(RadioButton rdoZero, RadioButton rdoNotZero, string targetValue)
        {
            Logging.DebugBegan();

            // The zero radio is chosen for an empty value or text that parses to 0. Any other
            // number such as "5" or "-1", and non-numeric text such as "abc", selects the not-zero
            // radio.
            bool isZero = false;
            if (string.IsNullOrEmpty(targetValue))
            {
                isZero = true;
            }
            else
            {
                int count;
                if (int.TryParse(targetValue, out count) && count == 0)
                {
                    isZero = true;
                }
            }
            rdoZero.Checked = isZero;
            rdoNotZero.Checked = !isZero;
        }

        /// <summary>
        /// ラジオボタンからボックス受信件数を取得します。
        /// </summary>
        /// <param name="rdoZero">0件：ラジオボタン</param>
        /// <returns>"0" または "1"</returns>
        public static string GetBoxReceiveCount(RadioButton rdoZero)
        {
            // Only "0" or "1" can come back, so a stored count of "5" is saved as "1" after a
            // round trip through the radios.
            Logging.DebugBegan();

            string result = string.Empty;
            if (rdoZero.Checked)
            {
                result = "0";
            }
            else
            {
                result = "1";
            }
            return result;
        }

        /// <summary>
        /// 受信件数をラジオボタンに設定します。
        /// </summary>
        /// <param name="rdoZero">0件：ラジオボタン</param>
        /// <param name="rdoNotZero">0件以外：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetReceiveCount(RadioButton rdoZero, RadioButton rdoNotZero, string targetValue)
        {
            Logging.DebugBegan();

            // Same rule as SetBoxReceiveCount: empty or a parsed 0 selects the zero radio, and
            // everything else selects the not-zero radio.
            bool isZero = false;
            if (string.IsNullOrEmpty(targetValue))
            {
                isZero = true;
            }
            else
            {
                int count;
                if (int.TryParse(targetValue, out count) && count == 0)
                {
                    isZero = true;
                }
            }
            rdoZero.Checked = isZero;
            rdoNotZero.Checked = !isZero;
        }

        /// <summary>
        /// ラジオボタンから受信件数を取得します。
        /// </summary>
        /// <param name="rdoZero">0件：ラジオボタン</param>
        /// <returns>"0" または "1"</returns>
        public static string GetReceiveCount(RadioButton rdoZero)
        {
            // As with GetBoxReceiveCount, any nonzero count collapses to "1".
            Logging.DebugBegan();

            string result = string.Empty;
            if (rdoZero.Checked)
            {
                result = "0";
            }
            else
            {
                result = "1";
            }
            return result;
        }

        /// <summary>
        /// リトライをラジオボタンに設定します。
        /// </summary>
        /// <param name="rdoTrue">リトライする：ラジオボタン</param>
        /// <param name="rdoFalse">リトライしない：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetIsRetry(RadioButton rdoTrue, RadioButton rdoFalse, string targetValue)
        {
            Logging.DebugBegan();

            // Empty means not retrying; otherwise the text goes through Common.TryParseBool.
            bool isChecked = false;
            if (!string.IsNullOrEmpty(targetValue))
            {
                isChecked = Common.TryParseBool(targetValue);
            }
            rdoTrue.Checked = isChecked;
            rdoFalse.Checked = !isChecked;
        }

        /// <summary>
        /// ラジオボタンからリトライを取得します。
        /// </summary>
        /// <param name="rdoTrue">リトライする：ラジオボタン</param>
        /// <returns>"true" または "false"</returns>
        public static string GetIsRetry(RadioButton rdoTrue)
        {
            Logging.DebugBegan();
            // Lowercased bool text; the round trip back goes through SetIsRetry.
            return Common.TryParseString(rdoTrue.Checked).ToLower();
        }

        /// <summary>
        /// 受信ファイルなしの扱いをラジオボタンに設定します。
        /// </summary>
        /// <param name="targetTrue">真：ラジオボタン</param>
        /// <param name="targetFalse">偽：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetIsNoReceiveFile(RadioButton targetTrue, RadioButton targetFalse, string targetValue)
        {
            Logging.DebugBegan();

            // Empty means false; otherwise the text goes through Common.TryParseBool, and exactly
            // one radio is checked.
            bool isChecked = false;
            if (!string.IsNullOrEmpty(targetValue))
            {
                isChecked = Common.TryParseBool(targetValue);
            }
            targetTrue.Checked = isChecked;
            targetFalse.Checked = !isChecked;
        }

        /// <summary>
        /// ラジオボタンから受信ファイルなしの扱いを取得します。
        /// </summary>
        /// <param name="targetTrue">真：ラジオボタン</param>
        /// <returns>"true" または "false"</returns>
        public static string GetIsNoReceiveFile(RadioButton targetTrue)
        {
            Logging.DebugBegan();
            // Lowercased bool text read from the "true" radio only.
            return Common.TryParseString(targetTrue.Checked).ToLower();
        }

        /// <summary>
        /// 0バイトファイル作成をラジオボタンに設定します。
        /// </summary>
        /// <param name="targetTrue">作成する：ラジオボタン</param>
        /// <param name="targetFalse">作成しない：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetIsMakeZeroByteFile(RadioButton targetTrue, RadioButton targetFalse, string targetValue)
        {
            Logging.DebugBegan();

            // Empty means no zero-byte file; otherwise Common.TryParseBool decides.
            bool isChecked = false;
            if (!string.IsNullOrEmpty(targetValue))
            {
                isChecked = Common.TryParseBool(targetValue);
            }
            targetTrue.Checked = isChecked;
            targetFalse.Checked = !isChecked;
        }

        /// <summary>
        /// ラジオボタンから0バイトファイル作成を取得します。
        /// </summary>
        /// <param name="targetTrue">作成する：ラジオボタン</param>
        /// <returns>"true" または "false"</returns>
        public static string GetIsMakeZeroByteFile(RadioButton targetTrue)
        {
            Logging.DebugBegan();
            // Lowercased bool text; EnabledZeroByteFileName reads the same radio to enable the
            // file-name fields.
            return Common.TryParseString(targetTrue.Checked).ToLower();
        }

        /// <summary>
        /// HTTPベーシック認証をラジオボタンに設定します。
        /// </summary>
        /// <param name="rdoTrue">認証する：ラジオボタン</param>
        /// <param name="rdoFalse">認証しない：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetIsHttpBasicCertification(RadioButton rdoTrue, RadioButton rdoFalse, string targetValue)
        {
            Logging.DebugBegan();

            // Empty means no basic authentication; otherwise Common.TryParseBool decides.
            bool isChecked = false;
            if (!string.IsNullOrEmpty(targetValue))
            {
                isChecked = Common.TryParseBool(targetValue);
            }
            rdoTrue.Checked = isChecked;
            rdoFalse.Checked = !isChecked;
        }

        /// <summary>
        /// ラジオボタンからHTTPベーシック認証を取得します。
        /// </summary>
        /// <param name="targetTrue">認証する：ラジオボタン</param>
        /// <returns>"true" または "false"</returns>
        public static string GetIsHttpBasicCertification(RadioButton targetTrue)
        {
            Logging.DebugBegan();
            // Lowercased bool text; EnabledIsHttpBasicCertification uses the same radio to enable
            // the user and password boxes.
            return Common.TryParseString(targetTrue.Checked).ToLower();
        }

        /// <summary>
        /// プロキシーモードをラジオボタンに設定します。
        /// </summary>
        /// <param name="rdoIE">既定のプロキシー：ラジオボタン</param>
        /// <param name="rdoTrue">プロキシー設定：ラジオボタン</param>
        /// <param name="rdoFalse">プロキシーなし：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetProxyMode(RadioButton rdoIE, RadioButton rdoTrue, RadioButton rdoFalse, string targetValue)
        {
            Logging.DebugBegan();

            // The compare is exact and case-sensitive. Anything other than "DefaultProxy" or
            // "ProxySetting", including "None" and empty text, selects the no-proxy radio. A null
            // value throws, because there is no try here.
            if (targetValue.Equals("DefaultProxy"))
            {
                rdoIE.Checked = true;
                rdoTrue.Checked = false;
                rdoFalse.Checked = false;
            }
            else if (targetValue.Equals("ProxySetting"))
            {
                rdoIE.Checked = false;
                rdoTrue.Checked = true;
                rdoFalse.Checked = false;
            }
            else
            {
                rdoIE.Checked = false;
                rdoTrue.Checked = false;
                rdoFalse.Checked = true;
            }
        }

        /// <summary>
        /// ラジオボタンからプロキシーモードを取得します。
        /// </summary>
        /// <param name="rdoIE">既定のプロキシー：ラジオボタン</param>
        /// <param name="rdoTrue">プロキシー設定：ラジオボタン</param>
        /// <returns>プロキシーモード</returns>
        public static string GetProxyMode(RadioButton rdoIE, RadioButton rdoTrue)
        {
            Logging.DebugBegan();

            string result = string.Empty;
            // Mirrors SetProxyMode: the first checked radio wins, and "None" is returned when
            // neither of the first two is checked.
            if (rdoIE.Checked)
            {
                result = "DefaultProxy";
            }
            else if (rdoTrue.Checked)
            {
                result = "ProxySetting";
            }
            else
            {
                result = "None";
            }
            return result;
        }

        /// <summary>
        /// SSLクライアント証明書認証をラジオボタンに設定します。
        /// </summary>
        /// <param name="targetTrue">認証する：ラジオボタン</param>
        /// <param name="targetFalse">認証しない：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetIsSSLCertification(RadioButton targetTrue, RadioButton targetFalse, string targetValue)
        {
            Logging.DebugBegan();

            // Empty means no client-certificate authentication; otherwise Common.TryParseBool
            // decides.
            bool isChecked = false;
            if (!string.IsNullOrEmpty(targetValue))
            {
                isChecked = Common.TryParseBool(targetValue);
            }
            targetTrue.Checked = isChecked;
            targetFalse.Checked = !isChecked;
        }

        /// <summary>
        /// ラジオボタンからSSLクライアント証明書認証を取得します。
        /// </summary>
        /// <param name="targetTrue">認証する：ラジオボタン</param>
        /// <returns>"true" または "false"</returns>
        public static string GetIsSSLCertification(RadioButton targetTrue)
        {
            Logging.DebugBegan();
            // Lowercased bool text; EnabledIsSSLCertification uses the same radio to enable the
            // certificate-type panel.
            return Common.TryParseString(targetTrue.Checked).ToLower();
        }

        /// <summary>
        /// クライアント証明書の認証タイプをラジオボタンに設定します。
        /// </summary>
        /// <param name="targetValue">設定値</param>
        /// <param name="rdos">認証タイプ順のラジオボタン</param>
        public static void SetClientCertificateType(string targetValue, params RadioButton[] rdos)
        {
            Logging.DebugBegan();

            // Radios are paired by position with the entries of Common.ClientCertificateType, and
            // the loop stops at the shorter of the two. A radio is checked only when its entry
            // equals targetValue, so an unknown value leaves all of them unchecked.
            for (int i = 0; i < rdos.Count() && i < Common.ClientCertificateType.Count(); i++)
            {
                rdos[i].Checked = Common.ClientCertificateType[i].Equals(targetValue);
            }
        }

        /// <summary>
        /// ラジオボタンからクライアント証明書の認証タイプを取得します。
        /// </summary>
        /// <param name="rdos">認証タイプ順のラジオボタン</param>
        /// <returns>認証タイプ（未選択の場合は空文字）</returns>
        public static string GetClientCertificateType(params RadioButton[] rdos)
        {
            Logging.DebugBegan();

            // The first checked radio in parameter order decides the result. An empty string comes
            // back when none is checked or all checked radios lie beyond the list of types.
            for (int i = 0; i < rdos.Count() && i < Common.ClientCertificateType.Count(); i++)
            {
                if (rdos[i].Checked)
                {
                    return Common.ClientCertificateType[i];
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// コメントをテキストボックスに設定します。
        /// </summary>
        /// <param name="targetText">テキストボックス</param>
        /// <param name="targetValue">コメント</param>
        public static void SetComment(TextBox targetText, string targetValue)
        {
            Logging.DebugBegan();

            // 改行で分割して行として設定する。
            string[] lines = targetValue.Split('\n');
            // The split is on '\n' only, so text stored with "\r\n" keeps a trailing '\r' on each
            // line when it is assigned as Lines.
            targetText.Lines = lines;
        }

        /// <summary>
        /// ラジオボタンからバックアップを取得します。
        /// </summary>
        /// <param name="rdoTrue">バックアップする：ラジオボタン</param>
        /// <returns>"true" または "false"</returns>
        public static string GetIsBackup(RadioButton rdoTrue)
        {
            Logging.DebugBegan();
            // Lowercased bool text read from the backup radio.
            return Common.TryParseString(rdoTrue.Checked).ToLower();
        }

        /// <summary>
        /// バックアップをラジオボタンに設定します。
        /// </summary>
        /// <param name="targetTrue">バックアップする：ラジオボタン</param>
        /// <param name="targetFalse">バックアップしない：ラジオボタン</param>
        /// <param name="targetValue">設定値</param>
        public static void SetIsBackup(RadioButton targetTrue, RadioButton targetFalse, string targetValue)
        {
            Logging.DebugBegan();

            // Empty means no backup; otherwise Common.TryParseBool decides, and exactly one radio
            // is checked.
            bool isChecked = false;
            if (!string.IsNullOrEmpty(targetValue))
            {
                isChecked = Common.TryParseBool(targetValue);
            }
            targetTrue.Checked = isChecked;
            targetFalse.Checked = !isChecked;
        }

        /// <summary>
        /// バックアップ関連コントロールの有効・無効を設定し、
        /// 未入力の場合は初期値を設定します。
        /// </summary>
        /// <param name="rdoTrue">バックアップする：ラジオボタン</param>
        /// <param name="textFolderName">フォルダ名テキストボックス</param>
        /// <param name="folderName">フォルダ名の初期値</param>
        /// <param name="btnFolderName">フォルダ参照ボタン</param>
        /// <param name="textExtension">拡張子テキストボックス</param>
        /// <param name="extension">拡張子の初期値</param>
        /// <param name="lblFileName">ファイル名ラベル</param>
        /// <param name="lblBackupExplain">バックアップ説明ラベル</param>
        public static void SetBackupSettings(RadioButton rdoTrue, TextBox textFolderName, string folderName, Button btnFolderName, TextBox textExtension, string extension, Label lblFileName, Label lblBackupExplain)
        {
            Logging.DebugBegan();

            // All five controls follow the backup radio together. Turning backup on fills only the
            // boxes that are empty, and turning it off keeps whatever text is already there.
            bool enabled = rdoTrue.Checked;

            textFolderName.Enabled = enabled;
            btnFolderName.Enabled = enabled;
            lblBackupExplain.Enabled = enabled;
            lblFileName.Enabled = enabled;
            textExtension.Enabled = enabled;

            if (enabled)
            {
                // 未入力の場合は初期値を設定する。
                if (string.IsNullOrEmpty(textFolderName.Text))
                {
                    textFolderName.Text = folderName;
                }
                if (string.IsNullOrEmpty(textExtension.Text))
                {
                    textExtension.Text = extension;
                }
            }
        }

        #endregion

        #region ログ関連メソッド

        /// <summary>
        /// ログ表示選択を設定します。
        /// </summary>
        /// <param name="targetAll">全てログ表示ラジオボタン</param>
        /// <param name="targetExecute">フロー処理実行ログ表示ラジオボタン</param>
        /// <param name="targetOperation">操作ログ表示ラジオボタン</param>
        /// <param name="targetValue">ログ表示選択区分値</param>
        public static void SetLogShowSelect(RadioButton targetAll, RadioButton targetExecute, RadioButton targetOperation, string targetValue)
        {
            Logging.DebugBegan();

            // Only the matching radio is set to checked. The others are left to clear through
            // normal radio grouping, and an unknown or null value changes nothing.
            switch (targetValue)
            {
                case "All":
                    targetAll.Checked = true;
                    break;

                case "Execute":
                    targetExecute.Checked = true;
                    break;

                case "Operation":
                    targetOperation.Checked = true;
                    break;
            }
        }
        #endregion

        #region カラーダイアログ

        /// <summary>
        /// カラーダイアログを表示します。
        /// </summary>
        /// <param name="beforeColor"></param>
        /// <returns></returns>
        public static Color ShowColorDialog(Color beforeColor)
        {
            Logging.DebugBegan();

            Color result;
            // The dialog is not seeded with beforeColor, so it opens on its own default colour.
            // Cancel returns beforeColor unchanged.
            ColorDialog dialog = new ColorDialog();
            if (dialog.ShowDialog() == DialogResult.OK)
            {
                // Rebuilding from the ARGB value keeps the colour's channels but drops any known
                // or named colour identity.
                result = Color.FromArgb(dialog.Color.ToArgb());
            }
            else
            {
                result = beforeColor;
            }
            return result;
        }
        #endregion

        #region オープンダイアログ

        /// <summary>
        /// ファイルオープンダイアログを開きます。
        /// </summary>
        /// <param name="targetDialog">ダイアログ</param>
        /// <param name="dialogTitle">ダイアログタイトル</param>
        /// <param name="targetText">ファイル名テキスト</param>
        /// <param name="targetForm">対象フォーム</param>
        public static void OpenFileDialog(OpenFileDialog targetDialog, string dialogTitle, TextBox targetText, Form targetForm)
        {
            Logging.DebugBegan();

            // The title, the all-files filter and an empty file name are reset on every call.
            // CheckFileExists false lets the user type a file that does not exist yet.
            targetDialog.Title = dialogTitle;
            targetDialog.Filter = "All files (*.*)|*.*";
            targetDialog.FileName = string.Empty;
            targetDialog.CheckFileExists = false;
            if (targetDialog.ShowDialog() == DialogResult.OK)
            {
                // A path longer than the text box's MaxLength is refused: a warning titled with
                // the form's text is shown and the box is cleared rather than truncated.
                if (targetText.MaxLength < targetDialog.FileName.Length)
                {
                    Common cmn = Common.GetInstance();
                    cmn.MessageID = "10201026";
                    Common.ShowMessageWarn(cmn.GetFixedMessage(), targetForm.Text);
                    targetText.Text = string.Empty;
                }
                else
                {
                    targetText.Text = targetDialog.FileName;
                }
            }
        }

        /// <summary>
        /// フォルダダイアログを開きます。
        /// </summary>
        /// <param name="targetDialog">ダイアログ</param>
        /// <param name="targetText">フォルダ名テキスト</param>
        public static void FolderBrowserDialog(FolderBrowserDialog targetDialog, TextBox targetText)
        {
            Logging.DebugBegan();

            // The browser starts from the folder already in the text box, with MyComputer as its
            // root.
            string first = targetText.Text;
            targetDialog.ShowNewFolderButton = true;
            targetDialog.SelectedPath = first;
            targetDialog.RootFolder = Environment.SpecialFolder.MyComputer;
            if (targetDialog.ShowDialog() == DialogResult.OK)
            {
                // A too-long path is cut to MaxLength after the warning, unlike OpenFileDialog,
                // which clears the box. Example: MaxLength 10 and the path C:\Data\Reports leave
                // C:\Data\Re.
                if (targetText.MaxLength < targetDialog.SelectedPath.Length)
                {
                    Common cmn = Common.GetInstance();
                    cmn.MessageID = "10201026";
                    Common.ShowMessageWarn(cmn.GetFixedMessage(), Common.GetNeoName());
                    targetText.Text = targetDialog.SelectedPath.Substring(0, targetText.MaxLength);
                }
                else
                {
                    targetText.Text = targetDialog.SelectedPath;
                }
            }
        }
        #endregion

        #region パス関連

        /// <summary>
        /// アセンブリが格納されたフォルダのパスを取得します。
        /// </summary>
        /// <returns>アセンブリが格納されたフォルダのパス</returns>
        public static string GetAssemblyDirectory()
        {
            // The folder of the executing assembly's file. SetHelp uses it as the base for the
            // help file name.
            return System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
        }
        #endregion

        #region 共通コントロールイベント
        /// <summary>
        /// アクティブなフォームに決定ボタンが存在している際に
        /// 引数で渡されたコントロールのボタンを押下した時、
        /// 決定ボタンを有効化します。
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public static void Control_Changed(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Handler for the events hooked by SetCommonEvent and SetCommonEventFilter. It acts on
            // Form.ActiveForm, not on the form that raised the event, and does nothing when no
            // form of this application is active.
            try
            {
                // アクティブなフォームを取得
                Form form = Form.ActiveForm;
                if (form != null)
                {
                    // アクティブフォーム内の「決定」ボタンを有効化する。
                    foreach (Control con in form.Controls)
                    {
                        if (con is Button)
                        {
                            // The newly constructed Button is replaced at once by the cast, so
                            // only the existing control is changed.
                            Button btn = new Button();
                            btn = (Button)con;
                            if (btn.DialogResult == DialogResult.OK)
                            {
                                btn.Enabled = true;
                                break;
                            }
                        }
                    }
                    // Processes pending window messages so the re-enabled button repaints
                    // immediately.
                    Application.DoEvents();
                }
            }
            catch (SystemException se)
            {
                // Only SystemException is caught here; other exception types propagate to the
                // event source.
                Logging.DebugException(se);
            }
        }

        /// <summary>
        /// 画面上に共通コントロールのイベントを登録します。
        /// </summary>
        /// <param name="targetParent">親コントロール</param>
        public static void SetCommonEvent(Control targetParent)
        {
            Logging.DebugBegan();
            // Containers that have children are recursed into and are not hooked themselves, so
            // only leaf controls get handlers. Calling this twice on the same tree subscribes each
            // handler twice.
            try
            {
                foreach (Control childControl in targetParent.Controls)
                {
                    // 子にコントロールがあれば再帰コール
                    if (childControl.HasChildren)
                    {
                        Utilitiy.SetCommonEvent(childControl);
                    }
                    else
                    {
                        if (childControl is TextBox)
                        {
                            // The new TextBox is discarded by the cast; the existing control gets
                            // a TextChanged handler.
                            TextBox text = new TextBox();
                            text = (TextBox)childControl;
                            //テキストの変更イベント
                            text.TextChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                        else if (childControl is Button)
                        {
                            // Buttons are hooked on BackColorChanged, not Click, so only a colour
                            // change on a button counts as an edit.
                            Button button = new Button();
                            button = (Button)childControl;
                            //ボタンの変更イベント
                            button.BackColorChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                        else if (childControl is ComboBox)
                        {
                            // Combos get two handlers, so a single selection change that also
                            // changes the text can call Control_Changed twice.
                            ComboBox combo = new ComboBox();
                            combo = (ComboBox)childControl;
                            //テキストが変更されたときに発生
                            combo.TextChanged += new EventHandler(Utilitiy.Control_Changed);
                            //選択したアイテムが変更されたときに発生
                            combo.SelectedIndexChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                        else if (childControl is ListBox)
                        {
                            // ListBox and its subclasses are hooked on SelectedIndexChanged.
                            ListBox list = new ListBox();
                            list = (ListBox)childControl;
                            //アイテムが変更されたときに発生
                            list.SelectedIndexChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                        else if (childControl is RadioButton)
                        {
                            // RadioButton and CheckBox do not derive from Button, so the Button
                            // branch above does not catch them.
                            RadioButton radio = new RadioButton();
                            radio = (RadioButton)childControl;
                            //Checkedプロパティが変更されたときに発生
                            radio.CheckedChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                        else if (childControl is CheckBox)
                        {
                            // Check boxes count as an edit whenever Checked flips.
                            CheckBox check = new CheckBox();
                            check = (CheckBox)childControl;
                            //Checkedプロパティが変更されたときに発生
                            check.CheckedChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                        else if (childControl is DateTimePicker)
                        {
                            // Date pickers count as an edit on every Value change.
                            DateTimePicker picker = new DateTimePicker();
                            picker = (DateTimePicker)childControl;
                            //Valueプロパティが変更されたときに発生
                            picker.ValueChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 画面上に共通コントロールのイベントを登録します。
        /// 画面表示用
        /// </summary>
        /// <param name="targetParent">親コントロール</param>
        public static void SetCommonEventFilter(Control targetParent)
        {
            Logging.DebugBegan();
            // Hooks a smaller set than SetCommonEvent: text boxes, combos and date pickers are not
            // hooked, and radios named exactly "rdoOn" or "rdoOff" are skipped.
            try
            {
                foreach (Control childControl in targetParent.Controls)
                {
                    // 子にコントロールがあれば再帰コール
                    if (childControl.HasChildren)
                    {
                        Utilitiy.SetCommonEventFilter(childControl);
                    }
                    else
                    {
                        if (childControl is Button)
                        {
                            // Same BackColorChanged hook as SetCommonEvent.
                            Button button = new Button();
                            button = (Button)childControl;
                            //ボタンの変更イベント
                            button.BackColorChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                        else if (childControl is ListBox)
                        {
                            // Same SelectedIndexChanged hook as SetCommonEvent.
                            ListBox list = new ListBox();
                            list = (ListBox)childControl;
                            //アイテムが変更されたときに発生
                            list.SelectedIndexChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                        else if (childControl is RadioButton)
                        {
                            RadioButton radio = new RadioButton();
                            radio = (RadioButton)childControl;
                            // The name test is exact and case-sensitive; any other radio name gets
                            // the handler.
                            if (!(radio.Name.Equals("rdoOn") || radio.Name.Equals("rdoOff")))
                            {
                                //Checkedプロパティが変更されたときに発生
                                radio.CheckedChanged += new EventHandler(Utilitiy.Control_Changed);
                            }
                        }
                        else if (childControl is CheckBox)
                        {
                            // Check boxes are hooked the same way as in SetCommonEvent.
                            CheckBox check = new CheckBox();
                            check = (CheckBox)childControl;
                            //Checkedプロパティが変更されたときに発生
                            check.CheckedChanged += new EventHandler(Utilitiy.Control_Changed);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
        #endregion

        #region 画面コントロールの有効無効化関連
        /// <summary>
        /// 「0バイトファイル名」「エラーファイル名」の
        /// 有効・無効を設定し、初期値を構成ファイルの値に置き換えます。
        /// </summary>
        /// <param name="rdoTrue">チェックボタン</param>
        /// <param name="targetText">テキストボックス</param>
        /// <param name="targetButton">ボタン</param>
        /// <param name="defaultValue">構成ファイルの値</param>
        public static void EnabledZeroByteFileName(RadioButton rdoTrue, TextBox targetText, Button targetButton, string defaultValue)
        {
            Logging.DebugBegan();

            // The text is overwritten with defaultValue on every call, whether the radio is on or
            // off, so edits the user has made are replaced. The box and its button are then
            // enabled only when the radio is checked.
            targetText.Text = defaultValue;
            targetText.Enabled = rdoTrue.Checked;
            targetButton.Enabled = rdoTrue.Checked;
        }

        /// <summary>
        /// 「HTTPベーシック認証」の有効・無効を設定し、
        /// 初期値を構成ファイルの値に置き換えます。
        /// </summary>
        /// <param name="rdoTrue">チェックボタン</param>
        /// <param name="txtUser">ユーザー名テキストボックス</param>
        /// <param name="txtPassword">パスワードテキストボックス</param>
        /// <param name="defaultUser">ユーザー名の初期値</param>
        /// <param name="defaultPassword">パスワードの初期値</param>
        public static void EnabledIsHttpBasicCertification(RadioButton rdoTrue, TextBox txtUser, TextBox txtPassword, string defaultUser, string defaultPassword)
        {
            Logging.DebugBegan();

            // The user and password boxes are always reset to the defaults first, then enabled or
            // disabled together.
            bool enabled = rdoTrue.Checked;

            txtUser.Text = defaultUser;
            txtPassword.Text = defaultPassword;
            txtUser.Enabled = enabled;
            txtPassword.Enabled = enabled;
        }

        /// <summary>
        /// 「プロキシー設定」の有効・無効を設定し、
        /// 初期値を構成ファイルの値に置き換えます。
        /// </summary>
        /// <param name="rdoTrue">チェックボタン</param>
        /// <param name="txtServer">サーバー名テキストボックス</param>
        /// <param name="txtUser">ユーザー名テキストボックス</param>
        /// <param name="txtPassword">パスワードテキストボックス</param>
        /// <param name="defaultServer">サーバー名の初期値</param>
        /// <param name="defaultUser">ユーザー名の初期値</param>
        /// <param name="defaultPassword">パスワードの初期値</param>
        public static void EnabledProxyMode(RadioButton rdoTrue, TextBox txtServer, TextBox txtUser, TextBox txtPassword, string defaultServer, string defaultUser, string defaultPassword)
        {
            Logging.DebugBegan();

            // The server, user and password boxes are always reset to the defaults, then enabled
            // together only when the proxy-setting radio is checked.
            bool enabled = rdoTrue.Checked;

            txtServer.Text = defaultServer;
            txtUser.Text = defaultUser;
            txtPassword.Text = defaultPassword;
            txtServer.Enabled = enabled;
            txtUser.Enabled = enabled;
            txtPassword.Enabled = enabled;
        }

        /// <summary>
        /// 「SSLクライアント証明書認証」の有効・無効を設定し、
        /// 初期値を構成ファイルの値に置き換えます。
        /// </summary>
        /// <param name="rdoTrue">チェックボタン</param>
        /// <param name="panelType">パネル</param>
        /// <param name="defaultType">認証タイプの初期値</param>
        public static void EnabledIsSSLCertification(RadioButton rdoTrue, Panel panelType, string defaultType)
        {
            Logging.DebugBegan();

            // The panel must contain only RadioButtons, in the same order as
            // Common.ClientCertificateType and no more of them than there are entries. An empty
            // default checks the first radio; otherwise the radio whose entry equals defaultType
            // is checked.
            panelType.Enabled = rdoTrue.Checked;
            if (string.IsNullOrEmpty(defaultType))
            {
                ((RadioButton)panelType.Controls[0]).Checked = true;
            }
            else
            {
                // Each radio is set explicitly, so an unknown default leaves every radio in the
                // panel unchecked.
                for (int i = 0; i < panelType.Controls.Count; i++)
                {
                    ((RadioButton)panelType.Controls[i]).Checked = Common.ClientCertificateType[i].Equals(defaultType);
                }
            }
        }

        /// <summary>
        /// 「認証タイプ」が「PKCS 12 ファイル」の場合、
        /// 「ファイル名」「パスワード」の有効、無効を設定し、
        /// 初期値を構成ファイルの値に置き換えます。
        /// </summary>
        /// <param name="panel">認証タイプパネル</param>
        /// <param name="txtFileName">ファイル名テキストボックス</param>
        /// <param name="txtPassword">パスワードテキストボックス</param>
        /// <param name="defaultFileName">ファイル名の初期値テキストボックス</param>
        /// <param name="defaultPassword">パスワードの初期値テキストボックス</param>
        public static void UsePKCS12(Panel panel, TextBox txtFileName, TextBox txtPassword, string defaultFileName, string defaultPassword)
        {
            Logging.DebugBegan();

            // The defaults are always written. The two boxes are enabled only when the panel is
            // enabled and its first radio, the PKCS 12 type, is checked.
            txtFileName.Text = defaultFileName;
            txtPassword.Text = defaultPassword;
            txtFileName.Enabled = panel.Enabled && ((RadioButton)(panel.Controls[0])).Checked;
            txtPassword.Enabled = panel.Enabled && ((RadioButton)(panel.Controls[0])).Checked;
        }

        /// <summary>
        /// 「リモート機種依存テキスト文字変換」の有効・無効を設定し、
        /// 初期値を構成ファイルの値に置き換えます。
        /// </summary>
        /// <param name="rdoTrue">変換する：ラジオボタン</param>
        /// <param name="rdoFalse">変換しない：ラジオボタン</param>
        /// <param name="txtFile">変換ファイル名：テキストボックス</param>
        /// <param name="defaultValue">変換ファイル名の構成ファイルの値</param>
        public static void EnabledIsChangedOutputNetworkTrace(RadioButton rdoTrue, RadioButton rdoFalse, TextBox txtFile, string defaultValue)
        {
            Logging.DebugBegan();

            // The file box is reset to the default and follows the "convert" radio; rdoFalse is
            // not read.
            txtFile.Text = defaultValue;
            txtFile.Enabled = rdoTrue.Checked;
        }

        /// <summary>
        /// 通信ログファイル名を整形して返却します。
        /// </summary>
        /// <param name="outPutNetworkTraceFile"></param>
        /// <returns></returns>
        public static string RepraceOutPutNetworkTraceFile(string outPutNetworkTraceFile)
        {
            Logging.DebugBegan();

            // Every occurrence of the exact, case-sensitive text Trace\ is removed. For example,
            // Trace\net.log becomes net.log and Logs\Trace\a.log becomes Logs\a.log. A null input
            // gives an empty string.
            StringBuilder repraceBuilder = new StringBuilder(outPutNetworkTraceFile);
            return repraceBuilder.Replace(@"Trace\", "").ToString();
        }

        #endregion

        #region リストボックス関連

        /// <summary>
        /// リストの件数に応じて、ボタンの有効無効を設定します。
        /// </summary>
        /// <param name="itemCount">リスト件数</param>
        /// <param name="btnAdd">追加ボタン</param>
        /// <param name="btnDelete">削除ボタン</param>
        public static void EnabledListButton(int itemCount, Button btnAdd, Button btnDelete)
        {
            Logging.DebugBegan();

            //リストに値がなければ削除ボタンを無効
            if (itemCount == 0)
            {
                // Zero items disable delete. Exactly 100 items disable add. Every other count,
                // including counts above 100, enables both buttons; for example, 101 enables both.
                btnAdd.Enabled = true;
                btnDelete.Enabled = false;
            }
            else if (itemCount == 100)
            {
                btnAdd.Enabled = false;
                btnDelete.Enabled = true;
            }
            else
            {
                btnAdd.Enabled = true;
                btnDelete.Enabled = true;
            }
        }
        #endregion

        #region 日付、時刻関連
        /// <summary>
        /// 日付時刻関連コントロールに値を設定します。
        /// </summary>
        /// <param name="targetDateTime">設定対象日時</param>
        /// <param name="targetPicker">設定対象日付</param>
        /// <param name="targetText">設定対象時刻</param>
        public static void SetDate(DateTime targetDateTime, DateTimePicker targetPicker, TextBox targetText)
        {
            Logging.DebugBegan();

            try
            {
                // The date part is formatted and parsed back through Common.TryParseDateTime, so
                // the picker gets the day without its time. The '/' in the format is the current
                // culture's date separator. The time goes to the text box with milliseconds, for
                // example 14:05:09.007.
                targetPicker.Value = Common.TryParseDateTime(string.Format("{0:yyyy/MM/dd}", targetDateTime));
                targetText.Text = string.Format("{0:HH:mm:ss.fff}", targetDateTime);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 日時関連コントロールに規定値を設定します。
        /// </summary>
        /// <param name="pkrBegin">対象日付ピッカー始</param>
        /// <param name="txtBegin">対象時刻テキスト始</param>
        /// <param name="pkrEnd">対象日付ピッカー終</param>
        /// <param name="txtEnd">対象時刻テキスト終</param>
        public static void SetDefaultDateTime(DateTimePicker pkrBegin, TextBox txtBegin, DateTimePicker pkrEnd, TextBox txtEnd)
        {
            Logging.DebugBegan();

            // Both pickers get the same captured instant, so begin and end fall on the same day.
            // The text boxes then span that whole day, from 0:00:00.000 to 23:59:59.999.
            DateTime nowTime = DateTime.Now;

            pkrBegin.Value = nowTime;
            txtBegin.Text = "0:00:00.000";
            pkrEnd.Value = nowTime;
            txtEnd.Text = "23:59:59.999";
        }
        #endregion

        #region ツリービュー関連

        /// <summary>
        /// ユーザーツリーノードのタグ（ユーザー名<フロー名>）から半角「<」より前を切り出します。
        /// </summary>
        /// <param name="targetString">アプリケーション名＋半角スペース＋メニュー識別子（切り出し対象）</param>
        /// <returns>文字列中から、半角「<」より前を切り出した文字列</returns>
        public static string GetFileOfTreeUser(string targetString)
        {
            // Example: "u1 <f1>" gives "u1". Text without '<' is returned unchanged and untrimmed.
            string tOfUser = string.Empty;

            // 半角「<」が存在しなければそのまま返却
            if (targetString.IndexOf('<') == -1)
            {
                tOfUser = targetString;
            }
            else
            {
                // ユーザー名<フロー識別子>
                // ユーザー名を返却
                tOfUser = targetString.Split('<')[0].Trim();
            }
            return tOfUser;
        }

        /// <summary>
        /// ユーザーツリーのノードから「フロー識別子」を取得します。
        /// </summary>
        /// <param name="targetString">アプリケーション名＋半角スペース＋メニュー識別子（切り出し対象）</param>
        /// <returns>「フロー識別子」</returns>
        public static string GetFlowOfTreeUser(string targetString)
        {
            // Takes the piece between the first '<' and any second '<', removes every '>', and
            // does not trim. Example: "a<b>c" gives "bc". Text without '<' gives an empty string.
            string fOfUser = string.Empty;

            // 半角「<」が存在する場合は、「<」より後ろを取得
            if (targetString.IndexOf('<') > -1)
            {
                // ユーザー名<フロー識別子>
                // フロー識別子を取得し、半角「>」を空文字置換する。
                fOfUser = targetString.Split('<')[1].Replace(">", string.Empty);
            }
            return fOfUser;
        }

        /// <summary>
        /// フローツリーのノードから、半角「<」と半角「>」の間の文字列を取得します。
        /// 半角「<」が存在しなければ空文字を返却します。
        /// </summary>
        /// <param name="targetString">アプリケーション名＋半角スペース＋メニュー識別子（切り出し対象）</param>
        /// <returns>ファイル名</returns>
        public static string GetFileOfTreeFlow(string targetString)
        {
            Logging.DebugBegan();

            string tOfFlow = string.Empty;
            // Takes the text between the first '<' and the next '>', trimmed. Example: "a<b>c"
            // gives "b"; text without '<' gives an empty string.
            if (targetString.IndexOf('<') > -1)
            {
                // テスト送信(HOST)<送信フロー(HOST)>
                // 半角「<」の後ろを半角「>」で分割し、その前を取得する。
                string[] fileSplitStringArray = targetString.Split('<');
                tOfFlow = fileSplitStringArray[1].Split('>')[0].Trim();
            }

            return tOfFlow;
        }

        /// <summary>
        /// 文字列が、
        /// ①半角「<」を含んでいなければ、文字列
        /// ②半角「<」を含んでいれば、「<」より以前の値を返却します。
        /// </summary>
        /// <param name="targetString">アプリケーション名＋半角スペース＋メニュー識別子（切り出し対象）</param>
        /// <returns>文字列</returns>
        public static string GetFlowOfTreeFlow(string targetString)
        {
            Logging.DebugBegan();

            // Same result as GetFileOfTreeUser: the trimmed text before the first '<', or the
            // whole text unchanged when there is no '<'. This version also logs.
            string tOfFlow = string.Empty;

            // 半角「<」が存在しなければそのまま返却
            if (targetString.IndexOf('<') == -1)
            {
                tOfFlow = targetString;
            }
            else
            {
                // テスト送信(HOST)<送信フロー(HOST)> 
                // 半角「<」より前を取得
                tOfFlow = targetString.Split('<')[0].Trim();
            }
            return tOfFlow;
        }

        /// <summary>
        /// 引数で設定した文字列から、ユーザー名・ファイル名・フロー名を抽出し
        /// 利用者へ返却します。
        /// </summary>
        /// <param name="targetString">アプリケーション名＋半角スペース＋メニュー識別子（切り出し対象）</param>
        /// <param name="user">ユーザー名</param>
        /// <param name="file">ファイル名</param>
        /// <param name="flow">フロー名</param>
        public static void GetUserAndFileAndFlowOfFlowTreeNodeTag(string targetString, ref string user, ref string file, ref string flow)
        {
            Logging.DebugBegan();
            try
            {
                // The outputs are cleared first, so text without '<' leaves all three empty.
                // Example: "a<b>c" gives flow "a", file "b" and user "c".
                user = string.Empty;
                file = string.Empty;
                flow = string.Empty;

                // 半角「<」が存在すれば処理
                if (targetString.IndexOf('<') > -1)
                {
                    // テスト送信(HOST)<送信フロー(HOST)>

                    // 半角「<」でフローを抽出
                    string[] flowSplitStringArray = targetString.Split('<');

                    // フローのトリムを実行
                    flow = flowSplitStringArray[0].Trim();

                    // 半角「>」でユーザー名・ファイルを抽出
                    string[] fileSplitStringArray = flowSplitStringArray[1].Split('>');

                    // ファイル名のトリムを実行
                    file = fileSplitStringArray[0].Trim();

                    // ユーザー名のトリムを実行
                    user = fileSplitStringArray[1].Trim();
                }
            }
            catch (Exception se)
            {
                // When '>' is missing, for example "a<b", reading the second piece throws. The
                // exception is caught after flow "a" and file "b" are already set, so only user
                // stays empty.
                Logging.DebugException(se);
            }
        }
        #endregion

        #region エラーメッセージ関連

        /// <summary>
        /// フロー実行データ表示画面における日本語エラーメッセージを取得します。
        /// </summary>
        /// <returns>メッセージ</returns>
        public static string GetNoFileOfFlowName()
        {
            Logging.DebugBegan();

            // Returns the NoFileOfFlow string from the Index resource class in the Resources
            // namespace.
            return Index.NoFileOfFlow;
        }

        #endregion

        #endregion

        #region 内部クラス

        /// <summary>
        /// スクリーンの大きさ
        /// </summary>
        public enum ScreenType
        {
            /// <summary>
            /// 物理画面サイズ
            /// </summary>
            Bounds,

            /// <summary>
            /// スクリーン領域（ワークエリアサイズ）
            /// </summary>
            WorkingArea
        }

        /// <summary>
        /// テーブル名
        /// </summary>
        private enum TableNames
        {
            /// <summary>
            /// 目次
            /// </summary>
            Contents,

            /// <summary>
            /// トピック
            /// </summary>
            Topics
        }

        /// <summary>
        /// コンテンツテーブルのカラム
        /// </summary>
        private enum ContentColumns
        {
            /// <summary>
            /// 画面名
            /// </summary>
            FormName,

            /// <summary>
            /// ファイル名
            /// </summary>
            FileName
        }

        /// <summary>
        /// トピックテーブルのカラム
        /// </summary>
        private enum TopicsColumns
        {
            /// <summary>
            /// 画面名
            /// </summary>
            FormName,

            /// <summary>
            /// コントロール名
            /// </summary>
            ControlName,

            /// <summary>
            /// ヘルプインデックストピック
            /// </summary>
            Topic
        }
        #endregion

        #region 禁止記号
        /// <summary>
        /// ディレクトリパスに入力禁止な文字
        /// </summary>
        private static readonly string ProhibitedCharacters = @"\/:*?""<>|&";
        #endregion
    }
}
