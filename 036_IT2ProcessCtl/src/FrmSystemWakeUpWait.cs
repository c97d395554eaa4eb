/*
 * Shows a fixed-size 360 by 80 dialog that stays on top, centred on the screen, whose only content
 * is a label filling the window with a centred waiting message. With the control box turned off,
 * the title bar offers no way to close it, so whatever code shows it must also close it.
 */
using System.Drawing;
using System.Windows.Forms;

namespace IT2ProcessCtl
{
    /// <summary>
    /// システム切替時の待機画面
    /// </summary>
    public class FrmSystemWakeUpWait : Form
    {
        public FrmSystemWakeUpWait()
        {
            Label lblMsg = new Label();
            lblMsg.Text = "システムを起動しています。しばらくお待ちください。";
            lblMsg.Dock = DockStyle.Fill;
            lblMsg.TextAlign = ContentAlignment.MiddleCenter;
            Controls.Add(lblMsg);
            Text = "システム切替";
            ClientSize = new Size(360, 80);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            ControlBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            TopMost = true;
        }
    }
}
