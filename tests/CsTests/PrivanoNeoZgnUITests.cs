/*
 * Checks that frmExecutionBegin's OK handler starts NeoZgnClient.exe with arguments built from the
 * dialog and saves the disconnect check box. ZgnUiJobs.Begin puts an executable shell script at
 * that path, then calls run twice. Each run sets dialog properties before showing the form,
 * changes controls after it has loaded, calls the private OK handler, and waits for the script's
 * argument file. The Collection attribute keeps this class from running in parallel with the other
 * tests in the same collection.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Privano.Neo;
using Privano.Neo.Zgn.UI;
using Xunit;

namespace CsTests
{
    // 111 frmExecutionBegin (start a Zengin transfer by hand): OK starts NeoZgnClient.exe beside Privano.Neo.dll with the
    // dialog's values. In the temp Neo root of the scheduler's tests NeoZgnClient.exe is a script that writes its arguments.
    [Collection("Afp processes")]
    public class PrivanoNeoZgnUITests
    {
        [Fact]
        public void Ok_StartsNeoZgnClientWithTheDialogsValues()
        {
            string[] r = PrivanoNeoScheduleBizTests.Run<ZgnUiJobs, string[]>(j => j.Begin());
            // Send maps to -SendDataFileName, and the unchecked box gives -DisConnect Off; sh's
            // "$*" joins the arguments with single spaces, so a space inside the file name shows
            // no quoting.
            Assert.Equal("-Starter gui -User U1 -File F1 -SendOrReceive Send -SendDataFileName /tmp/a b.dat -CycleNo 2 -DisConnect Off", r[0]);
            // The re-execution radio button turns Receive into ReReceive with
            // -ReceiveDataFileName; CycleNo stays at the default of 1 that run sets.
            Assert.Equal("-Starter gui -User U1 -File F1 -SendOrReceive ReReceive -ReceiveDataFileName x\"y -CycleNo 1 -DisConnect On", r[1]);
            Assert.Contains("<setting name=\"IsDisconnect\">True</setting>", r[2]);   // the check boxes are kept in System.settings
        }
    }

    public class ZgnUiJobs : MarshalByRefObject
    {
        /// <summary>
        /// set runs before Show, so it fills properties before the load; change runs after Show and
        /// DoEvents, once the load has set up the controls.
        /// </summary>
        private static string run(Action<frmExecutionBegin> set, Action<frmExecutionBegin> change)
        {
            string root = Common.GetNeoRoot();
            string args = Path.Combine(root, "args.txt");
            // Deleting the file first stops a previous run's output from being read as this run's.
            File.Delete(args);
            var form = new frmExecutionBegin { Protocol = "ZGN", User = "U1", File = "F1", CycleNo = "1" };
            set(form);
            form.Show();
            Application.DoEvents();
            change(form);
            // The click handler is private, so it is invoked by reflection with the form as
            // sender.
            typeof(frmExecutionBegin).GetMethod("btnOK_Click", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { form, EventArgs.Empty });
            form.Dispose();
            // Polls up to 100 times at 50 ms, about 5 s, for the launched process to write the
            // file, then waits 100 ms more for the write to finish; "not started" is returned if
            // it never appears.
            for (int i = 0; i < 100 && !File.Exists(args); i++) Thread.Sleep(50);
            Thread.Sleep(100);
            return File.Exists(args) ? File.ReadAllText(args).Trim() : "not started";
        }

        public string[] Begin()
        {
            string root = Common.GetNeoRoot();
            // NeoZgnClient.exe (109) in its place: a script that writes its arguments
            File.WriteAllText(Path.Combine(root, "NeoZgnClient.exe"), "#!/bin/sh\necho \"$*\" > '" + Path.Combine(root, "args.txt") + "'\n");
            // Needs a host with sh and chmod, since the script only runs once it is marked
            // executable.
            Process.Start("chmod", "+x '" + Path.Combine(root, "NeoZgnClient.exe") + "'").WaitForExit();
            var r = new string[3];
            r[0] = run(f => { f.SendOrReceive = "Send"; f.DataFileName = "/tmp/a b.dat"; f.CycleNo = "2"; },
                       f => ((CheckBox)f.Controls.Find("chkIsDisconnect", true)[0]).Checked = false);
            r[1] = run(f => { f.SendOrReceive = "Receive"; f.DataFileName = "x\"y"; },
                       f => { ((RadioButton)f.Controls.Find("rdoReceiveTypeReExecution", true)[0]).Checked = true;
                              ((CheckBox)f.Controls.Find("chkIsDisconnect", true)[0]).Checked = true; });
            // Read after both runs, so it holds the second run's check box state, which is
            // checked.
            r[2] = File.ReadAllText(Path.Combine(root, "System.settings"));
            return r;
        }
    }
}
