using System;
using System.IO;
using System.Text;
using Privano.Neo;
using Privano.Neo.AnyConnector;
using Xunit;

namespace CsTests
{
    // 088 Launcher runs Any_Tran.exe (stand-in: stubs/AnyTran) beside its own dll and writes Data\any, Log\any_log there,
    // so each test runs it in an AppDomain whose base is a fresh temp folder holding the dlls and Any_Tran.exe.
    [Collection("Afp processes")] // child processes, the current folder and the exit code are the process's: one test at a time
    public class PrivanoNeoAnyConnectorTests
    {
        private static string[] run(Func<AnyJobs, string[]> job)
        {
            string root = Path.Combine(Path.GetTempPath(), "any-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(root);
            string bin = AppDomain.CurrentDomain.BaseDirectory;
            foreach (string f in Directory.GetFiles(bin, "*.dll")) File.Copy(f, Path.Combine(root, Path.GetFileName(f)));
            File.Copy(Path.Combine(bin, "Any_Tran.exe"), Path.Combine(root, "Any_Tran.exe"));
            // Logging ends the process when System.settings is missing.
            File.WriteAllText(Path.Combine(root, "System.settings"),
                "<settings><setting name=\"OutputOperationLogFolder\">Log\\Operation</setting>" +
                "<setting name=\"OutputExecuteLogFolder\">Log\\Execute</setting>" +
                "<setting name=\"OutputOperationLogLevel\">Info</setting></settings>");
            AppDomain domain = AppDomain.CreateDomain("any", null, new AppDomainSetup { ApplicationBase = root });
            try
            {
                var jobs = (AnyJobs)domain.CreateInstanceAndUnwrap(typeof(AnyJobs).Assembly.FullName, typeof(AnyJobs).FullName);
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
        public void ExeStart_ConvertsTheInputWithTheMapAndTakesTheExitCode()
        {
            string[] r = run(j => j.Convert("A=エー\nB=ビー\n", "ABC\nBBA\n"));
            Assert.Equal("0", r[0]);
            Assert.Equal("エービーC\r\nビービーエー\r\n", r[1]);
        }

        [Fact]
        public void ExeStart_BadMap_ReturnsOneAndWrapsTheLogInHtml()
        {
            string[] r = run(j => j.Convert("no rule here\n", "ABC\n"));
            Assert.Equal("1", r[0]);
            Assert.Contains("<pre>", r[2]);
            Assert.Contains("no rule here", r[2]);
        }

        [Fact]
        public void ExeStart_ShortFolderName_ReturnsOne()
        {
            string[] r = run(j => j.ConvertWithFolder("short"));
            Assert.Equal("1", r[0]);
        }
    }

    // Runs inside the sandbox domain.
    public class AnyJobs : MarshalByRefObject
    {
        private const string Folder = "20240501123456_001";

        public string[] Convert(string map, string input)
        {
            Encoding sjis = Encoding.GetEncoding("Shift_JIS");
            string root = Common.GetNeoRoot();
            string mapFile = Path.Combine(root, "map.txt"), inFile = Path.Combine(root, "in.txt"), outFile = Path.Combine(root, "out.txt");
            File.WriteAllText(mapFile, map, sjis);
            File.WriteAllText(inFile, input, sjis);
            var launcher = new Launcher { NeoLog = new Logging() };
            launcher.ExeStart(inFile, outFile, mapFile, string.Empty, Folder);
            string log = Path.Combine(root, "Log", "any_log", Folder.Substring(0, 14), Folder + ".html");
            return new[] {
                launcher.ReturnCode.ToString(),
                File.Exists(outFile) ? File.ReadAllText(outFile, sjis) : string.Empty,
                File.Exists(log) ? File.ReadAllText(log, sjis) : string.Empty };
        }

        public string[] ConvertWithFolder(string folder)
        {
            var launcher = new Launcher { NeoLog = new Logging() };
            launcher.ExeStart("in", "out", "map", string.Empty, folder);
            return new[] { launcher.ReturnCode.ToString() };
        }
    }
}
