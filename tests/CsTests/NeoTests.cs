using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo;
using Xunit;

namespace CsTests
{
    // Neo.exe (082): Program.Main creates the folder tree and refuses to go on without System.settings (and, with one,
    // without a licence key: that refusal is a message box, so the tests begin behind it); the command mode's checks
    // (Program.DoParameters) and the main window's panes are tried in the sandbox domain of PrivanoNeoAfpDataAccessTests.
    [Collection("Afp processes")]
    public class NeoTests
    {
        [Fact]
        public void NeoExe_CreatesTheFolderTree_AndEndsWithoutSystemSettings()
        {
            string root = AfpJobs.MakeRoot();
            try
            {
                File.Delete(Path.Combine(root, "System.settings"));
                var start = new ProcessStartInfo("mono", "Neo.exe") { WorkingDirectory = root, UseShellExecute = false };
                start.EnvironmentVariables["MONO_IOMAP"] = "all";
                using (Process p = Process.Start(start))
                {
                    Assert.True(p.WaitForExit(60000));
                    Assert.Equal(0, p.ExitCode);
                }
                foreach (string dir in new[] { @"Log\any_log", @"Log\ZGN\Client", @"Settings\Afp", @"Settings\FileMonitor", @"Settings\JX",
                    @"Settings\Schedule", @"Settings\ZGN", "Trace", @"Data\Afp\Status", @"Data\ZGN\Client\Cycle", @"Data\ZGN\Client\Status",
                    @"Temp\Zip", @"History\Afp" })
                    Assert.True(Directory.Exists(Path.Combine(new[] { root }.Concat(dir.Split('\\')).ToArray())), dir);
            }
            finally { try { Directory.Delete(root, true); } catch (IOException) { } }
        }

        [Fact]
        public void CommandMode_ChecksEndWithTheirGuiExitCodes()
        {
            Assert.Equal(new[] {
                    Common.GuiExitCodes.None,       // -? : the usage
                    Common.GuiExitCodes.Invalid,    // an unknown option
                    Common.GuiExitCodes.Invalid,    // -Mode without a value
                    Common.GuiExitCodes.Tampering },// a whole command, refused by the licence (no key ships)
                PrivanoNeoAfpDataAccessTests.Run(j => j.NeoCommandMode(
                    new[] { "-?" },
                    new[] { "-Bogus", "x" },
                    new[] { "-Mode" },
                    new[] { "-Mode", "jxc", "-User", "u1", "-EditMode", "New" })));
        }

        [Fact]
        public void CommandMode_OpensTheDialogOfItsModeAndKind()
        {
            Assert.Equal(new[] { "frmFileSend", "frmFileReceive", "frmFileBoxReceive", "frmUserJXClient", "frmUserSettings" },
                PrivanoNeoAfpDataAccessTests.Run(j => j.NeoCommandModeForms("jxc|Send", "jxc|Receive", "jxc|BoxReceive", "jxc|undefine", "zgn|undefine")));
        }

        [Fact]
        public void MainWindow_FlowTreeExecute_StartsNeoAfp_WhichStopsAtItsLicence()
        {
            Assert.Equal("refused", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainRunFlow()));
        }

        [Fact]
        public void MainWindow_Menus_FollowTheLicenceAnswers()
        {
            // no key: every function answers 7 (not registered; not 0 / 1), so only the invalidity table applies: view and help stay usable
            Assert.Equal("7|7|7|7|False|False|False|True|True", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainMenus()));
        }

        [Fact]
        public void MainWindow_StatePane_ListsTheFilesWaitingToBeTakenIn()
        {
            Assert.Equal("u1:r1.dat|u1:r2.dat", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainStatePane()));
        }

        [Fact]
        public void MainWindow_NextSchedulePane_ListsAndPaintsTheSavedSchedules()
        {
            // S1 has not run: no result icon, and its cells paint no mark (Mono paints its error image for a null image);
            // S2 ran (Success): the result cell holds its 16x16 icon. Status is the wait icon for both.
            Assert.Equal("||S1:16x16:1x1:no mark,S2:16x16:16x16:no mark", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainSchedulePane(Shipped)));
        }

        [Fact]
        public void MainWindow_StartsToItsLicenceAnswer()
        {
            // Load: NeoChkConime.exe (stand-in) answers 0, the licence is read (no key: 10201900) and the menus follow it, the
            // trees read the settings (refused without a key: 10000002); Shown logs the start (10000011)
            Assert.Equal("10201900,10000002,10000011|False", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainShow(Shipped)));
        }

        private static string Shipped
        {
            get { return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "app", "conf", "neo", "System.settings")); }
        }

        [Fact]
        public void MainWindow_LoadsOnTheShippedSettings()
        {
            // the window and pane sizes, filters and colours of app/conf/neo/System.settings: Load and Shown run to their end
            Assert.Equal("|False|800x600|Color [White]|日時", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainOnShippedSettings(Shipped)));
        }

        [Fact]
        public void MainWindow_LogFilter_OpensWithTheHiddenLogIDsOfTheSettings()
        {
            // frmFilter reads and writes the hidden log IDs as the settings HiddenLogID1-100 (100 slots, empty ones null)
            Assert.Equal("|100|10000011|1ページの件数|True", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainFilter(Shipped)));
        }

        [Fact]
        public void MainWindow_LogFilter_WhoseLoadFails_StillReloadsOnAChange_AndClosesCleanly()
        {
            // settings without the odd-line colour: the filter's Load stops at that colour; a new display count then reloads
            // the main view (its page, set to 5, is worked out anew: 1 for the few logs), and closing gives the filter button
            // back without an error
            Assert.Equal("|1|True", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainFilterLoadFails(Shipped)));
        }

        [Fact]
        public void MainWindow_FlowTree_ListsTheSavedFlows()
        {
            // the index as the flow store lists the saved flows once a key is in (the host hands the tree its licence answers):
            // a flow without transfer under "no user", a JX send flow under its user, a JX receive flow in the user's BOX
            Assert.Equal("ROOT(JXクライアント機能(u1(F3 <s1>,BOX(F2 <f1>))),全銀クライアント機能,User_Not_File(F1))",
                PrivanoNeoAfpDataAccessTests.Run(j => j.NeoFlowTree()));
        }

        [Fact]
        public void FlowSettings_UserProgramStepSetInItsDialog_GoesToTheSave_WhichTheLicenceRefuses()
        {
            string[] r = PrivanoNeoAfpDataAccessTests.Run(j => j.NeoFlowSettingsUserProgram());
            Assert.Equal("F1|False|True|50", r[0]);         // the flow read for editing (name fixed), its first step on, the step dialog's arguments
            Assert.Equal("True", r[1]);                     // the program chosen in frmUserApp is the flow's first step
            Assert.StartsWith("フロー定義を保存できませんでした。", r[2]);   // the checks pass; the save stops at the licence
            Assert.Contains("F1", r[2]);
            Assert.Equal("None", r[3]);
        }

        [Fact]
        public void CommandMode_ZgnSendAndReceiveDialogs_OpenWithTheirLabelledFields()
        {
            // the dialogs' layouts (.resx) load; their data stops at 108's own licence check of the ZGN settings (no key ships)
            Assert.Equal(new[] { "frmSendFileSettings|全銀TCP/IP送信ファイルの設定|全銀ファイル名|True", "frmReceiveFileSettings|全銀TCP/IP受信ファイルの設定|全銀ファイル名|True",
                    "ErrorEntity|全銀TCP/IP 機能のライセンスがありません。" },
                PrivanoNeoAfpDataAccessTests.Run(j => j.NeoZgnDialogs("Send", "Receive")));
        }

        [Fact]
        public void CommandMode_ZgnSendAndReceiveDialogsInEdit_ShowTheDefinition_AndSaveAChange()
        {
            // 108's radio groups: the panel shows the stored choice (cycle control on), a radio chosen goes to the save
            // (OK's licence check refuses without a key: behind it, the dialog's own entity is saved)
            Assert.Equal(new[] { "|ZFf1|True|True|Binary", "|ZFf1|True|True|Binary" },
                PrivanoNeoAfpDataAccessTests.Run(j => j.NeoZgnEditDialogs("Send", "Receive")));
        }

        [Fact]
        public void MainWindow_FlowTreeTab_IsOnScreen()
        {
            // the shipped TreeViewPattern flow: Load shows the flow tab, whose tree has its window and shows the flows it is given
            Assert.Equal("|1|True|True|NEO(JXクライアント機能,全銀クライアント機能,User_Not_File(F1))", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainFlowTreeOnScreen(Shipped)));
        }

        [Fact]
        public void FlowSettings_StepButtons_DrawTheirCaption()
        {
            Assert.Equal("True", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoFlowSettingsStepCaption()));
        }

        [Fact]
        public void FlowSettings_GoodFlowReadForEditing_LogsNoSchemaError()
        {
            Assert.Equal("F1|False", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoFlowSettingsSchema()));
        }

        [Fact]
        public void CommandMode_AnswerWithoutAConsole_DoesNotStopTheExit()
        {
            // kernel32 AttachConsole is missing here: the answer is not written, and Program goes on to Environment.Exit
            Assert.Equal("written", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoConsoleWrite()));
        }

        [Fact]
        public void MainWindow_OperationLogPane_FillsFromTheDaysLog_NewestAtTheBottom()
        {
            Assert.Equal("2|NeoChkSettings を開始します。|NeoChkSettings の検査が正常終了しました。|Info", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoMainLogPane()));
        }
    }

    public partial class AfpJobs
    {
        /// <summary>The flow tree's "execute" on flow F1: frmMain starts NeoAfp.exe -Starter gui -Flow F1 -Mode state (hidden),
        /// which ends at its own licence gate (before its options are read); the operation log shows NeoAfp's refusal (20201580).</summary>
        public string NeoMainRunFlow()
        {
            WriteFlow("F1");
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            var common = Common.GetInstance();
            common.NeoSelectedFlow = "F1";
            common.NeoSelectedUser = string.Empty;
            common.NeoSelectedFile = string.Empty;
            typeof(Privano.Neo.Gui.frmMain).GetMethod("neoTreeAfp_MenuExecuteClick", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(main, new object[] { main, EventArgs.Empty });
            string dir = Path.Combine(Common.GetNeoRoot(), "Log", "Operation");
            for (int i = 0; i < 600; i++)
            {
                var logs = Directory.GetFiles(dir, "*.xml").SelectMany(f => { try { return System.Xml.Linq.XElement.Load(f).Elements("Log").ToList(); } catch (Exception) { return new List<System.Xml.Linq.XElement>(); } });
                var refusal = logs.FirstOrDefault(l => (string)l.Element("LogID") == "20201580");
                if (refusal != null) return "refused";
                System.Threading.Thread.Sleep(100);
            }
            return "no run";
        }

        /// <summary>Program.getForm: the settings dialog the command mode opens for -Mode / -SendOrReceive (made, not shown).</summary>
        public string[] NeoCommandModeForms(params string[] modeAndSendOrReceive)
        {
            var program = typeof(Privano.Neo.Gui.frmMain).Assembly.GetType("Privano.Neo.Gui.Program");
            Action<string, string> set = (name, value) => program.GetField(name, BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, value);
            return modeAndSendOrReceive.Select(pair =>
            {
                set("_Mode", pair.Split('|')[0]);
                set("_SendOrReceive", pair.Split('|')[1]);
                set("_EditMode", "New");
                set("_User", "u1");
                set("_File", "f1");
                using (var form = (Form)program.GetMethod("getForm", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null))
                    return form == null ? "null" : form.GetType().Name;
            }).ToArray();
        }

        /// <summary>The main window opened as Application.Run does (Load, Shown) on the shipped System.settings, then closed.</summary>
        public string NeoMainShow(string shipped)
        {
            File.Copy(shipped, Path.Combine(Common.GetNeoRoot(), "System.settings"), true);
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            main.Show();
            for (int i = 0; i < 20; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            var menu = (ToolStripMenuItem)typeof(Privano.Neo.Gui.frmMain).GetField("newFlowLToolStripMenuItem", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main);
            bool newFlow = menu.Enabled;
            main.Close();
            var ids = Directory.GetFiles(Path.Combine(Common.GetNeoRoot(), "Log", "Operation"), "*.xml")
                .SelectMany(f => System.Xml.Linq.XElement.Load(f).Elements("Log")).Select(l => (string)l.Element("LogID"));
            return string.Join(",", ids.Distinct()) + "|" + newFlow;
        }

        /// <summary>Two box-receive schedules saved with the scheduler on (as PrivanoNeoScheduleBizTests does), S2 with a run's result:
        /// the main window, shown on the shipped settings, lists them in the next-schedule pane and paints their rows (status and result
        /// are image columns): per row the image sizes and whether the painted cells show a mark.</summary>
        public string NeoMainSchedulePane(string shipped)
        {
            string root = Common.GetNeoRoot();
            File.Copy(shipped, Path.Combine(root, "System.settings"), true);
            string errors = string.Empty;
            Application.ThreadException += (s, x) => errors += x.Exception.GetType().Name + ";";
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            main.Show();
            for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            File.WriteAllText(Path.Combine(root, "NeoAutoOperation.exe.config"),
                "<configuration><appSettings><add key=\"IsActiveScheduler\" value=\"true\"/></appSettings></configuration>");
            Directory.CreateDirectory(Path.Combine(root, "Settings", "JX"));
            File.WriteAllText(Path.Combine(root, "Settings", "JX", "U1.xml"), "<x/>");
            string saved = string.Empty;
            foreach (string name in new[] { "S1", "S2" })
            {
                string time = name == "S1" ? "09:00" : "10:00";
                var setting = new Privano.Neo.Schedule.Biz.Setting();
                var e = (Privano.Neo.Schedule.Biz.Entities.SettingEntities)setting.New("JX", "U1", "BOX", string.Empty);
                e.Schedule = name;
                e.PeriodEnd = DateTime.Parse("9000-12-31T00:00:00");
                e.ErrorSettings = e.ErrorSettingsStart;
                e.ExecutionTime.Rows.Add(time, time);
                // S2's result as the scheduler writes it after a run (SceduleUtility)
                if (name == "S2") ((System.Data.DataSet)e.GetSource()).Tables[0].Rows[0]["ExecutedResult"] = "Success";
                saved += string.Join(",", setting.Save(e).Cast<ErrorInfo>().Select(x => x.ErrorCode));
            }
            main.RepaintNextSchedulePane();
            for (int i = 0; i < 20; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            var grid = (DataGridView)typeof(Privano.Neo.Gui.frmMain).GetField("dgvScheduleList", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main);
            grid.ClearSelection();
            var shot = new System.Drawing.Bitmap(grid.Width, grid.Height);
            grid.DrawToBitmap(shot, new System.Drawing.Rectangle(System.Drawing.Point.Empty, shot.Size));
            // a cell paints no mark when its inner pixels all have one colour (its background)
            Func<DataGridViewCell, bool> blank = c =>
            {
                var box = grid.GetCellDisplayRectangle(c.ColumnIndex, c.RowIndex, false);
                box.Inflate(-2, -2);
                return box.Width > 0 && Enumerable.Range(box.Left, box.Width).SelectMany(x => Enumerable.Range(box.Top, box.Height).Select(y => shot.GetPixel(x, y))).Distinct().Count() == 1;
            };
            Func<object, string> size = v => v is System.Drawing.Image ? ((System.Drawing.Image)v).Width + "x" + ((System.Drawing.Image)v).Height : Convert.ToString(v ?? "null");
            string r = string.Join("|", saved, errors, string.Join(",", grid.Rows.Cast<DataGridViewRow>().Select(row =>
                Convert.ToString(row.Cells["nsScheduleName"].Value) + ":" + size(row.Cells["nsStatus"].Value) + ":" + size(row.Cells["nsExecuteResult"].Value) + ":" +
                (blank(row.Cells["nsStatus"]) && blank(row.Cells["nsExecuteResult"]) ? "no mark" : "mark"))));
            main.Close();
            return r;
        }

        /// <summary>The main window shown on the shipped settings: the flow tab and its tree (107 NeoTreeAfp's tvwFlow).</summary>
        public string NeoMainFlowTreeOnScreen(string shipped)
        {
            File.Copy(shipped, Path.Combine(Common.GetNeoRoot(), "System.settings"), true);
            string errors = string.Empty;
            Application.ThreadException += (s, e) => errors += e.Exception.GetType().Name + ":" + e.Exception.Message + ";";
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            main.Show();
            for (int i = 0; i < 20; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            Func<object, string, object> field = (o, name) => o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(o);
            var neoTreeAfp = (Privano.Neo.UI.NeoTreeAfp)field(main, "neoTreeAfp");
            var tree = (TreeView)field(neoTreeAfp, "tvwFlow");
            // the flow store lists no flow without a key: behind it, the tree takes flow F1 from the index as NeoFlowTree does
            WriteFlow("F1");
            neoTreeAfp.LicenseBasic = neoTreeAfp.LicenseJX = neoTreeAfp.LicenseZgn = 0;
            typeof(Privano.Neo.Afp.Biz.StaticHelper).GetField("_index", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, System.Xml.Linq.XDocument.Parse(
                "<Settings><Setting><Name>F1</Name><Protocol></Protocol><User></User><File></File><SendOrReceive></SendOrReceive><Comment></Comment></Setting></Settings>"));
            typeof(Privano.Neo.UI.NeoTreeAfp).GetMethod("setTreeNode", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(neoTreeAfp, new object[] { new Privano.Neo.Afp.Biz.ApplicationFlowBiz().Edit(), tree.Nodes[0] });
            string r = string.Join("|", errors, ((TabControl)field(main, "tabTree")).SelectedIndex, tree.IsHandleCreated, tree.Visible, dump(tree.Nodes));
            main.Close();
            return r;
        }

        /// <summary>Flow F1 in frmSettings: its first step (on: the bold font) has a button that, drawn, holds caption pixels
        /// (dark on the button's face).</summary>
        public string NeoFlowSettingsStepCaption()
        {
            WriteFlow("F1");
            using (var form = new Privano.Neo.Gui.frmSettings("Edit", string.Empty, "F1"))
            {
                form.Show();
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                Control button = form.Controls.Find("btnEditFirst", true)[0];
                using (var bitmap = new System.Drawing.Bitmap(button.Width, button.Height))
                {
                    button.DrawToBitmap(bitmap, new System.Drawing.Rectangle(0, 0, button.Width, button.Height));
                    int dark = 0;
                    for (int x = 4; x < button.Width - 4; x++)
                        for (int y = 4; y < button.Height - 4; y++)
                            if (bitmap.GetPixel(x, y).GetBrightness() < 0.3) dark++;
                    form.Close();
                    return (dark > 0).ToString();
                }
            }
        }

        /// <summary>Flow F1 as 085 writes it, opened for editing in frmSettings (084 Edit checks the schema first): no 10202153.</summary>
        public string NeoFlowSettingsSchema()
        {
            WriteFlow("F1");
            using (var form = new Privano.Neo.Gui.frmSettings("Edit", string.Empty, "F1"))
            {
                form.Show();
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                string r = form.Controls.Find("txtName", true)[0].Text + "|" + Logged("10202153");
                form.Close();
                return r;
            }
        }

        /// <summary>Program.getForm for -Mode zgn -User u1 -File f1 -EditMode Edit: what the dialog shows of u1's definition
        /// (ZENGIN file name, record ID fixed, cycle control on), then the record ID set to binary and the dialog's entity saved.</summary>
        public string[] NeoZgnEditDialogs(params string[] sendOrReceive)
        {
            new ZgnJobs().MakeUser("u1", "f1", "/tmp/s.dat", "/tmp/r.dat", true, false);
            var program = typeof(Privano.Neo.Gui.frmMain).Assembly.GetType("Privano.Neo.Gui.Program");
            Action<string, string> set = (name, value) => program.GetField(name, BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, value);
            string errors = string.Empty;
            Application.ThreadException += (s, e) => errors += e.Exception.GetType().Name + ":" + e.Exception.Message + ";";
            return sendOrReceive.Select(sor =>
            {
                errors = string.Empty;
                set("_Mode", "zgn"); set("_SendOrReceive", sor); set("_EditMode", "Edit"); set("_User", "u1"); set("_File", "f1");
                using (var form = (Privano.Neo.Base.Presentation.frmBindingBase)program.GetMethod("getForm", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null))
                {
                    form.Show();
                    for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                    Func<string, Control> control = name => form.Controls.Find(name, true)[0];
                    string shown = string.Join("|", errors, control("txtZenginFileName").Text,
                        ((RadioButton)control("rdoRecordIDFixed")).Checked, ((RadioButton)control("rdoIsCycleControlTrue")).Checked);
                    ((RadioButton)control("rdoRecordIDBinary")).Checked = true;
                    Func<string, object> field = name => form.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
                    object biz = field("_biz");
                    biz.GetType().GetMethod("Save").Invoke(biz, new[] { field("_entity") });
                    form.ConfirmClosing = false;
                    form.Close();
                    var saved = new Privano.Neo.Zgn.DataAccess.Settings("u1", true, "2020/01/01", 1).Load();
                    return shown + "|" + saved.Root.Element("FileType").Elements(Privano.Neo.Zgn.DataAccess.Settings.XE_ZFT)
                        .Where(f => (string)f.Element("SendOrReceive") == sor).Select(f => (string)f.Element("RecordID")).Single();
                }
            }).ToArray();
        }

        /// <summary>Two received files of u1 wait to be taken in: the send/receive state pane lists them.</summary>
        public string NeoMainStatePane()
        {
            var ri = new Privano.Neo.Afp.DataAccess.ReceiveInformationDa("JX");
            var ds = new System.Data.DataSet();
            ri.Create(ds);
            ri.SetReceived(ds, "u1", "F1", "Receive", "fmt", "type", string.Empty, "r1.dat");
            ri.SetReceived(ds, "u1", "F1", "Receive", "fmt", "type", string.Empty, "r2.dat");
            ri.Write(ds, "u1");
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            main.RepaintFileMaintenancePane();
            var grid = (DataGridView)typeof(Privano.Neo.Gui.frmMain).GetField("dgvMaintenanse", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main);
            return string.Join("|", grid.Rows.Cast<DataGridViewRow>()
                .Select(r => Convert.ToString(r.Cells["fmUserName"].Value) + ":" + Convert.ToString(r.Cells["fmReceiveDataFileName"].Value)).OrderBy(x => x));
        }

        /// <summary>frmMain.getLicense then enableMenuAndTool: the licence answers pick the menu tables.</summary>
        public string NeoMainMenus()
        {
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            var type = typeof(Privano.Neo.Gui.frmMain);
            Func<string, object> field = name => type.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main);
            type.GetMethod("getLicense", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, null);
            type.GetMethod("enableMenuAndTool", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, null);
            return string.Join("|", new[] { field("_LicenseBasic"), field("_LicenseJX"), field("_LicenseZgn"), field("_LicenseAny") }
                .Concat(new[] { "newUserJXClentJToolStripMenuItem", "newFlowLToolStripMenuItem", "executeExecuteEToolStripMenuItem",
                    "helpLicenseLToolStripMenuItem", "visibleToolBarTToolStripMenuItem" }
                    .Select(name => (object)((ToolStripMenuItem)field(name)).Enabled)));
        }

        /// <summary>The main window shown as Application.Run does, on the shipped System.settings.</summary>
        public string NeoMainOnShippedSettings(string shipped)
        {
            File.Copy(shipped, Path.Combine(Common.GetNeoRoot(), "System.settings"), true);
            string errors = string.Empty;
            Application.ThreadException += (s, e) => errors += e.Exception.GetType().Name + ":" + e.Exception.Message + ";";
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            main.Show();
            for (int i = 0; i < 20; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            Func<string, object> field = name => typeof(Privano.Neo.Gui.frmMain).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main);
            var grid = (DataGridView)field("dgvOperation");
            string r = string.Join("|", errors, field("_IsLoad"), main.Width + "x" + main.Height, grid.DefaultCellStyle.BackColor, grid.Columns["LogDateTime"].HeaderText);
            main.Close();
            return r;
        }

        /// <summary>The log filter opened from the main window (menu 表示 - ログの絞り込み - 絞り込みの設定) on the shipped settings and one hidden log ID.</summary>
        public string NeoMainFilter(string shipped)
        {
            File.Copy(shipped, Path.Combine(Common.GetNeoRoot(), "System.settings"), true);
            Common.GetInstance().SetSetting(new Dictionary<string, string> { { "HiddenLogID1", "10000011" } });
            string errors = string.Empty;
            Application.ThreadException += (s, e) => errors += e.Exception.GetType().Name + ":" + e.Exception.Message + ";";
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            main.Show();
            for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            typeof(Privano.Neo.Gui.frmMain).GetMethod("showFilter", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, null);
            for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            var filter = Application.OpenForms.OfType<Privano.Neo.Gui.frmFilter>().First();
            Control label = filter.Controls.Find("label11", true)[0], count = filter.Controls.Find("cboDisplayCount", true)[0];
            string r = string.Join("|", errors, filter.HiddenLogIDs.Count, string.Join(",", ((ListBox)filter.Controls.Find("lstNonDisplayLog", true)[0]).Items.Cast<object>()),
                label.Text, count.Left > label.Left);
            filter.Close();
            main.Close();
            return r;
        }

        /// <summary>The log filter opened from the main window on the shipped settings less ColorLogOddLine; another display count
        /// chosen, then the filter closed: the errors, the main view's page and whether the filter button is usable again.</summary>
        public string NeoMainFilterLoadFails(string shipped)
        {
            string settings = Path.Combine(Common.GetNeoRoot(), "System.settings");
            File.WriteAllLines(settings, File.ReadAllLines(shipped).Where(l => !l.Contains("\"ColorLogOddLine\"")));
            string errors = string.Empty;
            Application.ThreadException += (s, e) => errors += e.Exception.GetType().Name + ":" + e.Exception.Message + ";";
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            main.Show();
            for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            typeof(Privano.Neo.Gui.frmMain).GetMethod("showFilter", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, null);
            for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            var filter = Application.OpenForms.OfType<Privano.Neo.Gui.frmFilter>().First();
            errors = string.Empty;
            main.PageIndex = 5;
            var count = (ComboBox)filter.Controls.Find("cboDisplayCount", true)[0];
            count.SelectedIndex = count.SelectedIndex == 0 ? 1 : 0;
            try { filter.Close(); } catch (Exception e) { errors += e.GetType().Name + ";"; }
            for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
            var button = (ToolStripButton)typeof(Privano.Neo.Gui.frmMain).GetField("filterToolStripButton", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main);
            string r = string.Join("|", errors, main.PageIndex, button.Enabled);
            main.Close();
            return r;
        }

        private static string dump(TreeNodeCollection nodes)
        {
            return string.Join(",", nodes.Cast<TreeNode>().Select(n => n.Text + (n.Nodes.Count > 0 ? "(" + dump(n.Nodes) + ")" : "")));
        }

        /// <summary>084 ApplicationFlowBiz.Edit over the index of three saved flows, drawn by 107 NeoTreeAfp.</summary>
        public string NeoFlowTree()
        {
            WriteFlow("F1");
            var index = System.Xml.Linq.XDocument.Parse("<Settings>" +
                "<Setting><Name>F1</Name><Protocol></Protocol><User></User><File></File><SendOrReceive></SendOrReceive><Comment>c1</Comment></Setting>" +
                "<Setting><Name>F2</Name><Protocol>Jxc</Protocol><User>u1</User><File>f1</File><SendOrReceive>Receive</SendOrReceive><Comment></Comment></Setting>" +
                "<Setting><Name>F3</Name><Protocol>Jxc</Protocol><User>u1</User><File>s1</File><SendOrReceive>Send</SendOrReceive><Comment></Comment></Setting></Settings>");
            typeof(Privano.Neo.Afp.Biz.StaticHelper).GetField("_index", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, index);
            var entity = new Privano.Neo.Afp.Biz.ApplicationFlowBiz().Edit();
            using (var form = new Form())
            {
                var tree = new Privano.Neo.UI.NeoTreeAfp { NeoRootTreeName = "ROOT", LicenseBasic = 0, LicenseJX = 0, LicenseZgn = 0 };
                form.Controls.Add(tree);
                form.Show();
                typeof(Privano.Neo.UI.NeoTreeAfp).GetField("_NeoCommon", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(tree, Common.GetInstance());
                var root = new TreeNode("ROOT");
                typeof(Privano.Neo.UI.NeoTreeAfp).GetMethod("setTreeNode", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(tree, new object[] { entity, root });
                return root.Text + "(" + dump(root.Nodes) + ")";
            }
        }

        /// <summary>Closes the message boxes and drives 087's user-program dialog while the modal dialogs are up.</summary>
        private static Timer driveDialogs(List<string> seen, Action<Form> userApp)
        {
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (f.GetType().Name == "MessageBoxForm")
                    {
                        var text = f.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
                        seen.Add(text == null ? f.Text : (string)text.GetValue(f));
                        f.DialogResult = DialogResult.OK;
                    }
                    else if (f.GetType().Name == "frmUserApp" && f.Visible && f.DialogResult == DialogResult.None)
                        userApp(f);
                }
            };
            timer.Start();
            return timer;
        }

        /// <summary>Flow F1 edited in 082 frmSettings: its first step's button opens 087 frmUserApp, where a program is chosen; then OK.</summary>
        public string[] NeoFlowSettingsUserProgram()
        {
            WriteFlow("F1");
            string program = Path.Combine(Common.GetNeoRoot(), "Any_Tran.exe");
            var seen = new List<string>();
            string rows = string.Empty;
            var timer = driveDialogs(seen, f =>
            {
                rows = ((DataGridView)f.Controls.Find("grdProgramArguments", true)[0]).Rows.Count.ToString();
                f.Controls.Find("txtProgramPath", true)[0].Text = program;
                f.GetType().GetMethod("btnOK_Click", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(f, new object[] { f, EventArgs.Empty });
            });
            using (var form = new Privano.Neo.Gui.frmSettings("Edit", string.Empty, "F1"))
            {
                form.Show();
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                Func<string, Control> control = name => form.Controls.Find(name, true)[0];
                string opened = string.Join("|", control("txtName").Text, control("txtName").Enabled, ((CheckBox)control("chkFirst")).Checked);
                ((Button)control("btnEditFirst")).PerformClick();
                var entity = (Privano.Neo.Base.BusinessLogics.Entities.Entity)typeof(Privano.Neo.Gui.frmSettings)
                    .GetField("_Entity", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
                var first = (Privano.Neo.Afp.DataAccess.ClassesV1.UserProgram)((Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlow)entity.GetSource()).Sequence.Applications[0];
                string set = (first.ProgramPath == program).ToString();
                ((Button)control("btnOK")).PerformClick();
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                timer.Stop();
                return new[] { opened + "|" + rows, set, seen.FirstOrDefault() ?? string.Empty, form.DialogResult.ToString() };
            }
        }

        /// <summary>Program.getForm for -Mode zgn -User u1 -SendOrReceive Send|Receive -EditMode New, shown: its caption, a label and where
        /// its field stands; last, what 108 answers the dialogs' load for the user.</summary>
        public string[] NeoZgnDialogs(params string[] sendOrReceive)
        {
            new ZgnJobs().MakeUser("u1", "f1", "/tmp/s.dat", "/tmp/r.dat", false, false);
            var program = typeof(Privano.Neo.Gui.frmMain).Assembly.GetType("Privano.Neo.Gui.Program");
            Action<string, string> set = (name, value) => program.GetField(name, BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, value);
            Application.ThreadException += (s, e) => { };   // the load's end at the refusal (it casts 108's error answer)
            var forms = sendOrReceive.Select(sor =>
            {
                set("_Mode", "zgn"); set("_SendOrReceive", sor); set("_EditMode", "New"); set("_User", "u1"); set("_File", string.Empty);
                using (var form = (Form)program.GetMethod("getForm", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null))
                {
                    form.Show();
                    for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                    Control label = form.Controls.Find("lblZenginFileName", true)[0], box = form.Controls.Find("txtZenginFileName", true)[0];
                    string r = string.Join("|", form.GetType().Name, form.Text, label.Text, box.Left > label.Left && box.Top <= label.Bottom);
                    form.Close();
                    return r;
                }
            }).ToList();
            var answer = new Privano.Neo.Zgn.Biz.SendFileSetting().New("u1") as Privano.Neo.Base.BusinessLogics.Entities.ErrorEntity;
            forms.Add(answer == null ? "entity" : "ErrorEntity|" + string.Join(";", answer.Errors.Cast<ErrorInfo>().Select(x => x.ErrorMessage)));
            return forms.ToArray();
        }

        /// <summary>Program.consoleWrite, the command mode's answer before Environment.Exit.</summary>
        public string NeoConsoleWrite()
        {
            typeof(Privano.Neo.Gui.frmMain).Assembly.GetType("Privano.Neo.Gui.Program")
                .GetMethod("consoleWrite", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, new object[] { "m", "g", 3 });
            return "written";
        }

        public Common.GuiExitCodes[] NeoCommandMode(params string[][] cases)
        {
            var doParameters = typeof(Privano.Neo.Gui.frmMain).Assembly.GetType("Privano.Neo.Gui.Program")
                .GetMethod("DoParameters", BindingFlags.NonPublic | BindingFlags.Static);
            return cases.Select(args =>
            {
                try
                {
                    doParameters.Invoke(null, new object[] { Common.GetInstance(), args });
                    return Common.GuiExitCodes.Unknown;
                }
                catch (TargetInvocationException e)
                {
                    var ce = e.InnerException as CommandException;
                    if (ce == null) throw;
                    return ce.ResultCode;
                }
            }).ToArray();
        }

        public string NeoMainLogPane()
        {
            var log = new Logging();
            foreach (string id in new[] { "20203100", "20203110" })
            {
                log.OperationID = id;
                log.OperationStatus = Logging.OperationStatusType.Info;
                log.OperationAppend();
                System.Threading.Thread.Sleep(20);
            }
            var main = Privano.Neo.Gui.frmMain.GetInstance();
            Func<string, FieldInfo> field = name => typeof(Privano.Neo.Gui.frmMain).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance);
            string today = DateTime.Now.ToString("yyyy/MM/dd");
            field("_BeginDateTime").SetValue(main, today + " 0:00:00.000");
            field("_EndDateTime").SetValue(main, today + " 23:59:59.999");
            field("_DisplayCount").SetValue(main, 50);
            field("_FirstOrder").SetValue(main, "LogDateTime");
            field("_SecondOrder").SetValue(main, "RelationID");
            // the colours readSystemSettings takes from System.settings (the installer writes them)
            field("_ColorRetryOk").SetValue(main, "FFA500");
            field("_ColorRetryNg").SetValue(main, "FF0000");
            field("_ColorSelectRow").SetValue(main, "3399FF");
            main.ShowLog(true, true, true, true, true, true, true, new ArrayList(), false);
            var grid = (DataGridView)field("dgvOperation").GetValue(main);
            var rows = grid.Rows.Cast<DataGridViewRow>().ToArray();
            return string.Join("|", new[] { rows.Length.ToString() }
                .Concat(rows.Select(r => Convert.ToString(r.Cells["Message"].Value)))
                .Concat(new[] { Convert.ToString(rows[0].Cells["StatusValue"].Value) }));
        }
    }
}
