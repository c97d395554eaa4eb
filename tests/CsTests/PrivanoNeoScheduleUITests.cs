/*
 * Drives the schedule windows of the UI layer against files saved by the business layer, each test
 * in a sandbox domain made by PrivanoNeoScheduleBizTests.Run. SaveDailyS1 first saves a daily
 * schedule S1 that ends at noon tomorrow. Each test then shows a form without making it modal and
 * pumps messages with Application.DoEvents so the form loads. It reaches private handlers by
 * reflection and controls through Controls.Find. ChangeFromList answers the dialogs its handlers
 * open from a timer on the same thread. Each job collects its results as strings inside the domain
 * and returns them to the test.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Schedule.Biz.Entities;
using Privano.Neo.Schedule.UI;
using Xunit;

namespace CsTests
{
    // 104 Schedule.UI: the schedule list window over 102 Watch, in the temp Neo root of the scheduler's tests (shown, not modal).
    [Collection("Afp processes")]
    public class PrivanoNeoScheduleUITests
    {
        [Fact]
        public void ScheduleList_ShowsTheRunsOfADayFromWatch()
        {
            string[] r = PrivanoNeoScheduleBizTests.Run<ScheduleUiJobs, string[]>(j => j.ScheduleList());
            Assert.Equal("", r[0]);                                         // 102 reports no error (no message box on the way)
            Assert.Equal("S1|U1|09:00", r[1]);                              // tomorrow's 09:00 run of S1 in the grid
            Assert.Equal("0", r[2]);                                        // the day after the period: nothing
        }

        [Fact]
        public void ScheduleList_ChangedAndCancelledRunsKeepTheirPlaceInTheJapaneseCulture()
        {
            string[] r = PrivanoNeoScheduleBizTests.Run<ScheduleUiJobs, string[]>(j => j.ChangeFromList());
            Assert.Equal("", r[0]);                                         // no message box on the way
            Assert.Equal("S1|08:30|Wait;S1|10:00|Cancel", r[1]);            // 09:00 moved to 08:30 in frmScheduleChange, 10:00 cancelled
            Assert.Contains("<Status>Change</Status>", r[2]);               // Settings/Schedule/Change.xml holds the change
        }

        [Fact]
        public void ScheduleSettings_EditShowsTheSavedScheduleAndOkSavesTheChange()
        {
            string[] r = PrivanoNeoScheduleBizTests.Run<ScheduleUiJobs, string[]>(j => j.EditSettings());
            Assert.Equal("S1|True|09:00", r[0]);                           // name, the daily radio and the execution time of S1
            Assert.StartsWith("OK|", r[1]);                                 // OK saves and closes
            Assert.Contains("<Comment>c1</Comment>", r[1]);
        }
    }

    public class ScheduleUiJobs : MarshalByRefObject
    {
        // Daily schedule S1 of JX user U1 in the Neo root named NEO, run at the given times until tomorrow noon.
        private static DateTime SaveDailyS1(params string[] times)
        {
            // Inserts a NeoName setting right after the opening tag of the System.settings that
            // Run wrote, keeping the other settings.
            string root = Common.GetNeoRoot();
            string st = Path.Combine(root, "System.settings");
            File.WriteAllText(st, File.ReadAllText(st).Replace("<settings>", "<settings><setting name=\"NeoName\">NEO</setting>"));
            Directory.CreateDirectory(Path.Combine(root, "Settings", "JX"));
            File.WriteAllText(Path.Combine(root, "Settings", "JX", "U1.xml"), "<x/>");
            // With the period ending at noon tomorrow, tomorrow's morning runs fall inside it and
            // the day after has none.
            DateTime tomorrow = DateTime.Today.AddDays(1);
            var setting = new Setting();
            var e = (SettingEntities)setting.New("JX", "U1", "BOX", string.Empty);
            e.Schedule = "S1";
            e.PeriodEnd = tomorrow.AddHours(12);
            e.ErrorSettings = e.ErrorSettingsStart;
            // Each execution time is added as a row whose two columns hold the same text.
            foreach (string t in times) e.ExecutionTime.Rows.Add(t, t);
            setting.Save(e);
            // The callers look at this day in the schedule list.
            return tomorrow;
        }

        /// <summary>
        /// Queries Watch directly for today, tomorrow and the day after before any window opens, so
        /// an error code ends the test before a form could show a message box. Then it paints
        /// tomorrow and the day after in the grid.
        /// </summary>
        public string[] ScheduleList()
        {
            DateTime tomorrow = SaveDailyS1("09:00");

            var r = new string[3];
            var watch = new Watch();
            r[0] = string.Join(",", new[] { DateTime.Today, tomorrow, tomorrow.AddDays(1) }
                .SelectMany(d => watch.GetScheduleList(Watch.ScheduleType.Daily, d, watch.InitialScheduleList()).Cast<ErrorInfo>())
                .Select(x => x.ErrorCode));
            if (r[0] != "") return r;

            using (var form = new frmScheduleList())
            {
                form.Show();
                Application.DoEvents();
                // Repaint is private. It is invoked with a schedule type, the day to show and a
                // false flag, and it fills dgvSchedule for that day.
                MethodInfo repaint = typeof(frmScheduleList).GetMethod("Repaint", BindingFlags.Instance | BindingFlags.NonPublic);
                var grid = (DataGridView)form.Controls.Find("dgvSchedule", true)[0];
                // Tomorrow should hold S1's 09:00 run. The day after lies past the period end, so
                // the grid is expected to be empty there.
                repaint.Invoke(form, new object[] { Watch.ScheduleType.Daily, tomorrow, false });
                r[1] = string.Join(";", grid.Rows.Cast<DataGridViewRow>().Select(x =>
                    x.Cells["slScheduleName"].Value + "|" + x.Cells["slUser"].Value + "|" + Convert.ToDateTime(x.Cells["slScheduleDateTime"].Value).ToString("HH:mm")));
                repaint.Invoke(form, new object[] { Watch.ScheduleType.Daily, tomorrow.AddDays(1), false });
                r[2] = grid.Rows.Count.ToString();
                form.Close();
            }
            return r;
        }

        /// <summary>
        /// Sets the ja-JP culture on this thread before any form exists, so the list and the change
        /// dialog format their dates and times as they do for Japanese users. The test expects the
        /// changed and cancelled rows to keep their time order under that culture.
        /// </summary>
        public string[] ChangeFromList()
        {
            var ja = new System.Globalization.CultureInfo("ja-JP");
            System.Threading.Thread.CurrentThread.CurrentCulture = ja;
            System.Threading.Thread.CurrentThread.CurrentUICulture = ja;
            string root = Common.GetNeoRoot();
            DateTime tomorrow = SaveDailyS1("09:00", "10:00");

            var r = new string[3];
            var seen = new System.Collections.Generic.List<string>();
            // A WinForms timer ticks through this thread's message loop, so it fires while a
            // handler below is inside a modal dialog. Each tick closes any message box with OK and
            // records its caption in seen. In a visible, unanswered frmScheduleChange it sets the
            // time to 08:30 and presses OK.
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, a) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (f.GetType().Name == "MessageBoxForm") { seen.Add(f.Text); f.DialogResult = DialogResult.OK; }
                    else if (f is frmScheduleChange && f.Visible && f.DialogResult == DialogResult.None)
                    {
                        f.Controls.Find("cboChangeHour", true)[0].Text = "08";
                        f.Controls.Find("cboChangeMinute", true)[0].Text = "30";
                        ((Button)f.Controls.Find("btnOK", true)[0]).PerformClick();
                    }
                }
            };
            timer.Start();
            using (var form = new frmScheduleList())
            {
                form.Show();
                Application.DoEvents();
                ((MonthCalendar)form.Controls.Find("calSchedule", true)[0]).SetDate(tomorrow);
                var grid = (DataGridView)form.Controls.Find("dgvSchedule", true)[0];
                // Sends a left click on the given row through the grid's private CellMouseClick
                // handler. It then calls the named private menu handler with the form as sender.
                Action<string, int> press = (item, row) =>
                {
                    typeof(frmScheduleList).GetMethod("dgvSchedule_CellMouseClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form,
                        new object[] { grid, new DataGridViewCellMouseEventArgs(0, row, 0, 0, new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)) });
                    typeof(frmScheduleList).GetMethod(item, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { form, EventArgs.Empty });
                };
                // Reload fills the grid for the selected day before any row is pressed. Per the
                // expected result, row 0 is the 09:00 run and row 1 the 10:00 run.
                typeof(frmScheduleList).GetMethod("Reload", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, null);
                // Row 1 is cancelled first. Pressing modify on row 0 then opens frmScheduleChange,
                // which the timer answers with 08:30.
                press("schedulePainCancelToolStripMenuItem_Click", 1);
                press("schedulePainModifyToolStripMenuItem_Click", 0);
                r[1] = string.Join(";", grid.Rows.Cast<DataGridViewRow>().Select(x => x.Cells["slScheduleName"].Value + "|"
                    + Convert.ToDateTime(x.Cells["slScheduleDateTime"].Value).ToString("HH:mm") + "|" + x.Cells["slStatusCode"].Value));
                form.Close();
            }
            // The timer is stopped only after the form has closed, so any message box raised while
            // closing is still answered.
            timer.Stop();
            r[0] = string.Join(",", seen);
            // Change.xml is read after the window has closed; the test expects a Change status in
            // it.
            r[2] = File.ReadAllText(Path.Combine(root, "Settings", "Schedule", "Change.xml"));
            return r;
        }

        /// <summary>
        /// Opens the settings window in Edit mode for S1 and reads what it loaded: the name box,
        /// the daily radio and the execution times as the list box shows them through GetItemText.
        /// It then types a comment and clicks OK. DialogResult is read inside the using block, and
        /// Setting.xml after the form is disposed.
        /// </summary>
        public string[] EditSettings()
        {
            SaveDailyS1("09:00");
            var r = new string[2];
            using (var form = new frmScheduleSettings("Edit", "JX", "U1", "BOX", string.Empty, Common.FlowType.Normal, "S1"))
            {
                form.Show();
                Application.DoEvents();
                Func<string, Control> find = name => form.Controls.Find(name, true)[0];
                var times = (ListBox)find("lstExecutionTime");
                r[0] = find("txtSchedule").Text + "|" + ((RadioButton)find("rdoIntervalDaily")).Checked + "|"
                    + string.Join(",", times.Items.Cast<object>().Select(times.GetItemText));
                find("nxtComment").Text = "c1";
                ((Button)find("btnOK")).PerformClick();
                r[1] = form.DialogResult + "|";
            }
            r[1] += File.ReadAllText(Path.Combine(Common.GetNeoRoot(), "Settings", "Schedule", "Setting.xml"));
            return r;
        }
    }
}
