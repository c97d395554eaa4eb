using System;
using System.Data;
using System.IO;
using System.Linq;
using Privano.Neo;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Schedule.Biz.Entities;
using Xunit;

namespace CsTests
{
    // 102 Schedule.Biz (over 103 Schedule.Da) takes its files (Settings\Schedule\, NextSchedule.xml, Log\) from the Neo root,
    // the folder of Privano.Neo.dll: each test runs it in an AppDomain whose base is a fresh temp folder.
    [Collection("Afp processes")] // NeoAfp.exe is started as a child process: one test at a time
    public class PrivanoNeoScheduleBizTests
    {
        internal static T Run<T>(Func<ScheduleJobs, T> job)
        {
            string root = Path.Combine(Path.GetTempPath(), "sch-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(root);
            foreach (string f in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll"))
                File.Copy(f, Path.Combine(root, Path.GetFileName(f)));
            File.WriteAllText(Path.Combine(root, "System.settings"),
                "<settings><setting name=\"OutputOperationLogFolder\">Log\\Operation</setting>" +
                "<setting name=\"OutputExecuteLogFolder\">Log\\Execute</setting>" +
                "<setting name=\"OutputOperationLogLevel\">Info</setting><setting name=\"LogStoragePeriod\">30</setting>" +
                "<setting name=\"InstallDate\">2020/01/01</setting>" +
                "<setting name=\"LicenseKey\"></setting><setting name=\"SerialNo\"></setting></settings>");
            AppDomain domain = AppDomain.CreateDomain("sch", null, new AppDomainSetup { ApplicationBase = root });
            try
            {
                var jobs = (ScheduleJobs)domain.CreateInstanceAndUnwrap(typeof(ScheduleJobs).Assembly.FullName, typeof(ScheduleJobs).FullName);
                return job(jobs);
            }
            finally
            {
                try { Directory.Delete(root, true); } catch (IOException) { }
            }
        }

        [Fact]
        public void NextRun_EachIntervalKind()
        {
            string[] r = Run(j => j.NextRuns());
            Assert.Equal(new[] {
                "Daily later time 2030/06/10 15:00",
                "Daily after last time 2030/06/11 09:00",
                "Weekly Wed 2030/06/12 09:00",
                "Weekly after Sat 2030/06/16 09:00",
                "Monthly 20th 2030/06/20 09:00",
                "Monthly next month 2030/07/05 09:00",
                "EndMonth 2030/06/30 09:00",
                "Date 2030/07/04 09:00",
                "Daily past period end 9999/12/31 23:59",
            }, r);
        }
    }

    public class ScheduleJobs : MarshalByRefObject
    {
        private static string next(string interval, string prev, string week = "", string days = "", string dates = "", string end = "2030/12/31")
        {
            DataSet ds = new Privano.Neo.Schedule.Da.Setting().CreateSetting();
            DataRow row = ds.Tables[0].NewRow();
            row[5] = DateTime.Parse("2030/01/01");
            row[6] = DateTime.Parse(end);
            row[7] = DateTime.Parse(prev);
            row[10] = interval;
            row[11] = week;
            row[12] = days;
            row[13] = dates;
            row[14] = "09:00,15:00";
            var calc = new GetScheduleDateTime();
            calc.SettingDataLoad(row);
            return calc.SetNextDay(calc.PrevScheduleDateTime).ToString("yyyy/MM/dd HH:mm");
        }

        public string[] NextRuns()
        {
            // 2030/06/10 is a Monday.
            return new[] {
                "Daily later time " + next("Daily", "2030/06/10 10:00"),
                "Daily after last time " + next("Daily", "2030/06/10 16:00"),
                "Weekly Wed " + next("Weekly", "2030/06/10 16:00", week: "0,0,0,1,0,0,0"),
                "Weekly after Sat " + next("Weekly", "2030/06/15 16:00", week: "1,0,0,1,0,0,1"),
                "Monthly 20th " + next("Monthly", "2030/06/10 16:00", days: "5,20"),
                "Monthly next month " + next("Monthly", "2030/06/20 16:00", days: "5,20"),
                "EndMonth " + next("EndMonth", "2030/06/10 16:00"),
                "Date " + next("Date", "2030/06/10 16:00", dates: "2030/07/04,2030/08/01"),
                "Daily past period end " + next("Daily", "2030/06/10 16:00", end: "2030/06/10"),
            };
        }
    }
}
