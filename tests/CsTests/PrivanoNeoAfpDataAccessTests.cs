using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Privano.Neo;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Xunit;

// Under Mono the test host sometimes ends with SIGSEGV when test classes start at the same time (seen before these
// tests too): the tests of this assembly run one class at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CsTests
{
    // The flow engine (085) keeps its run state in statics and takes its root (System.settings, Data\, Log\) from the
    // folder of Privano.Neo.dll, so each test runs in an AppDomain whose base is a fresh temp folder holding the dlls
    // and the Any_Tran.exe stand-in. The flows are run by calling the flow classes directly, behind NeoAfp's licence gate.
    [Collection("Afp processes")]
    public class PrivanoNeoAfpDataAccessTests
    {
        internal static T Run<T>(Func<AfpJobs, T> job)
        {
            string root = Path.Combine(Path.GetTempPath(), "afp-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(root);
            string bin = AppDomain.CurrentDomain.BaseDirectory;
            foreach (string f in Directory.GetFiles(bin, "*.dll")) File.Copy(f, Path.Combine(root, Path.GetFileName(f)));
            foreach (string f in Directory.GetFiles(bin, "*.exe")) File.Copy(f, Path.Combine(root, Path.GetFileName(f)));
            File.WriteAllText(Path.Combine(root, "System.settings"),
                "<settings><setting name=\"OutputOperationLogFolder\">Log\\Operation</setting>" +
                "<setting name=\"OutputExecuteLogFolder\">Log\\Execute</setting>" +
                "<setting name=\"OutputOperationLogLevel\">Info</setting>" +
                "<setting name=\"LicenseKey\"></setting><setting name=\"SerialNo\"></setting></settings>");
            AppDomain domain = AppDomain.CreateDomain("afp", null, new AppDomainSetup { ApplicationBase = root });
            try
            {
                var jobs = (AfpJobs)domain.CreateInstanceAndUnwrap(typeof(AfpJobs).Assembly.FullName, typeof(AfpJobs).FullName);
                return job(jobs);
            }
            finally
            {
                // The domain is left loaded: under Mono, unloading it while a child process's exit callback is
                // still pending in it can end the test host.
                try { Directory.Delete(root, true); } catch (IOException) { }
            }
        }

        [Fact]
        public void Flow_RunsTheUserProgramThenTheConversion_AndWritesTheResults()
        {
            string[] r = Run(j => j.RunFlow("0"));
            Assert.Equal("0|True", r[0]);
            Assert.Equal("HEllo\r\n", r[1]);
            XElement recent = XElement.Parse(r[2]);
            XElement[] units = recent.Element("ApplicationFlow").Elements("ApplicationUnit").ToArray();
            Assert.Equal("F1", (string)recent.Element("ApplicationFlow").Attribute("Name"));
            Assert.Equal(new[] { "UserProgram", "AnyTran" }, units.Select(u => (string)u.Attribute("Type")).ToArray());
            Assert.Equal((string)units[0].Attribute("OutputDataFileName"), (string)units[1].Attribute("InputDataFileName"));
            // the live status file holds a start and an end row for each step
            Assert.Equal(new[] { "Executing", "Ended", "Executing", "Ended" }, XElement.Parse(r[3]).Elements("Application").Select(a => (string)a.Element("State")).ToArray());
        }

        [Fact]
        public void Flow_UserProgramExitCodeOutsideTheSuccessPattern_StopsTheFlow()
        {
            // the map line has no '=', so the user program (the stand-in) ends with 1; the success pattern is 0.
            // A failed forward unit gives the flow UserProgramTimeout.
            string[] r = Run(j => j.RunFlow("1"));
            Assert.Equal((int)Common.ReturnCode.UserProgramTimeout + "|False", r[0]);
            Assert.Equal(string.Empty, r[1]);
            XElement[] units = XElement.Parse(r[2]).Element("ApplicationFlow").Elements("ApplicationUnit").ToArray();
            Assert.Single(units);
            Assert.Equal("1", (string)units[0].Attribute("ExitCode"));
        }

        [Fact]
        public void Flow_AbortRequested_RunsNoStepAndReturnsCancelled()
        {
            string[] r = Run(j => j.RunFlow("0", true));
            Assert.Equal((int)ApplicationFlowReturnCodes.Cancelled + "|True", r[0]);
            Assert.Empty(XElement.Parse(r[2]).Element("ApplicationFlow").Elements("ApplicationUnit"));
        }

        [Fact]
        public void ReceiveInformation_KeepsEachReceivedFilesStateInTheUsersFile()
        {
            // a received file starts as Received (the schema's default) and counts as in process until Processed
            Assert.Equal("1|r1.dat=Processed,r2.dat=Received|0", Run(j => j.ReceiveStates()));
        }

        [Fact]
        public void AfpDa_Write_WithoutLicence_IsRefused()
        {
            Assert.Equal("LicenseViolationException|False", Run(j => j.WriteFlowWithoutLicence()));
        }

        [Fact]
        public void Flow_UserProgramThatCannotStart_WithTheFaultBranchOff_StopsTheFlow()
        {
            string[] r = Run(j => j.RunFlow("0", unstartable: true));
            Assert.EndsWith("|False", r[0]);
            Assert.Single(XElement.Parse(r[2]).Element("ApplicationFlow").Elements("ApplicationUnit"));
        }

        [Fact]
        public void Flow_FaultProgramThatCannotStart_IsRecordedAsAFailure()
        {
            // the user program fails (exit 1) and its fault program's path names no file: the fault program's
            // stored exit code stays 0 (as a user program's does) and the execute log records no "branch program
            // ended normally" (20201048)
            Assert.Equal("0|False", Run(j => j.FaultProgramThatCannotStart()));
        }

        [Fact]
        public void Flow_ZgnSendWhoseInputFileIsMissing_RecordsExitCodeFive()
        {
            // the pre-check fails, the client never runs; the step's row holds the code the flow ends with
            Assert.Equal("5|5", Run(j => j.ZgnSendWithoutInputFile()));
        }

        [Fact]
        public void RecentResult_BoxReceiveForInterleavedFlows_WritesEverySendWithItsNextStep()
        {
            // three received files go to flows A, B, A; A's first file is read by a user program, its second is
            // decompressed; the JX client handed over no protocol information
            Assert.Equal("A:JxcTran r0.dat,UserProgram r0.dat,JxcTran r2.dat,DeCompress r2.dat B:JxcTran r1.dat,DeCompress r1.dat",
                Run(j => j.WriteBoxReceiveResults()));
        }

        [Fact]
        public void ResultStatus_TwoDigitExitCode_IsReadBackWhole()
        {
            Assert.Equal((int)Common.ReturnCode.UserProgramTimeout, Run(j => j.ReadBackExitCode((int)Common.ReturnCode.UserProgramTimeout)));
        }
    }

    // Runs inside the sandbox domain.
    public partial class AfpJobs : MarshalByRefObject
    {
        /// <summary>フロー F1：前処理プログラム（Any_Tran.exe を利用者プログラムとして h→H）、前変換（e→E）。</summary>
        public string[] RunFlow(string userProgramSuccess, bool abort = false, bool unstartable = false, string faultProgram = null)
        {
            string root = Common.GetNeoRoot();
            string input = Path.Combine(root, "in.txt");
            File.WriteAllText(input, "hello\n");
            string map1 = Path.Combine(root, "m1.txt"), map2 = Path.Combine(root, "m2.txt");
            File.WriteAllText(map1, userProgramSuccess == "0" ? "h=H\n" : "broken\n");
            File.WriteAllText(map2, "e=E\n");

            StaticData.SetRelationId();   // as NeoAfp's Processor does first
            ApplicationFlow af = new AfpDa().Create("F1");
            af.Sequence.InputDataFileName = input;
            StaticData.ApplicationFlowName = "F1";
            StaticData.ExecutionType = ApplicationFlowExecutionTypes.NoTransmission;
            foreach (ApplicationUnit unit in af.Sequence.Applications) unit.IsActive = false;
            var up = (UserProgram)af.Sequence.Applications[0];
            up.IsActive = true;
            up.ProgramPath = Path.Combine(root, "Any_Tran.exe");
            up.ProgramArguments = new[] { map1, string.Empty, string.Empty, Path.Combine(root, "up.log") };
            up.IndexOfInput = 2;
            up.IndexOfOutput = 3;
            var any = (Any)af.Sequence.Applications[1];
            any.IsActive = true;
            any.SettingPath = map2;
            if (abort) StaticData.RequestAbort();   // Ctrl+C in NeoAfp
            if (unstartable)   // a program file that cannot be started, with the fault branch switched off
            {
                up.ProgramPath = map2;
                up.IsFaultActionActive = false;
            }
            if (faultProgram != null) up.FaultAction.ProgramPath = faultProgram;
            af.Execute();
            using (var recent = new RecentResult()) recent.Write();

            string output = af.EndedNormally ? DataFiles.GetOutputDataFileName() : null;
            string afp = Path.Combine(root, "Data", "Afp");
            return new[] {
                af.ReturnCode + "|" + af.EndedNormally,
                output != null && File.Exists(output) ? File.ReadAllText(output, System.Text.Encoding.GetEncoding("Shift_JIS")) : string.Empty,
                File.ReadAllText(Path.Combine(afp, "RecentResult.xml")),
                read(Path.Combine(afp, "RealTimeInformation.xml")) };
        }

        /// <summary>フロー F1 の利用者プログラムが失敗し（終了コード 1）、無いファイルを指す異常時プログラムが起動されます。
        /// 異常時プログラムの記録された終了コード|分岐プログラムの正常終了（20201048）が記録されたか。</summary>
        public string FaultProgramThatCannotStart()
        {
            string[] r = RunFlow("1", faultProgram: Path.Combine(Common.GetNeoRoot(), "none.exe"));
            XElement fault = XElement.Parse(r[2]).Element("ApplicationFlow").Element("ApplicationUnit").Element("FaultAction");
            return (string)fault.Attribute("ProgramExitCode") + "|" + Logged("分岐プログラムが正常に終了しました");
        }

        /// <summary>フロー F3：ZGN 利用者 u1 のファイル f1 を、無い入力ファイルから送信します。フローの戻りコード|結果の ExitCode。</summary>
        public string ZgnSendWithoutInputFile()
        {
            string root = Common.GetNeoRoot();
            new ZgnJobs().MakeUser("u1", "f1", Path.Combine(root, "s.dat"), Path.Combine(root, "r.dat"), false, false);
            StaticData.SetRelationId();
            ApplicationFlow af = new AfpDa().Create("F3");
            af.Sequence.CreateApplications(typeof(Zgn));
            af.Sequence.InputDataFileName = Path.Combine(root, "none.txt");
            StaticData.ApplicationFlowName = "F3";
            StaticData.ExecutionType = ApplicationFlowExecutionTypes.Send;
            foreach (ApplicationUnit unit in af.Sequence.Applications) unit.IsActive = false;
            var zgn = (Zgn)af.Sequence.Applications[2];
            zgn.IsActive = true;
            zgn.User = "u1";
            zgn.File = "f1";
            zgn.SendOrReceive = "Send";
            af.Execute();
            using (var recent = new RecentResult()) recent.Write();
            XElement row = XElement.Load(Path.Combine(root, "Data", "Afp", "RecentResult.xml")).Element("ApplicationFlow").Elements("ApplicationUnit").Single();
            return af.ReturnCode + "|" + (string)row.Attribute("ExitCode");
        }

        public string ReceiveStates()
        {
            var ri = new ReceiveInformationDa("JX");
            var ds = new System.Data.DataSet();
            ri.Create(ds);
            ri.SetReceived(ds, "u1", "F", "Receive", "fmt", "type", string.Empty, "r1.dat");
            ri.SetReceived(ds, "u1", "F", "Receive", "fmt", "type", string.Empty, "r2.dat");
            ri.SetProcessed(ds, "r1.dat");
            ri.Write(ds, "u1");
            var back = new System.Data.DataSet();
            ri.Read(back, "u1");
            string processing = ri.CountProcessing(back).ToString();
            string states = string.Join(",", back.Tables[0].Rows.Cast<System.Data.DataRow>().Select(r => r["ReceiveDataFileName"] + "=" + r["State"]));
            ri.SetProcessed(back, "r2.dat");
            return processing + "|" + states + "|" + ri.CountProcessing(back);
        }

        public string WriteFlowWithoutLicence()
        {
            var da = new AfpDa();
            ApplicationFlow af = da.Create("F2");
            try
            {
                da.Write(af);
                return "written";
            }
            catch (LicenseViolationException ex)
            {
                return ex.GetType().Name + "|" + File.Exists(Path.Combine(Common.GetNeoRoot(), "Settings", "Afp", "F2.xml"));
            }
        }

        public string WriteBoxReceiveResults()
        {
            StaticData.ApplicationFlowName = "ApplicationFlows";
            ResultExecution.Box = true;
            using (var recent = new RecentResult())
            {
                foreach (string file in new[] { "r0.dat", "r1.dat", "r2.dat" })
                {
                    var com = new ResultCom { Flow = "ApplicationFlows", Protocol = "JXC", SendOrReceive = "Receive", DataFileName = file };
                    recent.ResultAppendCom(com, new ResultComFault(), new ResultComNoReceiveFile(), new ResultComProtocol());
                }
                recent.ResultAppendUserProgram(new ResultUserProgram { Flow = "A", Index = Result.IndexType.BackwardUserProgram, InputDataFileName = "r0.dat" }, new ResultUserProgramFault());
                recent.ResultAppendDeCompress(new ResultDeCompress { Flow = "B", InputDataFileName = "r1.dat" });
                recent.ResultAppendDeCompress(new ResultDeCompress { Flow = "A", InputDataFileName = "r2.dat" });
                recent.Write();
            }
            XElement result = XElement.Load(Path.Combine(Common.GetNeoRoot(), "Data", "Afp", "RecentResult.xml"));
            return string.Join(" ", result.Elements("ApplicationFlow").Select(f => f.Attribute("Name").Value + ":" + string.Join(",",
                f.Elements("ApplicationUnit").Select(u => u.Attribute("Type").Value + " " + ((string)u.Attribute("DataFileName") ?? u.Attribute("InputDataFileName").Value)))));
        }

        public int ReadBackExitCode(int exitCode)
        {
            StaticData.SetRelationId();
            StaticData.ApplicationFlowName = "F1";
            using (var status = new ResultStatus())
            {
                status.Write("F1", "u1", "F", exitCode);
                return status.GetExitCode(status.Read("F1"));
            }
        }
    }
}
