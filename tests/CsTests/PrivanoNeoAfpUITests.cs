using System;
using System.Linq;
using System.Windows.Forms;
using Privano.Neo.Afp;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.UI;
using Xunit;

namespace CsTests
{
    // 087 frmExecution: the run window of NeoAfp.exe (flow F1 of NeoAfpTests, behind the licence).
    [Collection("Afp processes")]
    public class PrivanoNeoAfpUITests
    {
        [Fact]
        public void ExecutionWindow_ShowsTheRunningFlowsSteps()
        {
            string[] r = PrivanoNeoAfpDataAccessTests.Run(j => j.AfpWindow()).Split('|');
            Assert.Equal("0", r[0]);
            Assert.Equal("フローの実行", r[1]);       // Statements.frmExecutionStartingTitle
            Assert.Equal("Success|Success", r[2] + "|" + r[3]);   // the status icons of the user program and the conversion
            Assert.Equal("Standing", r[4]);           // an inactive step keeps none (Blank)
            Assert.Equal("実行", r[5]);               // the window's own resources (frmExecution.resx)
        }

        [Fact]
        public void StateMode_TheWindowRunsTheFlowOnItsWorker_WhenStarted()
        {
            // -Mode state: Processor shows the window modally; here it is shown and its OK button pressed
            Assert.Equal("0|Success|Success|True|HEllo\r\n", PrivanoNeoAfpDataAccessTests.Run(j => j.AfpStateWindow()));
        }

        [Fact]
        public void ConversionStep_ChangedInItsDialog_IsConfirmedWithOk()
        {
            // OK follows the step's IsDirty (bound to its Enabled): off on opening, on once a value changes
            Assert.Equal("False|True|OK|True", PrivanoNeoAfpDataAccessTests.Run(j => j.AnyAppOk()));
        }

        [Fact]
        public void ConversionStep_AClickOnTheFaultProgramsInputFlag_TicksIt()
        {
            Assert.Equal("True|0", PrivanoNeoAfpDataAccessTests.Run(j => j.AnyAppFaultInputClicked()));
        }

        [Fact]
        public void ConversionSteps_AChildCheckedButUnset_FailsOkAndLeavesTheFlowAsItWas()
        {
            // OK refused (the second conversion has no settings): the dialog stays open, the flow keeps the child inactive
            Assert.Equal("False|True", PrivanoNeoAfpDataAccessTests.Run(j => j.AnyMultiAppOkRefused()));
        }

        [Fact]
        public void UserProgramStep_AClickOnTheFaultProgramsInputFlag_TicksIt()
        {
            // as in the main argument grid: the flag is a check box that a click ticks, with no data error
            Assert.Equal("True|0", PrivanoNeoAfpDataAccessTests.Run(j => j.UserAppFaultInputClicked()));
        }

        [Fact]
        public void AnotherRunAhead_NotWaitRefuses_WaitWaitsThenRuns()
        {
            Assert.Equal(new[] { "4|[20201583]|False", "0||True" }, PrivanoNeoAfpDataAccessTests.Run(j => new[] {
                j.AfpWaiting("notwait"), j.AfpWaiting("wait") }));
        }

        [Fact]
        public void AbortBeforeTheFlow_EndsWithTheAbortCode_HeadlessAndInTheWindow()
        {
            // the user's run aborted (Ctrl+C) as it starts: the agent call is skipped, the flow never runs, code 6 stays
            Assert.Equal("6|6", PrivanoNeoAfpDataAccessTests.Run(j => j.AfpAbortedBeforeTheFlow(false)) + "|" + PrivanoNeoAfpDataAccessTests.Run(j => j.AfpAbortedBeforeTheFlow(true)));
        }
    }

    public partial class AfpJobs
    {
        /// <summary>The conversion step of flow F1 (084 Edit, as frmSettings reads it) in 087 frmAnyApp: a settings file typed, then OK.</summary>
        public string AnyAppOk()
        {
            WriteFlow("F1");
            var entity = (Privano.Neo.Afp.Biz.Entities.ApplicationFlowEntity)new Privano.Neo.Afp.Biz.ApplicationFlowBiz().Edit(string.Empty, "F1", false);
            string map = System.IO.Path.Combine(Privano.Neo.Common.GetNeoRoot(), "m1.txt");
            using (var form = new frmAnyApp(entity, 1))
            {
                form.Show();
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                bool opened = form.OkEnabled;
                form.Controls.Find("txtSettingPath", true)[0].Text = map;
                bool typed = form.OkEnabled;
                ((Button)form.Controls.Find("btnOK", true)[0]).PerformClick();
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                var any = (Privano.Neo.Afp.DataAccess.ClassesV1.Any)((Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlow)entity.GetSource()).Sequence.Applications[1];
                return string.Join("|", opened, typed, form.DialogResult, any.SettingPath == map);
            }
        }

        /// <summary>The conversion step of flow F1 in 087 frmAnyMultiApp: the second conversion checked (its settings dialog, which
        /// that opens, cancelled), then OK.</summary>
        public string AnyMultiAppOkRefused()
        {
            WriteFlow("F1");
            var entity = (Privano.Neo.Afp.Biz.Entities.ApplicationFlowEntity)new Privano.Neo.Afp.Biz.ApplicationFlowBiz().Edit(string.Empty, "F1", false);
            using (var form = new frmAnyMultiApp(entity, 1))
            using (var timer = new Timer { Interval = 200 })
            {
                form.Show();
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                timer.Tick += (s, e) => { foreach (Form open in Application.OpenForms.Cast<Form>().OfType<frmAnyApp>().ToArray()) open.Close(); };
                timer.Start();
                ((CheckBox)form.Controls.Find("chkSecondAnyApp", true)[0]).Checked = true;
                timer.Stop();
                ((Button)form.Controls.Find("btnOK", true)[0]).PerformClick();
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                var any = (Privano.Neo.Afp.DataAccess.ClassesV1.Any)((Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlow)entity.GetSource()).Sequence.Applications[1];
                string result = string.Join("|", any.ChildAny[0].Any.IsActive, form.Visible);
                form.Hide();
                return result;
            }
        }

        /// <summary>The user-program step of flow F1 in 087 frmUserApp: a click on the fault program's first input flag.</summary>
        public string UserAppFaultInputClicked()
        {
            WriteFlow("F1");
            var entity = (Privano.Neo.Afp.Biz.Entities.ApplicationFlowEntity)new Privano.Neo.Afp.Biz.ApplicationFlowBiz().Edit(string.Empty, "F1", false);
            using (var form = new frmUserApp(entity, 0))
                return clickFirstRow(form, 1, "grdFaultProgramArguments", "colFaultIsInput");
        }

        /// <summary>The conversion step of flow F1 in 087 frmAnyApp: a click on the fault program's first input flag.</summary>
        public string AnyAppFaultInputClicked()
        {
            WriteFlow("F1");
            var entity = (Privano.Neo.Afp.Biz.Entities.ApplicationFlowEntity)new Privano.Neo.Afp.Biz.ApplicationFlowBiz().Edit(string.Empty, "F1", false);
            using (var form = new frmAnyApp(entity, 1))
                return clickFirstRow(form, 1, "grdFaultProgramArguments", "colIsINput");
        }

        /// <summary>The dialog shown on its tab, a click in the first row's cell of the grid's column, then the edit ended: the cell's
        /// value and the grid's data errors.</summary>
        private static string clickFirstRow(Form form, int tab, string gridName, string column)
        {
            form.Show();
            ((TabControl)form.Controls.Find("tabControl", true)[0]).SelectedIndex = tab;
            for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
            var grid = (DataGridView)form.Controls.Find(gridName, true)[0];
            int errors = 0;
            grid.DataError += (s, e) => { errors++; e.ThrowException = false; };
            DataGridViewCell cell = grid.Rows[0].Cells[column];
            System.Drawing.Rectangle box = grid.GetCellDisplayRectangle(cell.ColumnIndex, 0, false);
            var at = new MouseEventArgs(MouseButtons.Left, 1, box.X + box.Width / 2, box.Y + box.Height / 2, 0);
            foreach (string name in new[] { "OnMouseDown", "OnMouseUp", "OnMouseClick" })
                typeof(DataGridView).GetMethod(name, System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic, null, new[] { typeof(MouseEventArgs) }, null).Invoke(grid, new object[] { at });
            grid.EndEdit();
            string result = string.Join("|", cell.Value, errors);
            form.Hide();
            return result;
        }

        /// <summary>The user's "notify at the end" setting keeps the window open after a successful run.</summary>
        private static void keepWindowOpen()
        {
            string settings = System.IO.Path.Combine(Privano.Neo.Common.GetNeoRoot(), "System.settings");
            System.IO.File.WriteAllText(settings, System.IO.File.ReadAllText(settings).Replace("</settings>", "<setting name=\"IsConnectEndNotified\">true</setting></settings>"));
            Privano.Neo.Common.GetInstance().GetSystemSettingsDocument();
        }

        public string AfpStateWindow()
        {
            keepWindowOpen();
            string refused = PrepareRun("-Flow", "F1", "-Mode", "state");
            if (refused != null) return refused;
            var control = new ControlBiz(ApplicationFlowTypes.None, StaticData.ApplicationFlow);
            using (var execution = new frmExecution(control, ApplicationFlowTypes.None))
            {
                execution.SetIsWaitingCallback(() => false);
                execution.SetLoadCallback(() => { });
                execution.SetUnloadCallback(() => { });
                Func<string, Control> find = name => execution.Controls.Find(name, true).First();
                execution.Show();
                Application.DoEvents();
                ((Button)find("btnOK")).PerformClick();
                var chkSecond = (CheckBox)find("chkSecond");
                DateTime until = DateTime.Now.AddSeconds(60);
                while (DateTime.Now < until && !(chkSecond.ImageKey == "Success" && find("btnClose").Enabled))
                {
                    Application.DoEvents();
                    System.Threading.Thread.Sleep(50);
                }
                for (int i = 0; i < 10; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(20); }
                string outFile = DataFiles.GetOutputDataFileName();
                string result = string.Join("|", execution.ReturnCode, ((CheckBox)find("chkFirst")).ImageKey, chkSecond.ImageKey, find("btnClose").Enabled,
                    outFile != null && System.IO.File.Exists(outFile) ? System.IO.File.ReadAllText(outFile, System.Text.Encoding.GetEncoding("Shift_JIS")) : string.Empty);
                find("btnClose").Enabled = true;
                execution.Hide();
                return result;
            }
        }

        public string AfpWindow()
        {
            keepWindowOpen();
            string refused = PrepareRun("-Flow", "F1", "-Starter", "gui");
            if (refused != null) return refused;
            var control = new ControlBiz(ApplicationFlowTypes.None, StaticData.ApplicationFlow);
            using (var execution = new frmExecution(control, ApplicationFlowTypes.None))
            {
                execution.SetIsWaitingCallback(() => false);
                execution.SetLoadCallback(() => { });
                execution.SetUnloadCallback(() => { });
                Func<string, Control> find = name => execution.Controls.Find(name, true).First();
                execution.DoWorkWithView();
                Application.DoEvents();
                string result = string.Join("|", execution.ReturnCode, execution.Text,
                    ((CheckBox)find("chkFirst")).ImageKey, ((CheckBox)find("chkSecond")).ImageKey, ((CheckBox)find("chkThird")).ImageKey, find("btnOK").Text);
                find("btnClose").Enabled = true;   // so that closing asks nothing
                execution.Hide();
                return result;
            }
        }

        /// <summary>Flow F1 run for user u1's file f1, an abort asked for as the run starts (in the Load callback): the run's code,
        /// headless or in the state window (its OK button pressed, its worker awaited).</summary>
        public string AfpAbortedBeforeTheFlow(bool window)
        {
            if (window) keepWindowOpen();
            string refused = PrepareRun("-Flow", "F1", "-Mode", window ? "state" : "start");
            if (refused != null) return refused;
            StaticData.User = "u1";
            StaticData.Files = new[] { "f1" };
            var control = new ControlBiz(ApplicationFlowTypes.None, StaticData.ApplicationFlow);
            using (var execution = new frmExecution(control, ApplicationFlowTypes.None))
            {
                execution.SetIsWaitingCallback(() => false);
                execution.SetLoadCallback(StaticData.RequestAbort);
                execution.SetUnloadCallback(() => { });
                if (!window)
                {
                    execution.DoWorkWithoutView();
                    return execution.ReturnCode.ToString();
                }
                var worker = (System.ComponentModel.BackgroundWorker)typeof(frmExecution)
                    .GetField("bgwExecution", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).GetValue(execution);
                Func<string, Control> find = name => execution.Controls.Find(name, true).First();
                execution.Show();
                Application.DoEvents();
                ((Button)find("btnOK")).PerformClick();
                DateTime until = DateTime.Now.AddSeconds(60);
                while (DateTime.Now < until && worker.IsBusy)
                {
                    Application.DoEvents();
                    System.Threading.Thread.Sleep(50);
                }
                string result = execution.ReturnCode.ToString();
                find("btnClose").Enabled = true;
                execution.Hide();
                return result;
            }
        }

        /// <summary>Another run is ahead in the start order (the waiting callback answers true for the first two asks).</summary>
        public string AfpWaiting(string exclusiveControl)
        {
            string refused = PrepareRun("-Flow", "F1", "-Starter", "command", "-ExclusiveControl", exclusiveControl);
            if (refused != null) return refused;
            int asks = 0;
            var control = new ControlBiz(ApplicationFlowTypes.None, StaticData.ApplicationFlow);
            using (var execution = new frmExecution(control, ApplicationFlowTypes.None))
            {
                execution.SetIsWaitingCallback(() => ++asks <= 2);
                execution.SetLoadCallback(() => { });
                execution.SetUnloadCallback(() => { });
                execution.DoWorkWithoutView();
                bool duplicate = Logged("20201583");   // the duplicate-start refusal in the operation log
                return string.Join("|", execution.ReturnCode, duplicate && execution.ReturnCode != 0 ? "[20201583]" : string.Empty,
                    System.IO.File.Exists(DataFiles.GetOutputDataFileName() ?? "none"));
            }
        }
    }
}
