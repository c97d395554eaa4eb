/*
 * Tests for the binding form base class, the tab page controller and the user tree, driven through
 * small test types. ScheduleEntity wraps a DataRow, and attributes tie each of its properties to a
 * control by name and binding kind. ScheduleForm opens up the protected binding, change-check and
 * error members, so the tests can bind, edit controls, check the row and then check the dirty
 * flag. The user tree test runs NeoTreeJobs through PrivanoNeoScheduleBizTests.Run and gets back a
 * string array, and the fact compares it slot by slot.
 */
using System.Data;
using System.Windows.Forms;
using Privano.Neo;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Base.Presentation.Controls;
using Privano.Neo.UI;
using Xunit;

namespace CsTests
{
    /// <summary>
    /// Each bound property reads and writes a column of the wrapped row, and its BindingTarget
    /// names the control by its Name and says which control property carries the value.
    /// </summary>
    public class ScheduleEntity : Entity
    {
        public ScheduleEntity(DataRow row) : base(row) { }
        /// <summary>
        /// Casts the base class's baseData back to the DataRow passed to the constructor; the
        /// getter throws if baseData holds anything else.
        /// </summary>
        private DataRow Row { get { return (DataRow)baseData; } }

        [IsBinding(true), BindingTarget("txtName", BindingTypes.Text)]
        public string Name
        {
            get { return (string)Row["Name"]; }
            // The row is written only when isDifference reports a change, so assigning the value
            // it already holds leaves the column alone.
            set { if (isDifference(Row["Name"], value)) Row["Name"] = value; }
        }

        [IsBinding(true), BindingTarget("chkActive", BindingTypes.Checked)]
        public bool IsActive
        {
            get { return (bool)Row["IsActive"]; }
            set { if (isDifference(Row["IsActive"], value)) Row["IsActive"] = value; }
        }

        /// <summary>
        /// Binds to the panel's selected radio button: the button whose CheckedValue equals
        /// Interval is checked, and checking another writes that button's CheckedValue back
        /// ("Weekly" checks rdoWeekly, and checking rdoDaily stores "Daily").
        /// </summary>
        [IsBinding(true), BindingTarget("pnlInterval", BindingTypes.SelectedCheckedValue)]
        public string Interval
        {
            get { return (string)Row["Interval"]; }
            set { if (isDifference(Row["Interval"], value)) Row["Interval"] = value; }
        }

        /// <summary>
        /// Binds a second property of txtName, its Enabled state, to IsActive; it has no setter, so
        /// it only flows from the row to the control, and the row's false disables the text box.
        /// </summary>
        [IsBinding(true), BindingTarget("txtName", BindingTypes.Enabled)]
        public bool CanRename { get { return (bool)Row["IsActive"]; } }
    }

    /// <summary>
    /// The control names must match the BindingTarget names on ScheduleEntity, because the bindings
    /// find their controls by those names.
    /// </summary>
    public class ScheduleForm : frmBindingBase
    {
        public TextBox txtName = new TextBox { Name = "txtName" };
        public CheckBox chkActive = new CheckBox { Name = "chkActive" };
        public EnumPanel pnlInterval = new EnumPanel { Name = "pnlInterval" };
        public EnumRadioButton rdoDaily = new EnumRadioButton { Name = "rdoDaily", CheckedValue = "Daily", TabIndex = 0 };
        public EnumRadioButton rdoWeekly = new EnumRadioButton { Name = "rdoWeekly", CheckedValue = "Weekly", TabIndex = 1 };

        public ScheduleForm()
        {
            // The radio buttons go into the panel, not the form, so the panel's checked value
            // comes from them.
            pnlInterval.Controls.Add(rdoDaily);
            pnlInterval.Controls.Add(rdoWeekly);
            Controls.Add(txtName);
            Controls.Add(chkActive);
            Controls.Add(pnlInterval);
        }

        /// <summary>
        /// Each of these public members just calls a protected base member, so the tests can reach
        /// it.
        /// </summary>
        public void Bind(object entity) { bindProperties(entity); }
        public bool Changed() { return isDataDifferent(); }
        public void ShowErrors(ErrorList list) { setError(list); }
        public string ErrorOf(Control c) { return errorProvider.GetError(c); }
    }

    public class PrivanoNeoUITests
    {
        /// <summary>
        /// Each call builds a new one-row table, so no test sees another test's edits; IsActive
        /// starts false and Interval starts as "Weekly".
        /// </summary>
        private static DataRow NewRow()
        {
            var table = new DataTable();
            table.Columns.Add("Name", typeof(string));
            table.Columns.Add("IsActive", typeof(bool));
            table.Columns.Add("Interval", typeof(string));
            return table.Rows.Add("Nightly", false, "Weekly");
        }

        [Fact]
        public void SettingsFormShowsTheEntityAndWritesEditsBack()
        {
            DataRow row = NewRow();
            var entity = new ScheduleEntity(row);
            using (var form = new ScheduleForm())
            {
                // Binding copies the row into the controls, and the change check reports nothing
                // right after it.
                form.Bind(entity);
                Assert.Equal("Nightly", form.txtName.Text);
                Assert.False(form.txtName.Enabled);
                Assert.True(form.rdoWeekly.Checked);
                Assert.False(form.Changed());

                // Editing a control writes straight through to the row with no save step, which
                // the asserts on the row columns check; the change check then reports true.
                form.txtName.Text = "Morning";
                form.rdoDaily.Checked = true;
                form.chkActive.Checked = true;
                Assert.Equal("Morning", row["Name"]);
                Assert.Equal("Daily", row["Interval"]);
                Assert.Equal(true, row["IsActive"]);
                Assert.True(form.Changed());
            }
        }

        [Fact]
        public void ErrorsAreShownOnTheNamedControlOrTheBoundProperty()
        {
            using (var form = new ScheduleForm())
            {
                form.Bind(new ScheduleEntity(NewRow()));
                // The last ErrorInfo argument names where the error goes: "txtName" is a control
                // name, while "Interval" is a property name that the form resolves through its
                // BindingTarget to pnlInterval.
                var errors = new ErrorList
                {
                    new ErrorInfo("User", "名前がありません。", "10201209", "u", "", new[] { "txtName" }),
                    new ErrorInfo("User", "間隔が正しくありません。", "10201209", "u", "", new[] { "Interval" })
                };
                form.ShowErrors(errors);
                Assert.Equal("名前がありません。", form.ErrorOf(form.txtName));
                Assert.Equal("間隔が正しくありません。", form.ErrorOf(form.pnlInterval));
                // A control with no matching entry shows an empty error string.
                Assert.Equal(string.Empty, form.ErrorOf(form.chkActive));
            }
        }

        /// <summary>
        /// The indexes passed to ChangeTabPageVisible are original positions, not current ones:
        /// after hiding 1 then 0, only c remains, and showing 1 puts b back in front of c, so the
        /// final order is a, b, c again.
        /// </summary>
        [Fact]
        public void TabPagesHideAndComeBackInTheirPlace()
        {
            using (var tabs = new TabControl())
            {
                var pages = new[] { new TabPage("a"), new TabPage("b"), new TabPage("c") };
                tabs.TabPages.AddRange(pages);
                var controller = new TabPageController(tabs);
                controller.ChangeTabPageVisible(1, false);
                Assert.Equal(new[] { pages[0], pages[2] }, new[] { tabs.TabPages[0], tabs.TabPages[1] });
                controller.ChangeTabPageVisible(0, false);
                controller.ChangeTabPageVisible(1, true);
                Assert.Same(pages[1], tabs.TabPages[0]);
                controller.ChangeTabPageVisible(0, true);
                Assert.Equal(new[] { "a", "b", "c" }, new[] { tabs.TabPages[0].Text, tabs.TabPages[1].Text, tabs.TabPages[2].Text });
            }
        }
    }
}

namespace CsTests
{
    using System;
    using System.IO;
    using System.Linq;

    // 107 NeoTreeUser: the user tree reads the JX users (Settings\JX, beside Privano.Neo.dll) and the ZGN tree of 108,
    // so it runs in the temp Neo root of the scheduler's tests (a form shown, not modal).
    public class PrivanoNeoUITreeTests
    {
        [Fact]
        public void UserTree_ReadsSettingsBehindTheLicence_AndShowsTheHostsLists()
        {
            // NeoTreeJobs derives from MarshalByRefObject, so Run can call it through a proxy from
            // another application domain; only the string array comes back.
            string[] r = PrivanoNeoScheduleBizTests.Run<NeoTreeJobs, string[]>(j => j.UserTree());
            Assert.Equal("ROOT(JXクライアント機能)", r[0]);                       // no licence: the user file is refused
            Assert.Contains("<LogID>10000002</LogID>", r[1]);                   // and the refusal is logged
            Assert.Equal("ROOT(JXクライアント機能(U1(F1,BOX受信(R1))),全銀クライアント機能)", r[2]);
            Assert.Equal("U1|R1|JXC", r[3]);                                  // the remembered file is selected again
            Assert.Equal("ROOT(JXクライアント機能(U1(F1)))", r[4]);                // send files only
            // Codes 3, 7, 15, 17 and 1 map through GetSendOrReceive to Send, Receive, Send,
            // Receive and an empty string.
            Assert.Equal("Send|Receive|Send|Receive|", r[5]);
            Assert.Contains("FileType", r[6]);                                   // 108's ZGN tree has the columns the tree reads
            Assert.Contains("UserType", r[6]);
        }
    }

    public class NeoTreeJobs : MarshalByRefObject
    {
        /// <summary>
        /// Turns a tree into one string: node texts are joined by commas, and a node with children
        /// is followed by its children in parentheses, e.g. ROOT over A over B gives "ROOT(A(B))".
        /// </summary>
        private static string dump(TreeNodeCollection nodes)
        {
            return string.Join(",", nodes.Cast<TreeNode>().Select(n => n.Text + (n.Nodes.Count > 0 ? "(" + dump(n.Nodes) + ")" : "")));
        }

        /// <summary>
        /// Builds the user list and file list that RePaint draws from: one user U1 with three file
        /// rows, F1 (Send), BoxReceive and R1 (Receive), all with empty comment columns.
        /// </summary>
        private static void lists(NeoTreeUser tree)
        {
            DataSet users = Privano.Neo.Settings.CreateUserList();
            DataSet files = Privano.Neo.Settings.CreateFileList();
            DataRow u = users.Tables[0].NewRow(); u["User"] = "U1"; u["Comment"] = "c"; users.Tables[0].Rows.Add(u);
            foreach (string[] f in new[] { new[] { "F1", "Send" }, new[] { "BoxReceive", "BoxReceive" }, new[] { "R1", "Receive" } })
            {
                DataRow fr = files.Tables[0].NewRow();
                fr["User"] = "U1"; fr["File"] = f[0]; fr["SendOrReceive"] = f[1];
                fr["JXCSend_Comment"] = ""; fr["JXCReceive_Comment"] = ""; fr["JXCBox_Comment"] = "";
                files.Tables[0].Rows.Add(fr);
            }
            tree.DstUser = users;
            tree.DstFile = files;
        }

        public string[] UserTree()
        {
            // The U9.xml user file gives the first repaint a file to read under Settings\JX; with
            // LicenseJX 0 the tree refuses it, so r[0] holds only the root and r[1] holds the log.
            string root = Common.GetNeoRoot();
            Directory.CreateDirectory(Path.Combine(root, "Settings", "JX"));
            File.WriteAllText(Path.Combine(root, "Settings", "JX", "U9.xml"), "<x/>");
            var r = new string[7];
            using (var form = new Form { Name = "frmTest" })
            {
                var tree = new NeoTreeUser { NeoRootTreeName = "ROOT", LicenseJX = 0, LicenseZgn = 2, NeoProtocol = "", NeoUser = "", NeoFile = "" };
                tree.NodeMouseClick += (s, e) => { };
                form.Controls.Add(tree);
                form.Show();
                // The tree view is taken as the first child control of NeoTreeUser and is read
                // after each repaint.
                TreeView view = (TreeView)tree.Controls[0];

                tree.RePaint(form);
                r[0] = dump(view.Nodes);
                string log = Path.Combine(root, "Log", "Operation");
                // Joins every operation log file's text, or gives an empty string when the log
                // folder was never created.
                r[1] = Directory.Exists(log) ? string.Join("", Directory.GetFiles(log).Select(File.ReadAllText)) : "";

                // the host (082) hands the lists it holds, and the ZGN branch with them
                lists(tree);
                // With LicenseZgn 0 a second branch appears beside the JX one (r[2]); with 2 it
                // does not (r[0], r[4]).
                tree.LicenseZgn = 0;
                // Presetting protocol, user and file makes the repaint select that node again, and
                // r[3] reads the selection back.
                tree.NeoProtocol = "JXクライアント機能"; tree.NeoUser = "U1"; tree.NeoFile = "R1";
                tree.RePaint(form);
                r[2] = dump(view.Nodes);
                r[3] = tree.NeoUser + "|" + tree.NeoFile + "|" + tree.NeoSelectedProtocol;

                // The lists are assigned again before this repaint, as they were before the last
                // one.
                lists(tree);
                tree.LicenseZgn = 2;
                // Restricting to Send leaves only F1 under U1 in r[4].
                tree.NeoSendOrReceive = "Send";
                tree.RePaint(form);
                r[4] = dump(view.Nodes);
                r[5] = string.Join("|", new[] { "3", "7", "15", "17", "1" }.Select(tree.GetSendOrReceive));
                form.Close();
            }
            // Edit fills DsZgnTree, and r[6] records its column names, joined by commas, for the
            // test to check.
            var pane = new Privano.Neo.Zgn.Biz.TreePane();
            pane.Edit();
            r[6] = string.Join(",", pane.DsZgnTree.Tables[0].Columns.Cast<DataColumn>().Select(c => c.ColumnName));
            return r;
        }
    }
}
