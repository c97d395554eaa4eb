/*
 * Tests the scheduler's business layer in three ways: the next-run calculation for each interval
 * kind, saving, editing and deleting a schedule with its checks, and starting NeoAfp.exe for a due
 * schedule. Run copies the dlls beside the test assembly into a fresh temp folder and writes a
 * minimal System.settings there. It then creates an AppDomain based on that folder, so the
 * product's Neo root is that folder, and calls a job object made inside it through a proxy. The
 * FileMonitor and Schedule UI tests reuse Run with their own job classes. Each ScheduleJobs method
 * writes the files the product calls need before calling them.
 */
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
        /// <summary>
        /// Shortcut that fixes the job type to ScheduleJobs.
        /// </summary>
        internal static T Run<T>(Func<ScheduleJobs, T> job) { return Run<ScheduleJobs, T>(job); }

        /// <summary>
        /// J must derive from MarshalByRefObject so CreateInstanceAndUnwrap returns a proxy. The
        /// delegate runs in the calling domain, but each call on the proxy runs inside the sandbox
        /// domain. T must cross the domain boundary; here it is string or string[].
        /// </summary>
        internal static T Run<J, T>(Func<J, T> job) where J : MarshalByRefObject
        {
            // A GUID in the folder name gives every run its own root, so files written by one test
            // are not seen by another.
            string root = Path.Combine(Path.GetTempPath(), "sch-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(root);
            // Only *.dll files are copied. The test assembly is among them, so the new domain can
            // load both the product and the job class from root.
            foreach (string f in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll"))
                File.Copy(f, Path.Combine(root, Path.GetFileName(f)));
            // LicenseKey and SerialNo are empty, so product paths that check the licence see none.
            // Operation records at Info level and above go to Log\Operation, which the FileMonitor
            // test reads back.
            File.WriteAllText(Path.Combine(root, "System.settings"),
                "<settings><setting name=\"OutputOperationLogFolder\">Log\\Operation</setting>" +
                "<setting name=\"OutputExecuteLogFolder\">Log\\Execute</setting>" +
                "<setting name=\"OutputOperationLogLevel\">Info</setting><setting name=\"LogStoragePeriod\">30</setting>" +
                "<setting name=\"InstallDate\">2020/01/01</setting>" +
                "<setting name=\"LicenseKey\"></setting><setting name=\"SerialNo\"></setting></settings>");
            AppDomain domain = AppDomain.CreateDomain("sch", null, new AppDomainSetup { ApplicationBase = root });
            try
            {
                // Creates J inside the new domain by assembly and type name, so its calls on
                // Common.GetNeoRoot see root.
                var jobs = (J)domain.CreateInstanceAndUnwrap(typeof(J).Assembly.FullName, typeof(J).FullName);
                return job(jobs);
            }
            finally
            {
                // Cleanup is best-effort: an IOException while deleting leaves the folder in place
                // instead of failing the test.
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

        [Fact]
        public void Setting_AddWithChecks_Edit_Delete()
        {
            // The four entries are successive steps of one scenario on the same files, so a
            // failure in an early step also shows up in the later entries.
            string[] r = Run(j => j.AddEditDelete());
            Assert.Equal("10204114", r[0]);                  // prohibited character in the schedule name
            Assert.Equal("saved|S1|S1", r[1]);                // Setting.xml and NextSchedule.xml hold the new schedule
            Assert.Equal("S1|1||True", r[2]);                 // edit opens the saved row and saves it back
            Assert.Equal("True|0", r[3]);                     // deleted from Setting.xml
        }

        [Fact]
        public void DueSchedule_StartsNeoAfpWithItsOptions()
        {
            // The string is the command line the started program wrote, or "not started" if
            // Execute started nothing.
            string r = Run(j => j.RunDueSchedule());
            Assert.Contains("-User U1 -File BOX -Mode start", r);   // the BOX schedule: user, file and its error setting
            Assert.Contains("-RelationId", r);
            Assert.Contains("-ExclusiveControl wait -Clean off", r);
        }
    }

    public class ScheduleJobs : MarshalByRefObject
    {
        /// <summary>
        /// Builds one unsaved row of the schedule table and asks GetScheduleDateTime for the run
        /// after the previous one. Column 5 gets a fixed start, 6 the end, 7 the previous run, 10
        /// the interval kind, 11 to 13 the week, day and date lists, and 14 the execution times
        /// 09:00 and 15:00. Example: Daily with a previous run at 10:00 gives 15:00 the same day; a
        /// previous run at 16:00 is after the last time, so the result is 09:00 the next day.
        /// </summary>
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

        /// <summary>
        /// Evaluated at each use inside the sandbox domain, so it names that domain's temp root.
        /// </summary>
        private static string root { get { return Common.GetNeoRoot(); } }

        /// <summary>
        /// Prepares the files that Setting.New and Save read, then returns a new entity for file
        /// BOX of user U1 with one 09:00 execution time. The name is set as given, so callers can
        /// exercise the name check.
        /// </summary>
        private static SettingEntities newBoxSchedule(Setting setting, string name)
        {
            // the tray program (089) keeps the scheduler's state here; the next-run list is written while it is on
            File.WriteAllText(Path.Combine(root, "NeoAutoOperation.exe.config"),
                "<configuration><appSettings><add key=\"IsActiveScheduler\" value=\"true\"/></appSettings></configuration>");
            // Creates Settings\JX\U1.xml for the user U1 that New is given below.
            Directory.CreateDirectory(Path.Combine(root, "Settings", "JX"));
            File.WriteAllText(Path.Combine(root, "Settings", "JX", "U1.xml"), "<x/>");
            var e = (SettingEntities)setting.New("JX", "U1", "BOX", string.Empty);
            e.Schedule = name;
            e.PeriodEnd = DateTime.Parse("9000-12-31T00:00:00");   // the screen's "no end"
            e.ErrorSettings = e.ErrorSettingsStart;                  // the screen's default radio button
            e.ExecutionTime.Rows.Add("09:00", "09:00");
            return e;
        }

        /// <summary>
        /// Joins the error codes in list order with commas; an empty list gives an empty string,
        /// which the callers treat as success.
        /// </summary>
        private static string codes(ErrorList list) { return string.Join(",", list.Cast<ErrorInfo>().Select(x => x.ErrorCode)); }

        /// <summary>
        /// Reads a saved XML file into a fresh DataSet and lists the Schedule column of the named
        /// table. It returns an empty string when the file has no such table.
        /// </summary>
        private static string names(string file, string table)
        {
            var ds = new DataSet();
            ds.ReadXml(Path.Combine(root, file));
            return ds.Tables.Contains(table) ? string.Join(",", ds.Tables[table].Rows.Cast<DataRow>().Select(x => x["Schedule"].ToString())) : string.Empty;
        }

        /// <summary>
        /// One scenario that shares the files under root: a rejected name, a good save, an edit
        /// through a second Setting, then a delete through Watch.
        /// </summary>
        public string[] AddEditDelete()
        {
            var r = new string[4];
            var setting = new Setting();
            // "S/1" holds a character the name check rejects. The same entity is then renamed and
            // saved, and the test expects only S1 in both files afterwards.
            var e = newBoxSchedule(setting, "S/1");
            r[0] = codes(setting.Save(e));
            e.Schedule = "S1";
            string err = codes(setting.Save(e));
            r[1] = (err.Length == 0 ? "saved" : err) + "|" + names(@"Settings/Schedule/Setting.xml", "Setting") + "|" + names("NextSchedule.xml", "Setting");
            // A fresh Setting loads S1 back through Edit, so this step reads what the earlier save
            // wrote to disk.
            var editing = new Setting();
            var edit = (SettingEntities)editing.Edit("JX", "U1", "BOX", string.Empty, "S1");
            edit.Comment = "edited";   // the screen reads every bound property (ExecutionTime too) before saving
            r[2] = edit.Schedule + "|" + edit.ExecutionTime.Rows.Count + "|" + codes(editing.Save(edit)) + "|" + File.ReadAllText(Path.Combine(root, "Settings", "Schedule", "Setting.xml")).Contains("<Comment>edited</Comment>");
            // DeleteSetting's return value comes first. The second part is the length of the
            // joined names, which is 0 when no schedule is left.
            r[3] = new Watch().DeleteSetting("JX", "U1", "BOX", string.Empty, "S1") + "|" + names(@"Settings/Schedule/Setting.xml", "Setting").Length;
            return r;
        }

        /// <summary>
        /// The save must succeed first, because Save writes the next-run list that is edited below.
        /// Any error codes are returned in place of a command line.
        /// </summary>
        public string RunDueSchedule()
        {
            var setting = new Setting();
            string err = codes(setting.Save(newBoxSchedule(setting, "S1")));
            if (err.Length > 0) return err;
            // NeoAfp.exe (083) in its place: a script that writes its command line.
            string args = Path.Combine(root, "args.txt");
            File.WriteAllText(Path.Combine(root, "NeoAfp.exe"), "#!/bin/sh\necho \"$@\" > '" + args + "'\n");
            // The script has to be executable for the product to start it. WaitForExit makes sure
            // chmod has finished before Execute runs.
            System.Diagnostics.Process.Start("chmod", "+x '" + Path.Combine(root, "NeoAfp.exe") + "'").WaitForExit();
            var da = new Privano.Neo.Schedule.Da.NextList();
            DataSet next = da.CreateNextList();
            da.Read(next);
            // Setting the first entry's time one minute before now makes it due, so the next
            // Execute pass starts the program for it.
            next.Tables["Setting"].Rows[0]["ScheduleDateTime"] = DateTime.Now.AddMinutes(-1);
            da.Write(next);
            new Watch().Execute();
            return File.Exists(args) ? File.ReadAllText(args) : "not started";
        }

        /// <summary>
        /// Worked cases, all with execution times 09:00 and 15:00. Weekly flags 0,0,0,1,0,0,0 after
        /// the Monday give the Wednesday, so the fourth flag is Wednesday. Flags 1,0,0,1,0,0,1
        /// after a Saturday 16:00 run give Sunday 09:00, so the first flag is Sunday. Monthly days
        /// 5,20 after the 10th give the 20th; after the 20th at 16:00 they give the 5th of the next
        /// month. With the end on the previous run's day, no run is left and the result is
        /// 9999/12/31 23:59.
        /// </summary>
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
