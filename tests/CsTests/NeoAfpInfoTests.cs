/*
 * Drives NeoAfpInfo's status, log, allcancelled and supportzip modes and its exit codes through
 * the AfpJobs helpers below. Each helper runs inside PrivanoNeoAfpDataAccessTests.Run, which
 * returns the helper's strings. Info is the core: it calls the exe's Main by reflection and
 * returns the exit code and console text. The other helpers first prepare a flow run, a
 * receive-information file or a support folder, then call Info and read back what it wrote.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using Privano.Neo;
using Xunit;

namespace CsTests
{
    // NeoAfpInfo.exe (086) run through its own Main in the sandbox domain of the flow-engine tests (its root is the
    // folder of Privano.Neo.dll). Exit codes: 0 done or help, 3 parameter error, 7 failure (092's ReturnCodes).
    [Collection("Afp processes")]
    public class NeoAfpInfoTests
    {
        /// <summary>
        /// Child elements of the XML's root element, in document order.
        /// </summary>
        private static XElement[] rows(string xml) { return XElement.Parse(xml).Elements().ToArray(); }

        [Fact]
        public void Status_CopiesTheLiveStatusFileOfTheLastRun()
        {
            string[] r = PrivanoNeoAfpDataAccessTests.Run(j => j.RunFlowThenInfo("-Mode", "status", "-StatusFile", "{root}/out/status.xml"));
            Assert.Equal("0", r[0]);
            // r[3] is the fourth value of RunFlow and r[4] is the text of out/status.xml, which is
            // empty when the file is missing; the status mode's copy must equal it exactly.
            Assert.Equal(r[3], r[4]);
        }

        [Fact]
        public void Log_WritesTheExecuteLogEntriesOfTheLastRunsRelationId()
        {
            string[] r = PrivanoNeoAfpDataAccessTests.Run(j => j.RunFlowThenInfo("-Mode", "log", "-OperationFile", "{root}/out/op.xml", "-ExecuteFile", "{root}/out/ex.xml"));
            Assert.Equal("0", r[0]);
            // The relation id comes from the first Application element in r[3]. Each element of
            // ex.xml (r[5]) has to mention it, so every logged entry belongs to the run just made.
            string relation = (string)XElement.Parse(r[3]).Elements("Application").First().Element("RelationID");
            XElement[] executes = rows(r[5]);
            Assert.NotEmpty(executes);
            Assert.All(executes, e => Assert.Contains(relation, e.ToString()));
        }

        [Fact]
        public void AllCancelled_CancelsWhatIsNotProcessed()
        {
            string[] r = PrivanoNeoAfpDataAccessTests.Run(j => j.CancelAll());
            Assert.Equal("0", r[0]);
            // Only b.txt, already Processed, keeps its state; a.txt (Ready) and c.txt (Sent) are
            // set to Cancelled, listed in document order.
            Assert.Equal("a.txt=Cancelled|b.txt=Processed|c.txt=Cancelled", r[1]);
        }

        [Fact]
        public void SupportZip_WritesTheZipWithTheMachineInformation()
        {
            // 106 GetData adds Log, Settings, Data\JX, System.settings, Data\ZGN, the machine information (where kernel32
            // GetVersionEx and WMI are missing, what .NET gives), the user information, the event logs and its own list.
            string[] r = PrivanoNeoAfpDataAccessTests.Run(j => j.SupportZip());
            Assert.Equal("0", r[0]);
            // r[1] holds the zip's entry full names joined by '|', so these checks match whole
            // names at the zip's root; r[2] is the text of machine_info.txt.
            Assert.Contains("System.settings", r[1].Split('|'));
            Assert.Contains("machine_info.txt", r[1].Split('|'));
            Assert.Contains("log.txt", r[1].Split('|'));
            Assert.Contains("メモリ[KB]：", r[2]);
        }

        [Fact]
        public void ExitCodes_HelpParameterAndFailure()
        {
            Assert.Equal("0", PrivanoNeoAfpDataAccessTests.Run(j => j.Info("-?"))[0]);
            Assert.Equal("3", PrivanoNeoAfpDataAccessTests.Run(j => j.Info("-Mode", "bogus"))[0]);
            // no run yet: there is no status file to copy
            Assert.Equal("7", PrivanoNeoAfpDataAccessTests.Run(j => j.Info("-Mode", "status", "-StatusFile", "{root}/out/status.xml"))[0]);
        }
    }

    public partial class AfpJobs
    {
        /// <summary>NeoAfpInfo.exe の Main を呼び、終了コードとコンソール出力を返します（{root} は NEO の設置フォルダ）。</summary>
        public string[] Info(params string[] args)
        {
            string root = Common.GetNeoRoot();
            args = args.Select(a => a.Replace("{root}", root)).ToArray();
            // Main's result is read from Environment.ExitCode, so it is reset first; without this,
            // a code left by an earlier Info call would be returned whenever Main leaves it unset.
            Environment.ExitCode = 0;
            TextWriter console = Console.Out;
            var output = new StringWriter();
            // Console text goes to a StringWriter for the call, and Console.Out is put back in
            // finally, even when Main throws through Invoke.
            Console.SetOut(output);
            try
            {
                Assembly exe = Assembly.LoadFrom(Path.Combine(root, "NeoAfpInfo.exe"));
                exe.GetType("Privano.Neo.Afp.Info.Program").GetMethod("Main", BindingFlags.Static | BindingFlags.NonPublic).Invoke(null, new object[] { args });
            }
            finally
            {
                Console.SetOut(console);
            }
            return new[] { Environment.ExitCode.ToString(), output.ToString() };
        }

        private static string read(string path) { return File.Exists(path) ? File.ReadAllText(path) : string.Empty; }

        public string[] RunFlowThenInfo(params string[] args)
        {
            // RunFlow("0") runs the flow first, so the info modes find a last run to report on.
            string[] flow = RunFlow("0");
            // an operation-log entry of the same run (relation id)
            Privano.Neo.Afp.DataAccess.StaticData.PutInfo("20201652", "F1");
            string[] info = Info(args);
            string root = Common.GetNeoRoot();
            // Order: Info's exit code and console text, RunFlow's first and fourth values, then
            // out/status.xml, out/ex.xml and out/op.xml as text.
            return new[] { info[0], info[1], flow[0], flow[3],
                read(Path.Combine(root, "out", "status.xml")), read(Path.Combine(root, "out", "ex.xml")), read(Path.Combine(root, "out", "op.xml")) };
        }

        public string[] CancelAll()
        {
            string dir = Path.Combine(Common.GetNeoRoot(), "Data", "JX");
            Directory.CreateDirectory(dir);
            // the user must have JX settings (Settings\JX\u1.xml)
            Directory.CreateDirectory(Path.Combine(Common.GetNeoRoot(), "Settings", "JX"));
            File.WriteAllText(Path.Combine(Common.GetNeoRoot(), "Settings", "JX", "u1.xml"), "<UserInfo />");
            new XDocument(new XElement("ReceiveInformation",
                new[] { "a.txt|Ready", "b.txt|Processed", "c.txt|Sent" }.Select(x => new XElement("Document",
                    new XElement("User", "u1"), new XElement("File", x.Split('|')[0]), new XElement("SendOrReceive", "Send"),
                    new XElement("ReceiveDataFileName", "r.dat"), new XElement("DecompressedDataFileName", "d.dat"),
                    new XElement("State", x.Split('|')[1]), new XElement("Id", "1"), new XElement("DateTime", "2024/05/01 10:00:00")))))
                .Save(Path.Combine(dir, "u1.xml"));
            // Runs allcancelled for u1 over JXC, then reloads u1.xml to see the states the mode
            // wrote.
            string[] info = Info("-Mode", "allcancelled", "-User", "u1", "-Protocol", "JXC");
            XDocument after = XDocument.Load(Path.Combine(dir, "u1.xml"));
            return new[] { info[0], string.Join("|", after.Root.Elements("Document").Select(d => (string)d.Element("File") + "=" + (string)d.Element("State"))), info[1] };
        }

        public string[] SupportZip()
        {
            // The zip is looked for as acmsliteneo_support.zip in the -SupportFolder folder;
            // without it, only the exit code and "no zip" come back.
            string folder = Path.Combine(Common.GetNeoRoot(), "support");
            string[] info = Info("-Mode", "supportzip", "-SupportFolder", folder);
            string zip = Path.Combine(folder, "acmsliteneo_support.zip");
            if (!File.Exists(zip)) return new[] { info[0], "no zip" };
            using (ZipArchive archive = ZipFile.OpenRead(zip))
            using (StreamReader machine = new StreamReader(archive.GetEntry("machine_info.txt").Open()))
                return new[] { info[0], string.Join("|", archive.Entries.Select(e => e.FullName)), machine.ReadToEnd() };
        }
    }
}
