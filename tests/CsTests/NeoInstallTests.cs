/*
 * Tests NeoInstall.exe by calling its non-public static Main through reflection inside the
 * AppDomain set up by the shared Run helper, not as a separate process. NeoInstallJobs copies the
 * executable into that domain's root and runs each command line in turn. Each command's words are
 * passed with the root first and a debug log path last. Lines starting with '?' instead read an
 * autostart value from the current user's Run registry key. After all commands, Main appends the
 * whole System.settings as name=value lines and the names of any installer error files, and run
 * and value read these back.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using Microsoft.Win32;
using Xunit;

namespace CsTests
{
    // NeoInstall.exe (097), the installer's console helper, run through its own Main (5 arguments: install folder, command,
    // option, option2, debug log) in the temp-folder AppDomain of the Neo tests: its settings go to System.settings
    // beside Privano.Neo.dll. Under Mono kernel32 (GetVersionEx) can't answer, so the OS step of the licence check throws.
    [Collection("Afp processes")]
    public class NeoInstallTests
    {
        // 各コマンド行の戻り値（"?名前" は自動起動の登録値）の後に System.settings（名前=値）とエラーファイル名が続きます。
        private static string[] run(params string[] commands)
        {
            // The test domain's base directory holds the built NeoInstall.exe. It is passed across
            // so that MainRaw can copy the executable into the sandbox root.
            string origin = AppDomain.CurrentDomain.BaseDirectory;
            // All commands of one call run against the same root, so a later command sees the
            // settings written by earlier ones.
            return PrivanoNeoScheduleBizTests.Run<NeoInstallJobs, string[]>(j => j.Main(origin, commands));
        }

        /// <summary>
        /// The settings dump is always the second-to-last element of the array that Main returns,
        /// so r.Length - 2 finds it whatever the number of commands. Matching on name plus '='
        /// keeps "Neo" from matching "NeoName=...". The method returns null when no line matches,
        /// and otherwise the text after that '=', so "Version=2.0.1" yields "2.0.1".
        /// </summary>
        private static string value(string[] r, string name)
        {
            string line = r[r.Length - 2].Split('\n').FirstOrDefault(x => x.StartsWith(name + "="));
            return line == null ? null : line.Substring(name.Length + 1);
        }

        [Fact]
        public void SystemSet_WritesNeoNameAndVersion()
        {
            // Each command's return value becomes one string: NeoName and Version are accepted
            // with 20 and 10, and the unknown key Other returns -2.
            string[] r = run("SystemSet NeoName NEO1", "SystemSet Version 2.0.1", "SystemSet Other x");
            Assert.Equal(new[] { "20", "10", "-2" }, r.Take(3));
            Assert.Equal("NEO1", value(r, "NeoName"));
            Assert.Equal("2.0.1", value(r, "Version"));
        }

        [Fact]
        public void StartType_WritesBothFlags_OnlyTrueOrFalseAccepted()
        {
            string[] r = run("StartType True False", "StartType false True");
            Assert.Equal(new[] { "100", "-2" }, r.Take(2));            // case-sensitive: the second writes nothing
            Assert.Equal("True", value(r, "IsStartUpScheduler"));
            Assert.Equal("False", value(r, "IsStartUpFileMonitor"));
            // The rejected StartType leaves an error file named for a command-parameter failure.
            // The last array element lists such file names joined with commas.
            Assert.Equal("PRIVANOLiteNeoInstallError_CommandParameter.log", r[r.Length - 1]);
        }

        [Fact]
        public void Licence_EvaluationPassesTheCheck_AKeyThatDoesNotDecryptIsRefusedAndNotWritten()
        {
            // "LicenseCheck  " splits on spaces into three items, the last two empty, so Main
            // receives an empty serial number and an empty key.
            string[] r = run("LicenseCheck  ", "JxcLicenseCheck SC000001 NOTAKEY", "LicenseNew SC000001 NOTAKEY");
            Assert.Equal("50", r[0]);                                    // empty serial and key: evaluation install
            Assert.Equal("51", r[1]);                                    // function bits of a key that does not decrypt
            Assert.NotEqual("60", r[2]);                                 // the product key is not written
            // Both settings exist but stay empty, so neither licence command stored the rejected
            // key.
            Assert.Equal("", value(r, "SerialNo"));
            Assert.Equal("", value(r, "LicenseKey"));
        }

        [Fact]
        public void EventLog_Create_BadOptionIsAParameterError()
        {
            // Event Create returns 30, while Event Remove with the same option returns the
            // parameter error -2.
            string[] r = run("Event Create NEO1", "Event Remove NEO1");
            Assert.Equal(new[] { "30", "-2" }, r.Take(2));
        }

        [Fact]
        public void StartUp_RegistersAndRemovesTheTrayProgram()
        {
            // A GUID in the name keeps the Run registry value unique to this test run, so a value
            // left over from another run cannot satisfy the assertions.
            string name = "NeoTest" + Guid.NewGuid().ToString("N");
            // After Create, the Run value ends with the quoted NeoAutoOperation.exe path. After
            // Delete, the missing value reads as the empty default.
            string[] r = run("SystemSet NeoName " + name, "StartUp Create x", "?" + name, "StartUp Delete x", "?" + name);
            Assert.Equal(new[] { "20", "110" }, r.Take(2));
            Assert.EndsWith("NeoAutoOperation.exe\"", r[2]);
            Assert.Equal(new[] { "120", "" }, r.Skip(3).Take(2));
        }

        [Fact]
        public void ElementInsert_AddsMissingSettings_KeepsValues()
        {
            // Element Insert returns 130, fills in missing settings with defaults, and keeps the
            // NeoName written just before it.
            string[] r = run("SystemSet NeoName NEO1", "Element Insert NEO1");
            Assert.Equal(new[] { "20", "130" }, r.Take(2));
            Assert.Equal("NEO1", value(r, "NeoName"));
            Assert.Equal("False", value(r, "IsStartUpScheduler"));
            Assert.Equal("", value(r, "LicenseRenewalDate"));
            Assert.Equal("2020/01/01", value(r, "InstallDate"));
            Assert.Equal("FFFFFF", value(r, "ColorLogOddLine"));   // and what Neo.exe's main window reads
            Assert.Equal("800", value(r, "FormSizeWidth"));
        }

        [Fact]
        public void WrongArgumentCount_ReturnsParameterError()
        {
            string origin = AppDomain.CurrentDomain.BaseDirectory;
            // MainRaw passes the array unchanged, so Main receives three arguments instead of five
            // and answers -2.
            string r = PrivanoNeoScheduleBizTests.Run<NeoInstallJobs, string>(j => j.MainRaw(origin, new[] { "x", "SystemSet", "NeoName" }));
            Assert.Equal("-2", r);
        }

        [Fact]
        public void WithoutDebugLogPath_TheCommandRuns()
        {
            string origin = AppDomain.CurrentDomain.BaseDirectory;
            // Four arguments, with no debug log path, are still accepted, and SystemSet NeoName
            // returns its usual 20.
            string r = PrivanoNeoScheduleBizTests.Run<NeoInstallJobs, string>(j => j.MainRaw(origin, new[] { "x", "SystemSet", "NeoName", "N" }));
            Assert.Equal("20", r);
        }
    }

    /// <summary>
    /// Derives from MarshalByRefObject so calls from the test domain run inside the domain whose
    /// root GetNeoRoot reports.
    /// </summary>
    public class NeoInstallJobs : MarshalByRefObject
    {
        private static string root { get { return Privano.Neo.Common.GetNeoRoot(); } }

        public string MainRaw(string origin, string[] args)
        {
            string exe = Path.Combine(root, "NeoInstall.exe");
            // The executable is copied only when the root does not have it yet, so later calls
            // reuse the same copy.
            if (!File.Exists(exe)) File.Copy(Path.Combine(origin, "NeoInstall.exe"), exe);
            // Main is found as a static non-public method of NeoInstall.NeoInstallMain, and its
            // return value is turned into text with ToString, so a -2 arrives as "-2".
            MethodInfo main = Assembly.LoadFrom(exe).GetType("NeoInstall.NeoInstallMain").GetMethod("Main", BindingFlags.Static | BindingFlags.NonPublic);
            return main.Invoke(null, new object[] { args }).ToString();
        }

        public string[] Main(string origin, string[] commands)
        {
            // Commands run in the order given, each as a separate Main call with the root, the
            // command's space-split words and root/debug.log. For a '?name' entry, the named Run
            // value is read instead, and an absent value gives the empty default.
            var r = commands.Select(c => c.StartsWith("?")
                ? (string)Registry.CurrentUser.OpenSubKey(@"Software\Microsoft\Windows\CurrentVersion\Run").GetValue(c.Substring(1), "")
                : MainRaw(origin, new[] { root }.Concat(c.Split(' ')).Concat(new[] { Path.Combine(root, "debug.log") }).ToArray())).ToList();
            // Dumps the settings after all commands have run, one name=value per setting element,
            // joined with '\n'.
            r.Add(string.Join("\n", XDocument.Load(Path.Combine(root, "System.settings")).Root.Elements("setting").Select(x => (string)x.Attribute("name") + "=" + x.Value)));
            // Lists error file names joined with commas, or an empty string when there are none.
            r.Add(string.Join(",", Directory.GetFiles(root, "PRIVANOLiteNeoInstallError_*").Select(Path.GetFileName)));
            return r.ToArray();
        }
    }
}
