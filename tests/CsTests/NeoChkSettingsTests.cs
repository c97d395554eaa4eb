/*
 * Runs NeoChkSettings.exe under mono as a separate process in a fresh temp root made by
 * AfpJobs.MakeRoot, then checks its exit code, its captured standard output and the operation-log
 * XML it leaves under Log\Operation. The run helper makes the root the working directory, so the
 * program reads and writes its files there. operationLog joins every log file's text, so a test
 * can search for a LogID without knowing any file name. Each test deletes its root in a finally
 * block and ignores an IOException from that delete.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Xunit;

namespace CsTests
{
    // NeoChkSettings.exe (092), run as a child process in a temp Neo root (AfpJobs.MakeRoot: no licence key ships).
    // Each settings kind with its settings file present goes to the licence check first, which refuses (exit 6,
    // 20203052); a kind with no settings file is skipped; the operation log is exported through NeoAfpInfo.exe.
    [Collection("Afp processes")]
    public class NeoChkSettingsTests
    {
        /// <summary>
        /// Starts the process without a shell so standard output can be redirected and returned
        /// through output. The output is read to the end before waiting, because waiting first can
        /// block a child that has filled the pipe. A child still running after 60000 ms fails the
        /// assertion instead of hanging the test run.
        /// </summary>
        static int run(string root, string args, out string output)
        {
            var start = new ProcessStartInfo("mono", "NeoChkSettings.exe " + args)
            {
                WorkingDirectory = root, UseShellExecute = false, RedirectStandardOutput = true
            };
            // MONO_IOMAP=all lets mono map the program's backslash paths and case differences onto
            // the host file system.
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (Process p = Process.Start(start))
            {
                output = p.StandardOutput.ReadToEnd();
                Assert.True(p.WaitForExit(60000));
                return p.ExitCode;
            }
        }

        static string operationLog(string root)
        {
            string dir = Path.Combine(root, "Log", "Operation");
            // Returns an empty string when the log folder does not exist yet, so Contains
            // assertions fail cleanly instead of throwing. The files' texts are joined with no
            // separator, in the order GetFiles returns them.
            return Directory.Exists(dir) ? string.Join("", Directory.GetFiles(dir, "*.xml").Select(File.ReadAllText)) : string.Empty;
        }

        [Fact]
        public void Options_HelpFromTheEmbeddedText_AndAParameterError()
        {
            string root = AfpJobs.MakeRoot();
            try
            {
                string output;
                Assert.Equal(0, run(root, "-?", out output));
                Assert.Contains("NeoChkSettings.exe [-Mode", output);
                // An unknown -Mode value exits with 3, and the message repeats the bad value in
                // parentheses.
                Assert.Equal(3, run(root, "-Mode bogus", out output));
                Assert.Contains("指定されたモードが正しくありません。(bogus)", output);
            }
            finally { try { Directory.Delete(root, true); } catch (IOException) { } }
        }

        [Fact]
        public void EachSettingsKind_IsCheckedBehindTheLicence_WhichRefuses()
        {
            // Each pair is a -Mode value and the backslash-separated relative path of the settings
            // file that makes that kind checked.
            var kinds = new[] {
                Tuple.Create("jxc", @"Settings\JX\u1.xml"), Tuple.Create("zgn", @"Settings\ZGN\z1.xml"),
                Tuple.Create("flow", @"Settings\Afp\F1.xml"), Tuple.Create("schedule", @"Settings\Schedule\Setting.xml"),
                Tuple.Create("filemonitor", @"Settings\FileMonitor\Setting.xml") };
            foreach (var kind in kinds)
            {
                // Each kind gets its own root, so a settings file written for one kind cannot
                // change the result for the next.
                string root = AfpJobs.MakeRoot();
                try
                {
                    string output;
                    // no settings file of the kind: nothing to check
                    Assert.Equal(0, run(root, "-Mode " + kind.Item1, out output));
                    // Rewriting the LogID tags to brackets makes the assertion match 20203110 only
                    // as a whole LogID, not as part of a longer one.
                    Assert.Contains("[20203110]", operationLog(root).Replace("<LogID>", "[").Replace("</LogID>", "]"));
                    string file = Path.Combine(new[] { root }.Concat(kind.Item2.Split('\\')).ToArray());
                    Directory.CreateDirectory(Path.GetDirectoryName(file));
                    // Only the file's presence matters here: the next assertion expects the
                    // licence refusal, not a settings error, for this content.
                    File.WriteAllText(file, "<broken/>");
                    Assert.Equal(6, run(root, "-Mode " + kind.Item1, out output));
                    Assert.Contains("ライセンス検査でエラーが発生しました。", output);
                    Assert.Contains("<LogID>20203052</LogID>", operationLog(root));
                }
                finally { try { Directory.Delete(root, true); } catch (IOException) { } }
            }
        }

        [Fact]
        public void LogFile_ExportsThisRunsOperationLog_ThroughNeoAfpInfo()
        {
            string root = AfpJobs.MakeRoot();
            try
            {
                string output, logFile = Path.Combine(root, "chk.xml");
                // The path is quoted so that a root containing spaces still reaches the program as
                // one argument.
                Assert.Equal(0, run(root, "-LogFile \"" + logFile + "\"", out output));
                // Reads the LogID of each Log element in document order. The assertion requires
                // exactly these two IDs in this order, so any extra entry fails the test.
                var ids = XElement.Load(logFile).Elements("Log").Select(l => (string)l.Element("LogID")).ToArray();
                Assert.Equal(new[] { "20203100", "20203110" }, ids);
                // a helper that fails ends the run with 7
                File.Delete(Path.Combine(root, "NeoAfpInfo.exe"));
                Assert.Equal(7, run(root, "-LogFile \"" + logFile + "\"", out output));
            }
            finally { try { Directory.Delete(root, true); } catch (IOException) { } }
        }
    }
}
