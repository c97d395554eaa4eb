/*
 * Base form for small windows: fixed border, no minimize or maximize box, no taskbar button,
 * centered on the parent. Derived forms override the two empty virtual handlers instead of
 * subscribing to Load and FormClosing themselves.
 */
using System;
using System.Windows.Forms;

namespace Privano.Neo.Base.Presentation
{
    /// <summary>
    /// 処理中などに出す小さな画面の基底（111 TransferingDialog が継承）。
    /// Load と FormClosing を Dialog_Load / Dialog_FormClosing へつなぎます。
    /// </summary>
    public class Dialog : Form
    {
        public Dialog()
        {
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Load += new EventHandler(this.Dialog_Load);
            this.FormClosing += new FormClosingEventHandler(this.Dialog_FormClosing);
        }

        protected virtual void Dialog_Load(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Setting e.Cancel in an override keeps the dialog open.
        /// </summary>
        protected virtual void Dialog_FormClosing(object sender, FormClosingEventArgs e)
        {
        }
    }
}
