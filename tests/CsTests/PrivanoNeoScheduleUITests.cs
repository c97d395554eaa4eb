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
    }

    public class ScheduleUiJobs : MarshalByRefObject
    {
        public string[] ScheduleList()
        {
            string root = Common.GetNeoRoot();
            string st = Path.Combine(root, "System.settings");
            File.WriteAllText(st, File.ReadAllText(st).Replace("<settings>", "<settings><setting name=\"NeoName\">NEO</setting>"));
            Directory.CreateDirectory(Path.Combine(root, "Settings", "JX"));
            File.WriteAllText(Path.Combine(root, "Settings", "JX", "U1.xml"), "<x/>");
            DateTime tomorrow = DateTime.Today.AddDays(1);
            var setting = new Setting();
            var e = (SettingEntities)setting.New("JX", "U1", "BOX", string.Empty);
            e.Schedule = "S1";
            e.PeriodEnd = tomorrow.AddHours(12);
            e.ErrorSettings = e.ErrorSettingsStart;
            e.ExecutionTime.Rows.Add("09:00", "09:00");
            setting.Save(e);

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
                MethodInfo repaint = typeof(frmScheduleList).GetMethod("Repaint", BindingFlags.Instance | BindingFlags.NonPublic);
                var grid = (DataGridView)form.Controls.Find("dgvSchedule", true)[0];
                repaint.Invoke(form, new object[] { Watch.ScheduleType.Daily, tomorrow, false });
                r[1] = string.Join(";", grid.Rows.Cast<DataGridViewRow>().Select(x =>
                    x.Cells["slScheduleName"].Value + "|" + x.Cells["slUser"].Value + "|" + Convert.ToDateTime(x.Cells["slScheduleDateTime"].Value).ToString("HH:mm")));
                repaint.Invoke(form, new object[] { Watch.ScheduleType.Daily, tomorrow.AddDays(1), false });
                r[2] = grid.Rows.Count.ToString();
                form.Close();
            }
            return r;
        }
    }
}
