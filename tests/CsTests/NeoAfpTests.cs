using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Privano.Neo;
using Privano.Neo.Afp;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Xunit;
using Results = Privano.Neo.Afp.Results;

namespace CsTests
{
    // NeoAfp.exe (083): the licence gate refuses first, as written (no key ships); the rest of Processor.Main's chain
    // (options, settings checks, ControlBiz in frmExecution with Exclusive's callbacks) is tried behind it by calling
    // the same classes in the sandbox domain of PrivanoNeoAfpDataAccessTests.
    [Collection("Afp processes")]
    public class NeoAfpTests
    {
        [Fact]
        public void NeoAfpExe_WithoutLicence_RunsNothing_AndEndsWithTheLicenceCode()
        {
            string root = AfpJobs.MakeRoot();
            try
            {
                var start = new ProcessStartInfo("mono", "NeoAfp.exe -Flow F1 -Starter command")
                {
                    WorkingDirectory = root, UseShellExecute = false, RedirectStandardOutput = true
                };
                start.EnvironmentVariables["MONO_IOMAP"] = "all";
                using (Process p = Process.Start(start))
                {
                    string output = p.StandardOutput.ReadToEnd();
                    Assert.True(p.WaitForExit(60000));
                    Assert.Equal((int)ReturnCode.NoExecutionLicenseError, p.ExitCode);
                    Assert.Contains("[20201006]", output);
                }
                // the licence refusal comes before the options: no flow ran, nothing was written under Data\Afp
                Assert.False(File.Exists(Path.Combine(root, "Data", "Afp", "RecentResult.xml")));
            }
            finally { try { Directory.Delete(root, true); } catch (IOException) { } }
        }

        [Fact]
        public void Options_AreCheckedAsProcessorDoes()
        {
            Assert.Equal(new[] {
                    "Ok|Command|Start",                     // -Flow alone; defaults filled after the checks
                    "Help|text",                            // -? prints the embedded help
                    "Param|[20201506]",                     // -Flow with -User
                    "Option|[20201501]",                    // neither -Flow nor -User/-File
                    "Param|[20201520]",                     // an option without its value
                    "Option|[20201510]",                    // an unknown option
                    "Param|[20201522]",                     // state mode with exclusive control
                    "Ok|box" },                             // -File BOX is the box word
                PrivanoNeoAfpDataAccessTests.Run(j => j.NeoAfpOptions(
                    new[] { "-Flow", "F1" },
                    new[] { "-?" },
                    new[] { "-Flow", "F1", "-User", "u" },
                    new[] { "-Mode", "start" },
                    new[] { "-Flow" },
                    new[] { "-Bogus", "1" },
                    new[] { "-Flow", "F1", "-Mode", "state", "-ExclusiveControl", "wait" },
                    new[] { "-User", "u", "-File", "BOX" })));
        }

        [Fact]
        public void Validation_MissingFlowOrUserFile_IsASettingsError()
        {
            Assert.Equal(new[] { "NoSetting|[10202151]", "NoSetting|[10202152]" },
                PrivanoNeoAfpDataAccessTests.Run(j => new[] {
                    j.NeoAfpRun("-Flow", "NoSuch"),
                    j.NeoAfpRun("-User", "nobody", "-File", "f1") }));
        }

        [Fact]
        public void TransferFlow_NeedsItsJxUsersSettings_AndThenStopsAtTheLicence()
        {
            Assert.Equal("Validation|[20201564]|5", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoAfpTransfer()));
        }

        [Fact]
        public void Flow_RunsBehindTheLicence_InTheExecutionWindowsHeadlessMode()
        {
            string[] r = PrivanoNeoAfpDataAccessTests.Run(j => j.NeoAfpRun("-Flow", "F1", "-Starter", "command").Split('|'));
            Assert.Equal("0", r[0]);                // frmExecution.ReturnCode, NeoAfp's exit code
            Assert.Equal("HEllo\r\n", r[1]);        // the user program's output converted by AnyTran
            Assert.Equal("False", r[2]);            // Exclusive's list is gone once the run unloaded
            Assert.Equal("F1", r[3]);               // Data\Afp\RecentResult.xml names the flow
        }

        // Three runs with -InFile / -OutFile / -InfoFile / -IsOutputHistory On: RecentResult.xml's Execution header holds the
        // run's values (the -InfoFile copy too), and each run adds its Execution to History\Afp\ResultHistory.xml.
        [Fact]
        public void ThreeRuns_FillTheRecentResultHeader_AndAddOneHistoryEntryEach()
        {
            string[] r = PrivanoNeoAfpDataAccessTests.Run(j => j.NeoAfpRunsWithHistory(3));
            Assert.Equal("0,0,0", r[0]);
            XElement recent = XElement.Parse(r[1]);
            Assert.Equal("F1", (string)recent.Attribute("Name"));
            Assert.Equal(r[4], (string)recent.Attribute("InputDataFileName"));
            Assert.Equal(r[5], (string)recent.Attribute("OutputDataFileName"));
            Assert.NotEqual(string.Empty, (string)recent.Attribute("Type"));
            Assert.True(string.CompareOrdinal((string)recent.Attribute("StartDateTime"), (string)recent.Attribute("EndDateTime")) <= 0);
            Assert.NotEqual(string.Empty, (string)recent.Attribute("StartDateTime"));
            Assert.Equal(r[1], r[2]);
            Assert.Equal(2, recent.Element("ApplicationFlow").Elements("ApplicationUnit").Count());
            XElement[] history = XElement.Parse(r[3]).Elements("Execution").ToArray();
            Assert.Equal(3, history.Length);
            Assert.Equal(3, history.Select(e => (string)e.Attribute("RelationID")).Distinct().Count());
            Assert.Equal((string)recent.Attribute("RelationID"), (string)history[2].Attribute("RelationID"));
        }

        [Fact]
        public void ExitCode_ReportFailuresAddTheirHundreds()
        {
            // Processor.setExitCode: 0 means that output failed (recent 100, history 200, copy 300, history + copy 400)
            var setExitCode = typeof(Exclusive).Assembly.GetType("Privano.Neo.Afp.Processor")
                .GetMethod("setExitCode", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static);
            int saved = Environment.ExitCode;
            try
            {
                Environment.ExitCode = 2;
                Assert.Equal(new[] { 102, 402, 202, 302, 2 }, new[] {
                    (int)setExitCode.Invoke(null, new object[] { 0, 0, 0 }),
                    (int)setExitCode.Invoke(null, new object[] { 1, 0, 0 }),
                    (int)setExitCode.Invoke(null, new object[] { 1, 0, 1 }),
                    (int)setExitCode.Invoke(null, new object[] { 1, 1, 0 }),
                    (int)setExitCode.Invoke(null, new object[] { 1, 1, 1 }) });
            }
            finally { Environment.ExitCode = saved; }
        }

        [Fact]
        public void Exclusion_AnOlderLiveRunAhead_MakesThisRunWait_AStaleOneIsDropped()
        {
            Assert.Equal("True|False|1|False", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoAfpExclusion()));
        }

        [Fact]
        public void Exclusion_ControlFileWithoutItsList_FailsEachStep_AndFreesTheMutex()
        {
            Assert.Equal("True|True|True", PrivanoNeoAfpDataAccessTests.Run(j => j.NeoAfpExclusionUnreadable()));
        }
    }

    public partial class AfpJobs
    {
        /// <summary>A Neo root in a temp folder: the test's dlls and exes and a System.settings without a licence key.</summary>
        public static string MakeRoot()
        {
            string root = Path.Combine(Path.GetTempPath(), "afp-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(root);
            string bin = AppDomain.CurrentDomain.BaseDirectory;
            foreach (string f in Directory.GetFiles(bin, "*.dll").Concat(Directory.GetFiles(bin, "*.exe")))
                File.Copy(f, Path.Combine(root, Path.GetFileName(f)));
            File.WriteAllText(Path.Combine(root, "System.settings"),
                "<settings><setting name=\"OutputOperationLogFolder\">Log\\Operation</setting>" +
                "<setting name=\"OutputExecuteLogFolder\">Log\\Execute</setting>" +
                "<setting name=\"OutputOperationLogLevel\">Info</setting>" +
                "<setting name=\"LicenseKey\"></setting><setting name=\"SerialNo\"></setting></settings>");
            return root;
        }

        internal static void clearOptions()
        {
            StaticData.ApplicationFlowName = StaticData.User = StaticData.File = StaticData.Protocol = StaticData.SendOrReceive = string.Empty;
            StaticData.ReceiveType = StaticData.Mode = StaticData.Starter = StaticData.ExclusiveControl = StaticData.MessageId = string.Empty;
        }

        public string[] NeoAfpOptions(params string[][] cases)
        {
            return cases.Select(args =>
            {
                clearOptions();
                StaticData.SetRelationId();
                var param = new Parameters(args);
                param.Check();
                if (param.Result == Results.Help) return "Help|" + (param.Help().Contains("-Flow") ? "text" : string.Empty);
                if (param.Result != Results.Ok)
                {
                    string first = StaticData.GetFirstMessageOnRelationId();
                    return param.Result + "|" + (first.Length > 10 ? first.Substring(0, 10) : first);
                }
                if (StaticData.ApplicationFlowName.Length == 0) return "Ok|" + StaticData.File;
                StaticData.SetDefaultValues();
                return "Ok|" + StaticData.Starter + "|" + StaticData.Mode;
            }).ToArray();
        }

        /// <summary>フロー F1：利用者プログラム（Any_Tran.exe を利用者プログラムとして h→H）、変換（AnyConnector、e→E）。設定は置かれたもの（保存はライセンスの後ろ）。</summary>
        public static void WriteFlow(string name)
        {
            WriteFlow(BuildFlow(name));
        }

        public static void WriteFlow(ApplicationFlow af)
        {
            string dir = Path.Combine(Common.GetNeoRoot(), "Settings", "Afp");
            Directory.CreateDirectory(dir);
            Privano.Neo.Base.DataAccesses.DataAccess.Write(typeof(ApplicationFlow), af, Path.Combine(dir, af.Name + ".xml"), AfpDa.GetNamespaces());
        }

        public static ApplicationFlow BuildFlow(string name)
        {
            string root = Common.GetNeoRoot();
            File.WriteAllText(Path.Combine(root, "in.txt"), "hello\n");
            string map = Path.Combine(root, "m1.txt"), map2 = Path.Combine(root, "m2.txt");
            File.WriteAllText(map, "h=H\n");
            File.WriteAllText(map2, "e=E\n");
            var da = new AfpDa();
            ApplicationFlow af = da.Create(name);
            af.Sequence.InputDataFileName = Path.Combine(root, "in.txt");
            foreach (ApplicationUnit unit in af.Sequence.Applications) unit.IsActive = false;
            var up = (UserProgram)af.Sequence.Applications[0];
            up.IsActive = true;
            up.ProgramPath = Path.Combine(root, "Any_Tran.exe");
            up.ProgramArguments = new[] { map, string.Empty, string.Empty, Path.Combine(root, "up.log") };
            up.IndexOfInput = 2;
            up.IndexOfOutput = 3;
            var any = (Any)af.Sequence.Applications[1];
            any.IsActive = true;
            any.SettingPath = map2;
            return af;
        }

        /// <summary>True when the operation log (Log\ under the Neo root) holds the message id.</summary>
        public static bool Logged(string id)
        {
            string log = Path.Combine(Common.GetNeoRoot(), "Log");
            return Directory.Exists(log) && Directory.GetFiles(log, "*", SearchOption.AllDirectories).Any(f => File.ReadAllText(f).Contains(id));
        }

        /// <summary>Flow F2 sends file f1 of JX user u1 (a transfer step through NeoJxClient.exe): without the user's settings
        /// file the checks refuse it; with one, the run reads the JX users, which stay refused without a licence.</summary>
        public string NeoAfpTransfer()
        {
            string root = Common.GetNeoRoot();
            ApplicationFlow af = BuildFlow("F2");
            var com = (Jxc)af.Sequence.Applications[2];
            com.IsActive = true;
            com.User = "u1";
            com.File = "f1";
            WriteFlow(af);
            string missing = NeoAfpRun("-Flow", "F2").Split('|')[0] + (Logged("20201564") ? "|[20201564]" : "|");
            Directory.CreateDirectory(Path.Combine(root, "Settings", "JX"));
            File.WriteAllText(Path.Combine(root, "Settings", "JX", "u1.xml"),
                "<Config><UserType><Protcol>JXC</Protcol></UserType><FileType><JXCFileTypeSend><File>f1</File><SendOrReceive>Send</SendOrReceive></JXCFileTypeSend></FileType></Config>");
            string run = NeoAfpRun("-Flow", "F2");
            return missing + "|" + run.Split('|')[0];
        }

        /// <summary>Processor.Main after the licence: options, file system, settings checks, defaults, ControlBiz in frmExecution.</summary>
        public string NeoAfpRun(params string[] args)
        {
            string refused = PrepareRun(args);
            if (refused != null) return refused;

            var exclusive = new Exclusive("Ctest" + Guid.NewGuid().ToString("N"));
            var control = new ControlBiz(ApplicationFlowTypes.None, StaticData.ApplicationFlow);
            using (var execution = new Privano.Neo.Afp.UI.frmExecution(control, ApplicationFlowTypes.None))
            {
                execution.SetIsWaitingCallback(exclusive.IsWaiting);
                execution.SetLoadCallback(exclusive.Load);
                execution.SetUnloadCallback(exclusive.Unload);
                execution.DoWorkWithoutView();
                string root = Common.GetNeoRoot();
                var output = Path.Combine(root, "Data", "Afp", "RecentResult.xml");
                string recent = File.Exists(output) ? (string)System.Xml.Linq.XElement.Load(output).Element("ApplicationFlow").Attribute("Name") : string.Empty;
                string outFile = DataFiles.GetOutputDataFileName();
                return string.Join("|", execution.ReturnCode,
                    outFile != null && File.Exists(outFile) ? File.ReadAllText(outFile, System.Text.Encoding.GetEncoding("Shift_JIS")) : string.Empty,
                    File.Exists(Path.Combine(root, "Data", "Afp", "MultipleStartingControl.xml")), recent);
            }
        }

        /// <summary>Flow F1 run count times with -InFile, -OutFile, -InfoFile and -IsOutputHistory On, in a Neo root whose
        /// History\Afp exists (Neo.exe makes the folder tree at its start): exit codes, RecentResult.xml, the -InfoFile copy,
        /// ResultHistory.xml, the input and output data files.</summary>
        public string[] NeoAfpRunsWithHistory(int count)
        {
            string root = Common.GetNeoRoot();
            Directory.CreateDirectory(Path.Combine(root, "History", "Afp"));
            string input = Path.Combine(root, "in2.txt"), output = Path.Combine(root, "out.txt"), info = Path.Combine(root, "info.xml");
            File.WriteAllText(input, "hello\n");
            string codes = string.Join(",", Enumerable.Range(0, count).Select(i => NeoAfpRun("-Flow", "F1", "-Starter", "command",
                "-InFile", input, "-OutFile", output, "-InfoFile", info, "-IsOutputHistory", "On").Split('|')[0]));
            return new[] { codes, File.ReadAllText(Path.Combine(root, "Data", "Afp", "RecentResult.xml")), File.ReadAllText(info),
                File.ReadAllText(Path.Combine(root, "History", "Afp", "ResultHistory.xml")), input, output };
        }

        /// <summary>Processor.Main up to the run: flow F1 in place, options, file system, settings checks, defaults. Null when ready.</summary>
        public static string PrepareRun(params string[] args)
        {
            if (!File.Exists(Path.Combine(Common.GetNeoRoot(), "Settings", "Afp", "F1.xml"))) WriteFlow("F1");
            ResultExecution.Clear();   // each NeoAfp process starts with no results
            clearOptions();
            StaticData.SetRelationId();
            var param = new Parameters(args);
            param.Check();
            if (param.Result != Results.Ok) return "Param|" + StaticData.GetFirstMessageOnRelationId();
            Privano.Neo.Afp.DataAccess.Utility.PrepareFileSystem();
            var valid = new Validation(param);
            if (StaticData.ApplicationFlowName.Length == 0) valid.CheckSpecifiedUser(); else valid.CheckSpecifiedFlow();
            if (valid.Result != Results.Ok) return valid.Result + "|" + StaticData.GetFirstMessageOnRelationId().Substring(0, 10);
            StaticData.SetDefaultValues();
            return null;
        }

        /// <summary>Exclusive's start-order list: a live process of this name started earlier comes first (this run waits);
        /// once it is gone its row is dropped and this run goes; the last Unload removes the list.</summary>
        public string NeoAfpExclusion()
        {
            Process me = Process.GetCurrentProcess();
            string root = Common.GetNeoRoot();
            Directory.CreateDirectory(Path.Combine(root, "Data", "Afp"));
            string list = Path.Combine(root, "Data", "Afp", "MultipleStartingControl.xml");
            // the other run: a process that bears this process's name (a copy of sleep)
            string other = Path.Combine(root, me.ProcessName);
            File.Copy("/bin/sleep", other);
            Process.Start("chmod", "+x \"" + other + "\"").WaitForExit();
            using (Process older = Process.Start(other, "60"))
            {
                var exclusive = new Exclusive("Ctest" + Guid.NewGuid().ToString("N"));
                exclusive.Load();
                var ds = new System.Data.DataSet();
                ds.ReadXml(list);
                System.Data.DataRow row = ds.Tables[0].NewRow();
                row["StartingDateTime"] = DateTime.Now.ToUniversalTime().AddMinutes(-1);
                row["Id"] = older.Id;
                row["Name"] = me.ProcessName;
                row["Path"] = other;
                ds.Tables[0].Rows.Add(row);
                ds.WriteXml(list, System.Data.XmlWriteMode.WriteSchema);

                bool waiting = exclusive.IsWaiting();
                older.Kill();
                older.WaitForExit();
                bool stillWaiting = exclusive.IsWaiting();
                var after = new System.Data.DataSet();
                after.ReadXml(list);
                exclusive.Unload();
                return string.Join("|", waiting, stillWaiting, after.Tables[0].Rows.Count, File.Exists(list));
            }
        }

        /// <summary>A control file that holds no list: Load, IsWaiting and Unload each fail, and after each another
        /// thread (another copy) can take the mutex.</summary>
        public string NeoAfpExclusionUnreadable()
        {
            string root = Common.GetNeoRoot();
            Directory.CreateDirectory(Path.Combine(root, "Data", "Afp"));
            File.WriteAllText(Path.Combine(root, "Data", "Afp", "MultipleStartingControl.xml"), "<EC />");
            string name = "Ctest" + Guid.NewGuid().ToString("N");
            var exclusive = new Exclusive(name);
            Func<Action, string> failsAndFrees = step =>
            {
                try { step(); return "ran"; } catch (ApplicationFlowException) { }
                bool free = false;
                var other = new System.Threading.Thread(() =>
                {
                    using (var m = new System.Threading.Mutex(false, @"Global\" + name))
                        if (free = m.WaitOne(0)) m.ReleaseMutex();
                });
                other.Start();
                other.Join();
                return free.ToString();
            };
            return string.Join("|", failsAndFrees(exclusive.Load), failsAndFrees(() => exclusive.IsWaiting()), failsAndFrees(exclusive.Unload));
        }
    }
}
