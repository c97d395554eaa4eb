// frmFileSend：JX 利用者の送信ファイル設定（Settings\JX\<利用者>.xml の File 行、
// SendOrReceive = Send）。画面はファイル名と各項目（名前・値の一覧）を編集する素朴な形。
// 読み書きは 105 Settings（ReadFile / Validate / WriteFile）、受信ファイル設定 frmFileReceive と同じ流れ。
using System;
using System.Data;
using System.Text;
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
    public class frmFileSend : Form
    {
        private readonly Settings _NeoSettings = new Settings();
        /// <summary>
        /// Both Settings.ReadUser and ReadFile take this field by ref, and btnOK_Click clears it
        /// before each validation.
        /// </summary>
        private ErrorList _ErrorInfoList = new ErrorList();
        private DataSet dsUser = Settings.CreateUserList();
        private DataSet dsFile = Settings.CreateFileList();
        private readonly TextBox txtFile = new TextBox { Name = "txtFile" };
        private readonly DataGridView dgvItems = new DataGridView { Name = "dgvItems" };
        private readonly Button btnOK = new Button { Name = "btnOK", Text = "OK" };
        private readonly Button btnCancel = new Button { Name = "btnCancel", Text = "キャンセル", DialogResult = DialogResult.Cancel };

        public string User { get; set; }
        public string File { get; set; }
        /// <summary>New / Edit / Copy</summary>
        public string Mode { get; set; }
        public bool IsIOError { get; set; }
        public string EditedUser { get; private set; }
        public string EditedFile { get; private set; }

        public frmFileSend()
        {
            Text = "送信ファイル設定";
            ClientSize = new System.Drawing.Size(480, 400);
            txtFile.SetBounds(12, 12, 456, 24);
            dgvItems.SetBounds(12, 44, 456, 310);
            dgvItems.AllowUserToAddRows = false;
            dgvItems.Columns.Add("Item", "項目");
            dgvItems.Columns.Add("Value", "値");
            dgvItems.Columns[0].ReadOnly = true;
            btnOK.SetBounds(300, 364, 80, 26);
            btnCancel.SetBounds(388, 364, 80, 26);
            Controls.AddRange(new Control[] { txtFile, dgvItems, btnOK, btnCancel });
            AcceptButton = btnOK;
            CancelButton = btnCancel;
            Load += frmFileSend_Load;
            btnOK.Click += btnOK_Click;
        }

        private void frmFileSend_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            IsIOError = false;
            // A null Mode compares as not equal to every literal here, so it behaves like Edit
            // except that the file name stays editable.
            bool isNew = "New".Equals(Mode, StringComparison.OrdinalIgnoreCase);
            if (isNew)
            {
                // 新規：利用者の行だけ読み、空の送信ファイル行を作る
                var dsDummy = Settings.CreateFileList();
                // The file rows from ReadUser go into dsDummy and are dropped, so dsFile holds
                // only the blank send row built below.
                if (!_NeoSettings.ReadUser(User, dsUser, dsDummy, ref _ErrorInfoList)) { IsIOError = true; }
                var row = dsFile.Tables[0].NewRow();
                row["User"] = User;
                row["SendOrReceive"] = Settings.SEND_OR_RECEIVE_SEND;
                dsFile.Tables[0].Rows.Add(row);
            }
            else if (!_NeoSettings.ReadFile(User, File, dsUser, dsFile, ref _ErrorInfoList, Settings.SEND_OR_RECEIVE_SEND))
            {
                IsIOError = true;
            }
            // A failed read and a read that returned no rows end the same way. Setting
            // DialogResult inside Load closes the form, and the caller sees IsIOError set to true.
            if (IsIOError || dsFile.Tables[0].Rows.Count < 1)
            {
                IsIOError = true;
                showErrors();
                DialogResult = DialogResult.Cancel;
                return;
            }
            // New and Copy start with an empty file name so that a name must be entered. Edit
            // keeps the name and locks it.
            txtFile.Text = "Copy".Equals(Mode, StringComparison.OrdinalIgnoreCase) || isNew ? string.Empty : File;
            txtFile.ReadOnly = "Edit".Equals(Mode, StringComparison.OrdinalIgnoreCase);
            var fileRow = dsFile.Tables[0].Rows[0];
            foreach (DataColumn column in dsFile.Tables[0].Columns)
            {
                // The key columns are handled outside the grid, so only editable items become
                // rows. The order of the rows follows the order of the table's columns.
                if (column.ColumnName == "User" || column.ColumnName == "File" || column.ColumnName == "SendOrReceive") continue;
                dgvItems.Rows.Add(column.ColumnName, Common.TryParseString(fileRow[column]));
            }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            _ErrorInfoList.Clear();
            var fileRow = dsFile.Tables[0].Rows[0];
            fileRow["File"] = txtFile.Text;
            foreach (DataGridViewRow item in dgvItems.Rows)
            {
                // Cell 0 holds the column name, which is why that column is read-only: editing it
                // would break this lookup.
                var column = dsFile.Tables[0].Columns[(string)item.Cells[0].Value];
                var value = Common.TryParseString(item.Cells[1].Value);
                // An empty entry becomes DBNull for any column that is not a string, and stays ""
                // for a string column. For example, a blank numeric item is stored as null, not as
                // a parse failure.
                fileRow[column] = column.DataType == typeof(string) || value.Length > 0 ? (object)value : DBNull.Value;
            }
            // ItemErrOutput is off only while Validate runs and is switched back on before
            // WriteFile.
            _NeoSettings.ItemErrOutput = false;
            bool isValid = _NeoSettings.Validate(dsUser, dsFile, ref _ErrorInfoList, User, txtFile.Text);
            _NeoSettings.ItemErrOutput = true;
            // Because of short-circuiting, WriteFile runs only when validation passed. Either
            // failure keeps the form open with the collected errors shown.
            if (!isValid || !_NeoSettings.WriteFile(dsFile, ref _ErrorInfoList))
            {
                showErrors();
                return;
            }
            EditedUser = User;
            EditedFile = txtFile.Text;
            // File is updated along with EditedFile, so a caller that reads File after OK gets the
            // new name.
            File = txtFile.Text;
            DialogResult = DialogResult.OK;
        }

        private void showErrors()
        {
            // An empty error list shows nothing. A load failure with no recorded errors therefore
            // closes the form without any message.
            if (_ErrorInfoList.Count < 1) return;
            var builder = new StringBuilder();
            foreach (ErrorInfo info in _ErrorInfoList)
            {
                builder.Append(info.ErrorMessage).Append(Environment.NewLine);
            }
            Common.ShowMessageError(builder.ToString(), Text);
        }
    }
}
