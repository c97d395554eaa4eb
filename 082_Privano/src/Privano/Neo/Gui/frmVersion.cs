// frmVersion：バージョン情報（製品名・バージョン・著作権）。
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
    public class frmVersion : Form
    {
        private readonly Label lblProduct = new Label { Name = "lblProduct" };
        private readonly Label lblVersion = new Label { Name = "lblVersion" };
        private readonly Label lblCopyright = new Label { Name = "lblCopyright" };

        /// <summary>
        /// These properties read and write the label text directly, so they can be set before or
        /// after the dialog is shown.
        /// </summary>
        public string AssemblyProduct { get { return lblProduct.Text; } set { lblProduct.Text = value; } }
        public string VersionNumber { get { return lblVersion.Text; } set { lblVersion.Text = value; } }
        public string AssemblyCopyright { get { return lblCopyright.Text; } set { lblCopyright.Text = value; } }

        public frmVersion()
        {
            Text = "バージョン情報";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false; MinimizeBox = false;
            ClientSize = new System.Drawing.Size(340, 120);
            // The labels sit 28 px apart at y 12, 40 and 68, each 22 high, which fits inside the
            // 120 px client height.
            lblProduct.SetBounds(12, 12, 316, 22);
            lblVersion.SetBounds(12, 40, 316, 22);
            lblCopyright.SetBounds(12, 68, 316, 22);
            Controls.AddRange(new Control[] { lblProduct, lblVersion, lblCopyright });
        }
    }
}
