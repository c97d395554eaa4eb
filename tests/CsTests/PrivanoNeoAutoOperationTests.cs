/*
 * Tests the tray program in two ways. Two tests start it as a mono child process in a fresh temp
 * Neo root built by neoRoot, and start returns its exit code joined to every operation log it
 * wrote. The timer test runs Timers in the scheduler tests' sandbox domain, on a tray form built
 * without its constructor and filled by reflection. Timers drives the form's private methods in a
 * fixed order: start the scheduler, tick it, stop it, then make one folder-monitor pass, reading
 * each result from the files these steps leave in the Neo root.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using Privano.Neo;
using Xunit;

namespace CsTests
{
    // NeoAutoOperation.exe (089), the tray program. Started as a process in a temp Neo root (under xvfb-run) it ends at its
    // licence gate, as written; behind the gate the form's own timer steps are called on a form that was not constructed
    // (the constructor leaves the process when the licence refuses), in the temp-folder AppDomain of the scheduler's tests.
    [Collection("Afp processes")]
    public class PrivanoNeoAutoOperationTests
    {
        /// <summary>
        /// Copies every dll and every file whose name begins with NeoAutoOperation.exe into the new
        /// folder, so the program runs from it as its Neo root; the caller deletes the folder.
        /// </summary>
        private static string neoRoot()
        {
            string root = Path.Combine(Path.GetTempPath(), "tray-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(root);
            string origin = AppDomain.CurrentDomain.BaseDirectory;
            foreach (string f in Directory.GetFiles(origin, "*.dll").Concat(Directory.GetFiles(origin, "NeoAutoOperation.exe*")))
                File.Copy(f, Path.Combine(root, Path.GetFileName(f)));
            // The operation log folder set here is the one start reads back; both start-up flags
            // are on.
            File.WriteAllText(Path.Combine(root, "System.settings"),
                "<settings><setting name=\"NeoName\">NEO</setting><setting name=\"OutputOperationLogFolder\">Log\\Operation</setting>" +
                "<setting name=\"OutputExecuteLogFolder\">Log\\Execute</setting><setting name=\"OutputOperationLogLevel\">Info</setting>" +
                "<setting name=\"IsStartUpScheduler\">True</setting><setting name=\"IsStartUpFileMonitor\">True</setting>" +
                "<setting name=\"LicenseKey\"></setting><setting name=\"SerialNo\"></setting></settings>");
            return root;
        }

        private static string start(string root)
        {
            // MONO_IOMAP=all lets Mono resolve the backslash paths of the settings, such as
            // Log\Operation, on a Unix file system.
            var psi = new ProcessStartInfo("mono", "NeoAutoOperation.exe") { WorkingDirectory = root, UseShellExecute = false };
            psi.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (Process p = Process.Start(psi))
            {
                // After 60 seconds a running process is killed and reported as "hung", so the
                // assertions fail instead of the test waiting forever.
                if (!p.WaitForExit(60000)) { p.Kill(); return "hung"; }
                string log = Path.Combine(root, "Log", "Operation");
                // Gives "exit code|all log text", for example "0|...<LogID>30001204</LogID>...";
                // with no log folder nothing follows the bar.
                return p.ExitCode + "|" + (Directory.Exists(log) ? string.Join("", Directory.GetFiles(log).Select(File.ReadAllText)) : "");
            }
        }

        [Fact]
        public void WithoutLicence_TheTrayEndsAtTheGate()
        {
            string root = neoRoot();
            // The temp root is deleted even when an assertion fails.
            try
            {
                string r = start(root);
                Assert.StartsWith("0|", r);
                Assert.Contains("<LogID>30001204</LogID>", r);           // no valid key registered
                Assert.DoesNotContain("<LogID>30001101</LogID>", r);     // never resident
                Assert.False(File.Exists(Path.Combine(root, "NextSchedule.xml")));
            }
            finally { Directory.Delete(root, true); }
        }

        [Fact]
        public void SecondCopy_LogsAndEndsBeforeTheGate()
        {
            string root = neoRoot();
            try
            {
                // the running copy holds the instance lock of this Neo root
                using (var held = new FileStream(Path.Combine(root, "NeoAutoOperation.lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite))
                {
                    // The stream stays open across start, so the child finds the first byte of the
                    // lock file held and must log 30001206 before reaching the licence message.
                    held.Lock(0, 1);
                    string r = start(root);
                    Assert.Contains("<LogID>30001206</LogID>", r);
                    Assert.DoesNotContain("<LogID>30001204</LogID>", r);
                }
            }
            finally { Directory.Delete(root, true); }
        }

        [Fact]
        public void Timers_HandTheCountdownAndThePassToScheduleAndFolderMonitor()
        {
            string origin = AppDomain.CurrentDomain.BaseDirectory;
            // The sandbox domain's base is its temp root, so the bin folder is passed in for
            // Timers to copy the exe from.
            string[] r = PrivanoNeoScheduleBizTests.Run<AutoOperationJobs, string[]>(j => j.Timers(origin));
            Assert.Equal("True|S1", r[0]);                                  // started: state saved, next-run list made
            Assert.Contains("-User U1 -File BOX -Mode start", r[1]);        // a tick runs the due schedule
            Assert.Equal("False|", r[2]);                                   // stopped: state saved, list emptied
            Assert.Equal("30001103,30001105,30001108,10205055", r[3]);    // folder pass handed to 094 (behind its licence)
        }
    }

    public class AutoOperationJobs : MarshalByRefObject
    {
        /// <summary>
        /// Read on each use, inside the sandbox domain, so it names that domain's temp root.
        /// </summary>
        private static string root { get { return Common.GetNeoRoot(); } }

        /// <summary>
        /// Joins the Schedule column of the next-run list's Setting rows: "S1" after the one
        /// schedule below is saved, empty when there are no rows.
        /// </summary>
        private static string nextList()
        {
            var da = new Privano.Neo.Schedule.Da.NextList();
            var ds = da.CreateNextList();
            da.Read(ds);
            return string.Join(",", ds.Tables["Setting"].Rows.Cast<System.Data.DataRow>().Select(x => x["Schedule"].ToString()));
        }

        public string[] Timers(string origin)
        {
            // Overwrites, since the root may already hold these files.
            foreach (string f in Directory.GetFiles(origin, "NeoAutoOperation.exe*"))
                File.Copy(f, Path.Combine(root, Path.GetFileName(f)), true);
            Type type = Assembly.LoadFrom(Path.Combine(root, "NeoAutoOperation.exe")).GetType("Privano.Neo.AutoOperation.frmTaskTray");
            // The form object is created without its constructor; its finalizer is suppressed
            // because none of the fields it would clean up were ever set.
            object tray = FormatterServices.GetUninitializedObject(type);
            GC.SuppressFinalize(tray);
            // Both helpers bind private instance members by name; a name that does not match gives
            // null and a NullReferenceException.
            Action<string, object> set = (n, v) => type.GetField(n, BindingFlags.Instance | BindingFlags.NonPublic).SetValue(tray, v);
            Func<string, object[], object> call = (n, a) => type.GetMethod(n, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(tray, a);
            // what the constructor sets up behind the licence gate (timers that the test ticks itself)
            set("neoLogger", new Logging());
            set("neoScheduler", new Privano.Neo.Schedule.Biz.Watch());
            set("neoFileMonitor", new Privano.Neo.FileMonitor.Biz.Watch());
            set("milliSecond", 1000);
            set("fileMonitorInterval", 10);
            set("scheduleTimer", new System.Threading.Timer(_ => { }, null, -1, -1));
            set("monitoringFileTimer", new System.Threading.Timer(_ => { }, null, -1, -1));
            set("nextScheduleWatcher", new FileSystemWatcher(root, "NextSchedule.xml"));

            // a schedule of the BOX file of user U1 (as in the scheduler's tests), and NeoAfp.exe as a script
            var setting = new Privano.Neo.Schedule.Biz.Setting();
            Directory.CreateDirectory(Path.Combine(root, "Settings", "JX"));
            File.WriteAllText(Path.Combine(root, "Settings", "JX", "U1.xml"), "<x/>");
            var e = (Privano.Neo.Schedule.Biz.Entities.SettingEntities)setting.New("JX", "U1", "BOX", string.Empty);
            e.Schedule = "S1";
            // The far-off end date keeps the schedule inside its period whenever the test runs.
            e.PeriodEnd = DateTime.Parse("9000-12-31T00:00:00");
            e.ErrorSettings = e.ErrorSettingsStart;
            e.ExecutionTime.Rows.Add("09:00", "09:00");
            setting.Save(e);
            string args = Path.Combine(root, "args.txt");
            // NeoAfp.exe is a shell script that writes its arguments to args.txt; chmod is awaited
            // so the script is executable before the tick.
            File.WriteAllText(Path.Combine(root, "NeoAfp.exe"), "#!/bin/sh\necho \"$@\" > '" + args + "'\n");
            Process.Start("chmod", "+x '" + Path.Combine(root, "NeoAfp.exe") + "'").WaitForExit();

            var watch = new Privano.Neo.Schedule.Biz.Watch();
            string[] r = new string[4];
            // Turns the scheduler on: r[0] is expected as "True|S1".
            call("SetScheduler", new object[] { true, true });
            r[0] = watch.IsActiveSchedule() + "|" + nextList();

            var da = new Privano.Neo.Schedule.Da.NextList();
            var next = da.CreateNextList();
            da.Read(next);
            // Moves the first entry's run time a minute into the past, so the tick finds it due;
            // it is written back before the tick reads it.
            next.Tables["Setting"].Rows[0]["ScheduleDateTime"] = DateTime.Now.AddMinutes(-1);
            da.Write(next);
            call("TickScheduleTimer", new object[] { null });
            // The script's arguments, or "not started" if the tick launched nothing.
            r[1] = File.Exists(args) ? File.ReadAllText(args) : "not started";

            call("SetScheduler", new object[] { false, false });
            // A next-run file of at most 3 bytes counts as an emptied list and gives "False|";
            // otherwise the remaining schedules are listed.
            r[2] = watch.IsActiveSchedule() + "|" + (new FileInfo(Path.Combine(root, "NextSchedule.xml")).Length <= 3 ? "" : nextList());

            // a watched folder of the same file, with a file arriving
            string watched = Path.Combine(root, "in");
            Directory.CreateDirectory(watched);
            var fm = new Privano.Neo.FileMonitor.Da.Setting();
            var fms = fm.CreateSetting();
            // Values go in by column position: a watched folder entry for user U1's BOX file
            // pointing at the in folder, with mode "start".
            fms.Tables[0].Rows.Add("JX", "", "U1", "BOX", "M1", true, "Folder", watched, false, "", "start", "");
            fm.Write(fms);
            // The file is written before the pass, so SetFileMonitor finds it waiting.
            File.WriteAllText(Path.Combine(watched, "a.txt"), "data");
            call("SetFileMonitor", new object[] { true, true });
            // Keeps, in log order, the IDs that start with 300011 plus 10205055, the ones the test
            // compares against.
            string log = string.Join("", Directory.GetFiles(Path.Combine(root, "Log", "Operation")).Select(File.ReadAllText));
            r[3] = string.Join(",", System.Text.RegularExpressions.Regex.Matches(log, "<LogID>(\\d+)</LogID>").Cast<System.Text.RegularExpressions.Match>()
                .Select(m => m.Groups[1].Value).Where(id => id.StartsWith("300011") || id == "10205055"));
            ((IDisposable)type.GetField("scheduleTimer", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(tray)).Dispose();
            ((IDisposable)type.GetField("monitoringFileTimer", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(tray)).Dispose();
            return r;
        }
    }
}
