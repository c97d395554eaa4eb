using System;
using System.Data;
using System.IO;
using System.Linq;
using Privano.Neo;
using Xunit;

namespace CsTests
{
    // 094 FileMonitor.Biz (over 095 FileMonitor.Da) reads Settings\FileMonitor\Setting.xml beside its dll and backs files
    // up under the Neo root: it runs in the same temp-folder AppDomain as the scheduler's tests.
    [Collection("Afp processes")]
    public class PrivanoNeoFileMonitorBizTests
    {
        // The pass reads its settings only behind the licence (Setting.CheckExpiration: with no licence key the answer is
        // "expired", 10205055): without a licence an arriving file is left where it is and no flow starts.
        [Fact]
        public void ArrivingFile_WithoutLicence_StaysAndStartsNoFlow()
        {
            string[] r = PrivanoNeoScheduleBizTests.Run<FileMonitorJobs, string[]>(j => j.Arrive());
            Assert.StartsWith("no backup", r[0]);
            Assert.Equal("True", r[1]);
            Assert.Equal("not started", r[2]);
            Assert.Contains("<LogID>10205055</LogID>", r[3]);
        }
    }

    public class FileMonitorJobs : MarshalByRefObject
    {
        public string[] Arrive()
        {
            string root = Common.GetNeoRoot();
            string watched = Path.Combine(root, "in");
            Directory.CreateDirectory(watched);
            var da = new Privano.Neo.FileMonitor.Da.Setting();
            DataSet ds = da.CreateSetting();
            ds.Tables[0].Rows.Add("JX", "", "U1", "BOX", "M1", true, "Folder", watched, false, "", "start", "");
            da.Write(ds);
            // NeoAfp.exe (083) in its place: a script that writes its command line.
            string args = Path.Combine(root, "args.txt");
            File.WriteAllText(Path.Combine(root, "NeoAfp.exe"), "#!/bin/sh\necho \"$@\" > '" + args + "'\n");
            System.Diagnostics.Process.Start("chmod", "+x '" + Path.Combine(root, "NeoAfp.exe") + "'").WaitForExit();
            File.WriteAllText(Path.Combine(watched, "a.txt"), "data");

            new Privano.Neo.FileMonitor.Biz.Watch().Execute();

            string dir = Path.Combine(root, "Data", "FileMonitor");
            string backup = Directory.Exists(dir) ? Directory.GetFiles(dir, "*", SearchOption.AllDirectories).FirstOrDefault() : null;
            return new[] {
                backup == null ? "no backup" : Path.GetFileName(backup) + "|" + File.ReadAllText(backup),
                File.Exists(Path.Combine(watched, "a.txt")).ToString(),
                File.Exists(args) ? File.ReadAllText(args) : "not started",
                string.Join("", Directory.GetFiles(Path.Combine(root, "Log", "Operation")).Select(File.ReadAllText)) };
        }
    }
}
