using System;
using System.Data;
using System.IO;
using System.Linq;
using Privano.Neo;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Xunit;

namespace CsTests
{
    // 084 AfpBiz: the checks of a flow's settings (the settings screen's rules) and the file-maintenance pane, in the
    // sandbox domain of PrivanoNeoAfpDataAccessTests (no licence: saving a flow is refused as written).
    [Collection("Afp processes")]
    public class PrivanoNeoAfpBizTests
    {
        [Fact]
        public void FlowSettings_AreChecked_AndSavingIsRefusedWithoutLicence()
        {
            Assert.Equal(new[] {
                    "10202200,10202251",    // no name (which also fails the name pattern)
                    "10202251",             // a name with a character a flow name may not hold
                    "10202262",             // no step active
                    "chkFirst",             // the active user program has no program path: reported on its step
                    "",                     // a program that exists passes
                    "1|License|False" },    // licence check and save: refused, nothing written
                PrivanoNeoAfpDataAccessTests.Run(j => j.FlowChecks()));
        }

        [Fact]
        public void FileMaintenance_CancelsAWaitingFile_AndRefusesWhenItsStateMoved()
        {
            Assert.Equal(new[] { "|Cancelled", "10106004|Processed" }, PrivanoNeoAfpDataAccessTests.Run(j => j.FileMaintenance()));
        }
    }

    public partial class AfpJobs
    {
        private static string codes(Privano.Neo.ErrorList list)
        {
            return string.Join(",", list.Select(e => e.ErrorCode));
        }

        public string[] FlowChecks()
        {
            string root = Common.GetNeoRoot();
            var biz = new ApplicationFlowBiz();
            var entity = (ApplicationFlowEntity)biz.New();
            var af = (ApplicationFlow)entity.GetSource();
            // as the settings screen does: the entity's checks, then the steps' checks (CheckApplications adds to that list)
            Func<Privano.Neo.ErrorList> checkAll = () => { biz.Check(entity); return biz.CheckApplications(entity); };
            string noName = codes(biz.Check(entity));
            af.Name = "F/1";
            string badName = codes(biz.Check(entity));
            af.Name = "F1";
            string noneActive = codes(checkAll());
            var up = (UserProgram)af.Sequence.Applications[0];
            up.IsActive = true;
            up.ProgramPath = string.Empty;
            string missing = string.Join(",", checkAll().Select(e => e.ElementNames == null ? e.ErrorCode : string.Join("+", e.ElementNames)));
            up.ProgramPath = Path.Combine(root, "Any_Tran.exe");
            string present = codes(checkAll());
            string licence = biz.CheckLicense(entity).Count + "|" + string.Join(",", biz.Save(entity).Select(e => e.Position))
                + "|" + File.Exists(Path.Combine(root, "Settings", "Afp", "F1.xml"));
            return new[] { noName, badName, noneActive, missing, present, licence };
        }

        /// <summary>User u1 has received r1.dat and r2.dat (waiting to be taken in); the pane lists them and cancels one.</summary>
        public string[] FileMaintenance()
        {
            var ri = new ReceiveInformationDa("JX");
            var ds = new DataSet();
            ri.Create(ds);
            ri.SetReceived(ds, "u1", "F1", "Receive", "fmt", "type", string.Empty, "r1.dat");
            ri.SetReceived(ds, "u1", "F1", "Receive", "fmt", "type", string.Empty, "r2.dat");
            ri.Write(ds, "u1");

            var biz = new FileMaintenanceBiz();
            var listed = biz.Edit();
            string first = codes(biz.Save(listed, "u1", "r1.dat", "in1.dat", "JXC"));

            // r2.dat is taken in by a run after the pane listed it
            var now = new DataSet();
            ri.Read(now, "u1");
            ri.SetProcessed(now, "r2.dat");
            ri.Write(now, "u1");
            string second = codes(biz.Save(listed, "u1", "r2.dat", "in2.dat", "JXC"));

            var back = new DataSet();
            ri.Read(back, "u1");
            Func<string, string> state = name => back.Tables[0].Rows.Cast<DataRow>().First(r => (string)r["ReceiveDataFileName"] == name)["State"].ToString();
            return new[] { first + "|" + state("r1.dat"), second + "|" + state("r2.dat") };
        }
    }
}
