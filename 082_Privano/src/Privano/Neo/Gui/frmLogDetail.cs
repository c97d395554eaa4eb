// frmLogDetail：操作ログ一行の詳細（日時・状態・ID・メッセージ・対処方法）。
using System.Drawing;
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
    public class frmLogDetail : Form
    {
        /// <summary>
        /// Zoom scales the status icon to fit the 32 by 32 box while keeping its aspect ratio.
        /// </summary>
        private readonly PictureBox picStatus = new PictureBox { Name = "picStatus", SizeMode = PictureBoxSizeMode.Zoom };
        private readonly Label lblLogDateTime = new Label { Name = "lblLogDateTime" };
        private readonly Label lblLogID = new Label { Name = "lblLogID" };
        /// <summary>
        /// Message and guidance are read-only and scroll vertically, so long text can be read and
        /// copied but not changed.
        /// </summary>
        private readonly TextBox txtMessage = new TextBox { Name = "txtMessage", Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical };
        private readonly TextBox txtGuidance = new TextBox { Name = "txtGuidance", Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical };

        /// <summary>
        /// These properties read and write the controls directly. Values set before the form is
        /// shown appear as soon as it opens.
        /// </summary>
        public string LogDateTime { get { return lblLogDateTime.Text; } set { lblLogDateTime.Text = value; } }
        /// <summary>
        /// LogStatus is only stored. No control on this form displays it.
        /// </summary>
        public string LogStatus { get; set; }
        /// <summary>
        /// Setting StatusIcon to null leaves the picture box empty.
        /// </summary>
        public Image StatusIcon { get { return picStatus.Image; } set { picStatus.Image = value; } }
        public string LogID { get { return lblLogID.Text; } set { lblLogID.Text = value; } }
        public string LogMessage { get { return txtMessage.Text; } set { txtMessage.Text = value; } }
        public string LogGuidance { get { return txtGuidance.Text; } set { txtGuidance.Text = value; } }

        public frmLogDetail()
        {
            Text = "ログの詳細";
            ClientSize = new Size(420, 300);
            picStatus.SetBounds(12, 12, 32, 32);
            lblLogDateTime.SetBounds(52, 12, 200, 20);
            lblLogID.SetBounds(260, 12, 150, 20);
            txtMessage.SetBounds(12, 52, 396, 110);
            txtGuidance.SetBounds(12, 172, 396, 110);
            Controls.AddRange(new Control[] { picStatus, lblLogDateTime, lblLogID, txtMessage, txtGuidance });
        }
    }
}
