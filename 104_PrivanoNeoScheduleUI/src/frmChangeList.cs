/*
 * Shows a fixed-size confirmation form listing change rows and returns OK or Cancel to its caller.
 * The constructor builds every control in code: a message label, a list with one formatted line
 * per DataRow, and two buttons whose DialogResult values close the form when clicked.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Privano.Neo.Schedule.UI.Resources;

namespace Privano.Neo.Schedule.UI
{
    /// <summary>
    /// 保存前に、このスケジュールの未実行の予定変更（変更一覧の行）を示す確認画面
    /// （frmScheduleSettings.btnOK_Click が開く）。OK で保存へ進み、キャンセルで戻ります。
    /// </summary>
    public class frmChangeList : Form
    {
        private readonly ListBox lstChange = new ListBox();

        public frmChangeList(DataRow[] changeList)
        {
            Text = Statements.TitleOfChangeScheduleDateTime;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ClientSize = new Size(420, 220);
            Label lblMessage = new Label { Text = Statements.MessageOfExistChangeData, Location = new Point(12, 9), Size = new Size(396, 18) };
            lstChange.Location = new Point(12, 30);
            lstChange.Size = new Size(396, 140);
            // Each row must have ScheduleDateTime, ChangeDateTime and Status columns, or the
            // column indexer throws; an empty array gives an empty list.
            foreach (DataRow dr in changeList)
            {
                // 予定日時 → 変更後日時（状態）
                lstChange.Items.Add(string.Format("{0}  →  {1}  ({2})", dr["ScheduleDateTime"], dr["ChangeDateTime"], dr["Status"]));
            }
            Button btnOK = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(252, 182), Size = new Size(75, 26) };
            Button btnCancel = new Button { Text = "キャンセル", DialogResult = DialogResult.Cancel, Location = new Point(333, 182), Size = new Size(75, 26) };
            // With these two properties, Enter acts as OK and Esc as Cancel.
            AcceptButton = btnOK;
            CancelButton = btnCancel;
            Controls.AddRange(new Control[] { lblMessage, lstChange, btnOK, btnCancel });
        }
    }
}
