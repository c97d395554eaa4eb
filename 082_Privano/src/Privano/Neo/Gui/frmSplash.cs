// frmSplash：Neo.exe 起動中のスプラッシュ。著作権・バージョン・進行状況を表示する。
using System.Drawing;
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
    public class frmSplash : Form
    {
        private readonly Label lblCopyright = new Label();
        private readonly Label lblVersion = new Label();
        private readonly Label lblProgress = new Label();

        public frmSplash()
        {
            FormBorderStyle = FormBorderStyle.None;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            ClientSize = new Size(360, 120);
            lblVersion.SetBounds(12, 12, 336, 24);
            lblCopyright.SetBounds(12, 44, 336, 24);
            lblProgress.SetBounds(12, 84, 336, 24);
            Controls.AddRange(new Control[] { lblVersion, lblCopyright, lblProgress });
        }

        /// <summary>著作権表示</summary>
        public string AssemblyCopyright { get { return lblCopyright.Text; } set { lblCopyright.Text = value; } }

        /// <summary>バージョン</summary>
        public string VersionNumber { get { return lblVersion.Text; } set { lblVersion.Text = value; } }

        /// <summary>進行状況（設定するとすぐ描き直す）</summary>
        public string ProgressMsg
        {
            get { return lblProgress.Text; }
            // Refresh repaints the label at once, so each progress message appears even while the
            // UI thread is busy loading and not handling paint messages.
            set { lblProgress.Text = value; lblProgress.Refresh(); }
        }
    }
}
