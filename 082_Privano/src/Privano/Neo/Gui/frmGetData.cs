// frmGetData：サポート用のデータ収集（106 Privano.Neo.Support.GetData を選んだフォルダへ）。
using System;
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
    public class frmGetData : Form
    {
        private readonly TextBox txtFolder = new TextBox { Name = "txtFolder" };
        private readonly Button btnExecute = new Button { Name = "btnExecute", Text = "収集" };
        private readonly Button btnClose = new Button { Name = "btnClose", Text = "閉じる", DialogResult = DialogResult.Cancel };

        public frmGetData()
        {
            Text = "データ収集";
            ClientSize = new System.Drawing.Size(420, 80);
            txtFolder.SetBounds(12, 12, 396, 24);
            // The folder starts as the user's desktop and can be typed over. No check is made on
            // the folder before Execute.
            txtFolder.Text = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory);
            btnExecute.SetBounds(240, 44, 80, 26);
            btnClose.SetBounds(328, 44, 80, 26);
            Controls.AddRange(new Control[] { txtFolder, btnExecute, btnClose });
            CancelButton = btnClose;
            // The collection runs on the UI thread, so the form does not respond until Execute
            // returns. Success sets no DialogResult and shows no message, so the form stays open.
            btnExecute.Click += (s, e) =>
            {
                Logging.DebugBegan();
                Cursor = Cursors.WaitCursor;
                try
                {
                    new Privano.Neo.Support.GetData().Execute(txtFolder.Text);
                }
                catch (Exception ex)
                {
                    // Any failure is logged and its message is shown in a dialog titled with the
                    // form caption.
                    Logging.DebugException(ex);
                    Common.ShowMessageError(ex.Message, Text);
                }
                finally
                {
                    // The cursor is restored in finally, so an exception cannot leave it stuck as
                    // the wait cursor.
                    Cursor = Cursors.Default;
                }
            };
        }
    }
}
