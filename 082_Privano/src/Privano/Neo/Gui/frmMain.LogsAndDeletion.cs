// frmMain の残り（frmMain.cs と frmMain の他の分割ファイルが呼ぶメソッド）：
// 操作ログペインのログの読み込み・絞り込み・頁（createLogs / createSelectedLogs / createTopLogs）と表示の文言・アイコン、
// 実行（接続・フロー）、削除（JX / 全銀の利用者・ファイル、フロー、スケジュール、フォルダ監視）、メニューの一括無効。
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Privano.Neo.Base.BusinessLogics.Entities;

namespace Privano.Neo.Gui
{
    public partial class frmMain
    {
        /// <summary>検査の答えのエンティティから誤りの一覧を取り出します（誤りが無ければ空の一覧）。</summary>
        private static ErrorList errorsOf(Entity entity)
        {
            var errors = entity as ErrorEntity;
            return errors != null && errors.Errors != null ? errors.Errors : new ErrorList();
        }

        /// <summary>ログフォルダの日ごとのファイル（yyyyMMdd.xml）のうち期間内のものの Log 要素を Logs に加えます。</summary>
        private void createLogs(string folder, string beginDate, string endDate)
        {
            Logging.DebugBegan();
            // Existing Logs are kept and the matching Log elements are appended to them, so
            // calling this twice over the same folder and range adds the same elements twice.
            var logs = new List<XElement>(_NeoCommon.Logs ?? XElement.EmptySequence);
            if (Directory.Exists(folder))
            {
                // Files are taken in ordinal order of their paths, so within one folder the day
                // files, and with them the Log elements, are added in file-name order.
                foreach (var path in Directory.GetFiles(folder, "*.xml").OrderBy(p => p, StringComparer.Ordinal))
                {
                    string day = Path.GetFileNameWithoutExtension(path);
                    // The bounds are compared to the file name as plain text, ordinally and
                    // inclusively. A file named exactly beginDate or endDate is kept, and the
                    // comparison only follows day order when the bounds use the same text format
                    // as the file names.
                    if (string.CompareOrdinal(day, beginDate) < 0 || string.CompareOrdinal(day, endDate) > 0) continue;
                    var document = xmlRead(path);
                    // A document without a root element adds nothing, and only direct Log children
                    // of the root are taken.
                    if (document.Root != null) logs.AddRange(document.Root.Elements("Log"));
                }
            }
            _NeoCommon.Logs = logs;
        }

        /// <summary>Logs のうち状態が status のものを SelectedLogs に加えます。</summary>
        private void createSelectedLogs(string status, string firstOrder, string secondOrder)
        {
            Logging.DebugBegan();
            // The match is an exact, case-sensitive string comparison. A Log without a Status
            // element casts to null and is never selected, while a null status argument throws
            // here.
            var selected = (_NeoCommon.Logs ?? XElement.EmptySequence).Where(log => status.Equals((string)log.Element("Status")));
            // The result is appended to any earlier SelectedLogs and copied into a new list with
            // ToList.
            _NeoCommon.SelectedLogs = (_NeoCommon.SelectedLogs ?? XElement.EmptySequence).Concat(selected).ToList();
        }

        /// <summary>SelectedLogs を1次・2次の並びで、非表示のログIDを除いて、今の頁の分（表示件数）を TopLogs にします。
        /// 最後の頁（_PageIndexMax）が最も新しいログです。</summary>
        private void createTopLogs(string firstOrder, string secondOrder, ArrayList hiddenLogIDs, bool isHiddenLogID)
        {
            Logging.DebugBegan();
            IEnumerable<XElement> logs = _NeoCommon.SelectedLogs ?? XElement.EmptySequence;
            if (isHiddenLogID && hiddenLogIDs != null && hiddenLogIDs.Count > 0)
            {
                var hidden = new HashSet<string>(hiddenLogIDs.Cast<object>().Select(x => Convert.ToString(x)));
                // A Log without a LogID is compared as the empty string, so it is hidden only if
                // the hidden list holds an empty string.
                logs = logs.Where(log => !hidden.Contains((string)log.Element("LogID") ?? string.Empty));
            }
            // Both keys are compared as text, not as numbers or dates. For example, descending
            // puts "9" before "10", because '9' is greater than '1'.
            var ordered = logs.OrderByDescending(log => (string)log.Element(firstOrder), StringComparer.Ordinal)
                              .ThenByDescending(log => (string)log.Element(secondOrder), StringComparer.Ordinal).ToList();
            // A display count of zero or less puts every selected log on one page.
            int count = _DisplayCount > 0 ? _DisplayCount : ordered.Count;
            // Pages are counted back from _PageIndexMax, where page 0 holds the newest logs. With
            // _PageIndexMax 5 and _PageIndex 5, page is 0 and the first count items are taken.
            // With _PageIndex 1, page is 4 and 4 * count items are skipped. A _PageIndex of 0
            // counts as 1, and any result below 0 becomes 0.
            int page = Math.Max(0, _PageIndexMax - Math.Max(_PageIndex, 1));
            // 頁の中は古い順（最も新しいログが一番下：showDgvOperation はそこへ送る）
            var top = ordered.Skip(page * count).Take(count).ToList();
            top.Reverse();
            _NeoCommon.TopLogs = top;
        }

        /// <summary>操作ログの状態（Info / Warn / Error / Fatal）のアイコン。</summary>
        public Image CreateOperationLogStatus(string status)
        {
            // Operation and execution statuses share one lookup in GetStatusIcon.
            return GetStatusIcon(status);
        }

        /// <summary>実行ログの状態（Success / Failure / Cancel）のアイコン。</summary>
        private Image createExecuteLogStatus(string status)
        {
            return GetStatusIcon(status);
        }

        /// <summary>起動元（ログの Starter：command / fm / gui / guir / sch）のアイコン（Starter 列は画像の列）。知らない起動元は空。</summary>
        private Image CreateStarter(string starter)
        {
            Icon icon;
            // A null starter is treated as empty text, and the comparison ignores case through
            // ToLower.
            switch ((starter ?? string.Empty).ToLower())
            {
                case "command": icon = Properties.Resources.StarterCommand; break;
                case "fm": icon = Properties.Resources.StarterFileMonitor; break;
                case "gui": case "guir": icon = Properties.Resources.StarterGui; break;
                case "sch": icon = Properties.Resources.StarterSchedule; break;
                default: return null;
            }
            // The grid column takes an Image, so the resource icon is turned into a Bitmap. A
            // missing resource gives no image.
            return icon == null ? null : icon.ToBitmap();
        }

        /// <summary>再実行の表示：実行ログ（属性のある Log 要素）の ReExecute が true のとき。</summary>
        private string createReExecute(string reExecute, bool hasAttributes)
        {
            // Log elements without attributes always show empty text, whatever reExecute holds.
            return hasAttributes ? Common.GetReExecuteText(reExecute, string.Empty) : string.Empty;
        }

        /// <summary>選ばれたツリーに応じて、利用者ツリーなら接続（ファイルの送受信）、フローツリーならフローを実行します。</summary>
        private void connectionOrFlowExecute()
        {
            Logging.DebugBegan();
            // Tab 0 is the user tree, and every other tab index takes the flow path.
            if (tabTree.SelectedIndex == 0)
            {
                connectionExecute();
            }
            else
            {
                // The flow tree reuses the context-menu handler, which passes the selected flow
                // and leaves the protocol and direction empty.
                neoTreeAfp_MenuExecuteClick(this, EventArgs.Empty);
            }
        }

        /// <summary>利用者ツリーで選ばれたファイルを送受信します（NeoAfp.exe -Protocol -User -File -SendOrReceive）。</summary>
        private void connectionExecute()
        {
            Logging.DebugBegan();
            string sendOrReceive = string.Empty;
            // Any other icon type leaves sendOrReceive empty, and flowExecute is still called.
            switch (_NeoCommon.NeoSelectedIconType)
            {
                case Common.IconType.TreeFS: case Common.IconType.SendFile: case Common.IconType.UserSendFile:
                    sendOrReceive = Common.SendOrReceive.Send.ToString(); break;
                case Common.IconType.TreeFR: case Common.IconType.ReceiveFile: case Common.IconType.UserReceiveFile:
                    sendOrReceive = Common.SendOrReceive.Receive.ToString(); break;
                case Common.IconType.UserReceiveBox:
                    sendOrReceive = Common.SendOrReceive.BoxReceive.ToString(); break;
            }
            // Here the flow slot is empty while the protocol and direction are filled. The flow
            // path does the opposite.
            flowExecute(string.Empty, false, string.Empty,
                _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile, string.Empty,
                _NeoCommon.NeoSelectedProtocol, sendOrReceive);
        }

        /// <summary>ライセンスに関わるメニュー・ツールバー・コンテキストメニューをすべて無効にします（ライセンスの答えで有効に戻す）。</summary>
        private void disableMenuAndToolAndContext()
        {
            // Only these five strips are touched, and a strip that is null is skipped.
            foreach (ToolStrip strip in new ToolStrip[] { menuStrip, toolStrip, operationPaneMenuStrip, schedulePaneMenuStrip, maintenancePaneMenuStrip })
            {
                if (strip == null) continue;
                foreach (ToolStripItem item in strip.Items)
                {
                    // メニューバーの見出し（ファイル・編集 ...）は残し、その下の項目をすべて無効にする
                    if (strip == menuStrip) disableDropDownItems(item as ToolStripMenuItem);
                    else item.Enabled = false;
                }
            }
        }

        /// <summary>
        /// The method recurses through every nesting level. Items that are not menu items are
        /// disabled, and the recursion stops at them because the cast gives null.
        /// </summary>
        private static void disableDropDownItems(ToolStripMenuItem menu)
        {
            if (menu == null) return;
            foreach (ToolStripItem child in menu.DropDownItems)
            {
                child.Enabled = false;
                disableDropDownItems(child as ToolStripMenuItem);
            }
        }

        #region 削除

        /// <summary>JX 利用者の設定ファイルと、その利用者のスケジュール・フォルダ監視を削除します。紐づくフローがあれば true。</summary>
        private bool deleteUser(string protocol, string user, bool exist)
        {
            Logging.DebugBegan();
            // A missing settings file is not an error. The returned value is only the exist
            // argument passed back, and nothing in this method computes it.
            string path = Path.Combine(Common.GetNeoRoot(), "Settings", "JX", user + ".xml");
            if (System.IO.File.Exists(path)) System.IO.File.Delete(path);
            // The schedule and folder-monitor settings are removed by protocol and user even when
            // no settings file was found.
            _NeoScheduleWatch.DeleteSetting(protocol, user);
            _NeoFileMonitorWatch.DeleteSetting(protocol, user);
            return exist;
        }

        /// <summary>全銀の利用者を削除します。</summary>
        private bool deleteZgnUser(string protocol, string user, bool exist)
        {
            Logging.DebugBegan();
            // Removing the Zgn user's settings is left to UserSetting.Delete.
            new Privano.Neo.Zgn.Biz.UserSetting().Delete(user);
            _NeoScheduleWatch.DeleteSetting(protocol, user);
            _NeoFileMonitorWatch.DeleteSetting(protocol, user);
            return exist;
        }

        /// <summary>JX 利用者の送受信ファイルを削除します。</summary>
        private bool deleteFile(string protocol, string user, string file, bool exist)
        {
            Logging.DebugBegan();
            var errors = new ErrorList();
            var dsUser = Settings.CreateUserList();
            var dsFiles = Settings.CreateFileList();
            // DeleteFile runs only when the user could be read. Errors from either step collect in
            // the same list and are shown together.
            if (_NeoSettings.ReadUser(user, dsUser, dsFiles, ref errors))
            {
                _NeoSettings.DeleteFile(dsUser, file, ref errors);
            }
            showErrorMessage(errors);
            // The schedule and monitor settings are removed even when reading the user failed.
            _NeoScheduleWatch.DeleteSetting(protocol, user, file);
            _NeoFileMonitorWatch.DeleteSetting(protocol, user, file);
            return exist;
        }

        /// <summary>全銀の送信 / 受信ファイルを削除します。</summary>
        private bool deleteZgnFile(string protocol, string user, string file, string sendOrReceive, bool exist)
        {
            Logging.DebugBegan();
            // The comparison is exact and case-sensitive. Any value other than "Send", including
            // an empty one, deletes a receive-file setting.
            if (sendOrReceive.Equals("Send"))
            {
                new Privano.Neo.Zgn.Biz.SendFileSetting().Delete(user, file);
            }
            else
            {
                new Privano.Neo.Zgn.Biz.ReceiveFileSetting().Delete(user, file);
            }
            _NeoScheduleWatch.DeleteSetting(protocol, user, file);
            _NeoFileMonitorWatch.DeleteSetting(protocol, user, file);
            return exist;
        }

        /// <summary>フローの設定ファイル（Settings\Afp\&lt;フロー&gt;.xml）とその実行状態、スケジュール・フォルダ監視を削除します。</summary>
        private bool deleteFlow(string protocol, string user, string flow, bool isExist)
        {
            Logging.DebugBegan();
            string path = Path.Combine(Common.GetNeoRoot(), "Settings", "Afp", flow + ".xml");
            if (System.IO.File.Exists(path)) System.IO.File.Delete(path);
            // The using block disposes the ResultStatus access object once the flow's stored
            // status has been deleted.
            using (var resultStatus = new Privano.Neo.Afp.DataAccess.ResultStatus())
            {
                resultStatus.Delete(flow);
            }
            // The file slot is empty, so the settings are matched by protocol, user and flow.
            _NeoScheduleWatch.DeleteSetting(protocol, user, string.Empty, flow);
            _NeoFileMonitorWatch.DeleteSetting(protocol, user, string.Empty, flow);
            return isExist;
        }

        /// <summary>スケジュールを削除します。</summary>
        private bool deleteSchedule(string protocol, string user, string file, string flow, string schedule, bool isExist, bool isFlow)
        {
            Logging.DebugBegan();
            // Only the schedule setting is removed, and no settings file is deleted here.
            _NeoScheduleWatch.DeleteSetting(protocol, user, file, flow, schedule);
            return isExist;
        }

        /// <summary>フォルダ監視を削除します。</summary>
        private bool deleteFileMonitor(string protocol, string user, string file, string flow, string fileMonitor, bool isExist, bool isFlow)
        {
            Logging.DebugBegan();
            // Only the folder-monitor setting is removed, and isExist is returned unchanged.
            _NeoFileMonitorWatch.DeleteSetting(protocol, user, file, flow, fileMonitor);
            return isExist;
        }

        #endregion
    }
}
