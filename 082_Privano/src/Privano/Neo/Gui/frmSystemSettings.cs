// frmSystemSettings：System.settings の設定を一覧で見せる画面（読むだけ）。
// 使える機能（ライセンスの答え：基本 / JX / 全銀 / Any）を添えて示す。
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
    public class frmSystemSettings : Form
    {
        /// <summary>
        /// The grid is read-only and hides the empty new-row line, so it only displays settings.
        /// </summary>
        private readonly DataGridView dgvSettings = new DataGridView { Name = "dgvSettings", Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false };
        private readonly Label lblLicense = new Label { Name = "lblLicense", Dock = DockStyle.Bottom, Height = 24 };

        /// <summary>
        /// The caller sets these counts before showing the form. They are read only in the Load
        /// handler, so later changes are not shown.
        /// </summary>
        public int LicenseBasic { get; set; }
        public int LicenseJX { get; set; }
        public int LicenseZGN { get; set; }
        public int LicenseAny { get; set; }

        public frmSystemSettings()
        {
            Text = "システム設定";
            ClientSize = new System.Drawing.Size(480, 360);
            dgvSettings.Columns.Add("Name", "設定");
            dgvSettings.Columns.Add("Value", "値");
            Controls.Add(dgvSettings);
            Controls.Add(lblLicense);
            // Rows are filled when the form loads, one per settings element, using its "name"
            // attribute and its text value. An element with no name attribute gets a null name and
            // still gets a row.
            Load += (s, e) =>
            {
                foreach (var setting in Common.GetSystemSettingsElements(string.Empty))
                {
                    string name = (string)setting.Attribute("name");
                    // ライセンスキーは見せない
                    if (name == "LicenseKey") continue;
                    dgvSettings.Rows.Add(name, setting.Value);
                }
                // For example, counts 1, 0, 2, 0 show "Basic=1 JX=0 ZGN=2 Any=0".
                lblLicense.Text = string.Format("Basic={0} JX={1} ZGN={2} Any={3}", LicenseBasic, LicenseJX, LicenseZGN, LicenseAny);
            };
        }
    }
}
