using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo;
using Privano.Neo.FileMonitor.UI;
using Xunit;

namespace CsTests
{
    // 096 FileMonitor.UI: the folder-monitor dialog saves through 094 Setting (Settings\FileMonitor\Setting.xml beside the
    // dlls), in the temp Neo root of the scheduler's tests; the dialog is shown, not modal, and its OK handler called.
    [Collection("Afp processes")]
    public class PrivanoNeoFileMonitorUITests
    {
        [Fact]
        public void Ok_ShowsTheChecksOnTheControls_ThenSavesThroughSetting()
        {
            string[] r = PrivanoNeoScheduleBizTests.Run<FileMonitorUiJobs, string[]>(j => j.NewMonitor());
            Assert.Equal("", r[0]);                         // the checks name no Write / Read / License error (no message box)
            Assert.Equal("None|True", r[1]);                // an empty name: the dialog stays open
            Assert.NotEqual("", r[2]);                      // and the name box shows the check's message
            Assert.Equal("OK|M1", r[3]);                    // a name and a folder: saved, closed with OK
            Assert.Equal("M1|U1|BOX|Folder", r[4]);         // in 094's Setting.xml
        }
    }

    public class FileMonitorUiJobs : MarshalByRefObject
    {
        public string[] NewMonitor()
        {
            string root = Common.GetNeoRoot();
            string watched = Path.Combine(root, "in");
            Directory.CreateDirectory(watched);
            Directory.CreateDirectory(Path.Combine(root, "Settings", "JX"));
            File.WriteAllText(Path.Combine(root, "Settings", "JX", "U1.xml"), "<x/>");
            var r = new string[5];

            // the same checks without the dialog first: a Write / Read / License error would open a message box
            var check = new Privano.Neo.FileMonitor.Biz.Setting();
            var entity = check.New("JX", "U1", "BOX", string.Empty);
            r[0] = string.Join(",", check.Save(entity).Cast<ErrorInfo>().SelectMany(x => x.ElementNames)
                .Where(x => x == "Write" || x == "Read" || x == "License"));
            if (r[0] != "") return r;

            var form = new frmFileMonitorSettings("New", "JX", "U1", "BOX", string.Empty, Common.FlowType.Receive, string.Empty);
            form.Show();
            Application.DoEvents();
            MethodInfo ok = typeof(frmFileMonitorSettings).GetMethod("btnOK_Click", BindingFlags.Instance | BindingFlags.NonPublic);
            var errors = (ErrorProvider)typeof(Privano.Neo.Base.Presentation.frmBindingBase)
                .GetField("errorProvider", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
            Control name = form.Controls.Find("txtFileMonitor", true)[0];

            ok.Invoke(form, new object[] { form, EventArgs.Empty });
            r[1] = form.DialogResult + "|" + form.Visible;
            r[2] = errors.GetError(name);

            name.Text = "M1";
            // the radios the binding shows checked at first hold no value in a new entry: the user picks each choice
            foreach (string rdo in new[] { "rdoIsActiveFalse", "rdoIsActiveTrue", "rdoTargetFolder", "rdoIsInputFileFalse", "rdoIsInputFileTrue",
                                           "rdoReceiveTypeSpecified", "rdoReceiveTypeAll", "rdoErrorSettingsForce", "rdoErrorSettingsStart" })
                ((RadioButton)form.Controls.Find(rdo, true)[0]).Checked = true;
            form.Controls.Find("txtFolder", true)[0].Text = watched;
            ok.Invoke(form, new object[] { form, EventArgs.Empty });
            r[3] = form.DialogResult + "|" + form.FileMonitor;
            if (form.DialogResult != DialogResult.OK)
                r[3] += "|" + string.Join(",", new[] { "txtFileMonitor", "txtFolder", "txtFile", "pnlIsEffective", "pnlIsInputFile", "grpIndispensability", "grpReceiveServer", "grpError", "nxtComment" }
                    .Select(n => n + "=" + errors.GetError(form.Controls.Find(n, true)[0])));
            form.Dispose();

            var da = new Privano.Neo.FileMonitor.Da.Setting();
            DataSet ds = da.CreateSetting();
            if (File.Exists(Path.Combine(root, "Settings", "FileMonitor", "Setting.xml"))) da.Read(ds);
            r[4] = string.Join(";", ds.Tables[0].Rows.Cast<DataRow>().Select(x => x[4] + "|" + x[2] + "|" + x[3] + "|" + x[6]));
            return r;
        }
    }
}
