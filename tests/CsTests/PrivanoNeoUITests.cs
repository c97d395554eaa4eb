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
    public class ScheduleEntity : Entity
    {
        public ScheduleEntity(DataRow row) : base(row) { }
        private DataRow Row { get { return (DataRow)baseData; } }

        [IsBinding(true), BindingTarget("txtName", BindingTypes.Text)]
        public string Name
        {
            get { return (string)Row["Name"]; }
            set { if (isDifference(Row["Name"], value)) Row["Name"] = value; }
        }

        [IsBinding(true), BindingTarget("chkActive", BindingTypes.Checked)]
        public bool IsActive
        {
            get { return (bool)Row["IsActive"]; }
            set { if (isDifference(Row["IsActive"], value)) Row["IsActive"] = value; }
        }

        [IsBinding(true), BindingTarget("pnlInterval", BindingTypes.SelectedCheckedValue)]
        public string Interval
        {
            get { return (string)Row["Interval"]; }
            set { if (isDifference(Row["Interval"], value)) Row["Interval"] = value; }
        }

        [IsBinding(true), BindingTarget("txtName", BindingTypes.Enabled)]
        public bool CanRename { get { return (bool)Row["IsActive"]; } }
    }

    public class ScheduleForm : frmBindingBase
    {
        public TextBox txtName = new TextBox { Name = "txtName" };
        public CheckBox chkActive = new CheckBox { Name = "chkActive" };
        public EnumPanel pnlInterval = new EnumPanel { Name = "pnlInterval" };
        public EnumRadioButton rdoDaily = new EnumRadioButton { Name = "rdoDaily", CheckedValue = "Daily", TabIndex = 0 };
        public EnumRadioButton rdoWeekly = new EnumRadioButton { Name = "rdoWeekly", CheckedValue = "Weekly", TabIndex = 1 };

        public ScheduleForm()
        {
            pnlInterval.Controls.Add(rdoDaily);
            pnlInterval.Controls.Add(rdoWeekly);
            Controls.Add(txtName);
            Controls.Add(chkActive);
            Controls.Add(pnlInterval);
        }

        public void Bind(object entity) { bindProperties(entity); }
        public bool Changed() { return isDataDifferent(); }
        public void ShowErrors(ErrorList list) { setError(list); }
        public string ErrorOf(Control c) { return errorProvider.GetError(c); }
    }

    public class PrivanoNeoUITests
    {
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
                form.Bind(entity);
                Assert.Equal("Nightly", form.txtName.Text);
                Assert.False(form.txtName.Enabled);
                Assert.True(form.rdoWeekly.Checked);
                Assert.False(form.Changed());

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
                var errors = new ErrorList
                {
                    new ErrorInfo("User", "名前がありません。", "10201209", "u", "", new[] { "txtName" }),
                    new ErrorInfo("User", "間隔が正しくありません。", "10201209", "u", "", new[] { "Interval" })
                };
                form.ShowErrors(errors);
                Assert.Equal("名前がありません。", form.ErrorOf(form.txtName));
                Assert.Equal("間隔が正しくありません。", form.ErrorOf(form.pnlInterval));
                Assert.Equal(string.Empty, form.ErrorOf(form.chkActive));
            }
        }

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
