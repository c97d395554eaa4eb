// frmAddLogID：表示しないログIDを一覧に加える（frmFilter の「追加」）。
using System.Collections;
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
    public class frmAddLogID : Form
    {
        private readonly TextBox txtLogID = new TextBox { Name = "txtLogID" };
        private readonly Button btnOK = new Button { Name = "btnOK", Text = "OK" };
        private readonly Button btnCancel = new Button { Name = "btnCancel", Text = "キャンセル", DialogResult = DialogResult.Cancel };

        /// <summary>表示しないログIDの一覧（OK で入力したIDが加わる）</summary>
        public ArrayList HiddenLogIDs { get; set; }
        public frmMain Main { get; set; }

        public frmAddLogID()
        {
            Text = "ログIDの追加";
            ClientSize = new System.Drawing.Size(300, 80);
            txtLogID.SetBounds(12, 12, 276, 24);
            btnOK.SetBounds(120, 44, 80, 26);
            btnCancel.SetBounds(208, 44, 80, 26);
            Controls.AddRange(new Control[] { txtLogID, btnOK, btnCancel });
            AcceptButton = btnOK; CancelButton = btnCancel;
            btnOK.Click += (s, e) =>
            {
                string id = txtLogID.Text.Trim();
                // Blank or whitespace-only input returns without setting DialogResult, so the
                // dialog stays open and the list is unchanged.
                if (id.Length == 0) return;
                if (HiddenLogIDs == null) HiddenLogIDs = new ArrayList();
                // 一覧は 100 の決まった枠（空きは null、frmFilter が HiddenLogID1-100 に書く）：空いた枠に入れます
                int free = HiddenLogIDs.IndexOf(null);
                // An ID already in the list is not added again, but the dialog still closes with
                // OK.
                if (!HiddenLogIDs.Contains(id))
                {
                    // When no null slot exists, the ID is appended to the end instead of filling a
                    // slot. For example, with slots [a, null, c], "d" lands at index 1, while with
                    // [a, c] it becomes a third entry.
                    if (free < 0) HiddenLogIDs.Add(id);
                    else HiddenLogIDs[free] = id;
                }
                DialogResult = DialogResult.OK;
            };
        }
    }
}
