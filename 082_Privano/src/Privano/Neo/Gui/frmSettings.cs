// frmSettings（書かれたもの：最初のコミットに無かった）：フローの設定画面（新規 / 編集 / 複写）。各処理の設定画面（087 frmAnyApp ...）の
// 入れ物とその配置は最初のコミットに無いので、フロー名・入出力データファイル名・コメントを編集し、084 ApplicationFlowBiz の
// Check / Save で保存する素朴な形。
using System;
using System.Text;
using System.Windows.Forms;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Base.BusinessLogics.Entities;

namespace Privano.Neo.Gui
{
    public class frmSettings : Form
    {
        private readonly ApplicationFlowBiz _Biz = new ApplicationFlowBiz();
        private readonly string _Mode;
        private readonly string _Protocol;
        private readonly string _Flow;
        private ApplicationFlowEntity _Entity;
        private readonly TextBox txtName = new TextBox { Name = "txtName" };
        private readonly TextBox txtInput = new TextBox { Name = "txtInputDataFileName" };
        private readonly TextBox txtOutput = new TextBox { Name = "txtOutputDataFileName" };
        private readonly TextBox txtComment = new TextBox { Name = "txtComment" };
        private readonly Button btnOK = new Button { Name = "btnOK", Text = "OK" };
        private readonly Button btnCancel = new Button { Name = "btnCancel", Text = "キャンセル", DialogResult = DialogResult.Cancel };

        public string EditedName { get; private set; }
        public string EditedUser { get; private set; }
        public string EditedProtocol { get; private set; }

        public frmSettings(string mode, string protocol, string flow)
        {
            _Mode = mode; _Protocol = protocol; _Flow = flow;
            Text = "フロー設定";
            ClientSize = new System.Drawing.Size(420, 170);
            int y = 12;
            foreach (var pair in new[] { Tuple.Create("フロー名", txtName), Tuple.Create("入力データ", txtInput), Tuple.Create("出力データ", txtOutput), Tuple.Create("コメント", txtComment) })
            {
                var label = new Label { Text = pair.Item1 };
                label.SetBounds(12, y + 3, 90, 20);
                pair.Item2.SetBounds(108, y, 300, 24);
                Controls.Add(label); Controls.Add(pair.Item2);
                y += 30;
            }
            btnOK.SetBounds(240, y + 4, 80, 26);
            btnCancel.SetBounds(328, y + 4, 80, 26);
            Controls.AddRange(new Control[] { btnOK, btnCancel });
            AcceptButton = btnOK; CancelButton = btnCancel;
            Load += frmSettings_Load;
            btnOK.Click += btnOK_Click;
        }

        private void frmSettings_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            Entity entity = "Edit".Equals(_Mode) ? _Biz.Edit(_Protocol, _Flow, true)
                          : "Copy".Equals(_Mode) ? _Biz.Copy(_Protocol, _Flow, true) : _Biz.New();
            _Entity = entity as ApplicationFlowEntity;
            if (_Entity == null)
            {
                var errors = entity as ErrorEntity;
                if (errors != null) showErrors(errors.Errors);
                DialogResult = DialogResult.Cancel;
                return;
            }
            txtName.Text = _Entity.Name;
            txtName.ReadOnly = _Entity.NameReadOnly;
            txtInput.Text = _Entity.InputDataFileName;
            txtOutput.Text = _Entity.OutputDataFileName;
            txtComment.Text = _Entity.Comment;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            _Entity.Name = txtName.Text;
            _Entity.InputDataFileName = txtInput.Text;
            _Entity.OutputDataFileName = txtOutput.Text;
            _Entity.Comment = txtComment.Text;
            var errors = _Biz.Check(_Entity);
            if (errors == null || errors.Count == 0) errors = _Biz.Save(_Entity);
            if (errors != null && errors.Count > 0)
            {
                showErrors(errors);
                return;
            }
            EditedName = _Entity.Name;
            EditedProtocol = _Protocol;
            EditedUser = string.Empty;
            DialogResult = DialogResult.OK;
        }

        private void showErrors(ErrorList errors)
        {
            var builder = new StringBuilder();
            foreach (ErrorInfo info in errors) builder.Append(info.ErrorMessage).Append(Environment.NewLine);
            Common.ShowMessageError(builder.ToString(), Text);
        }
    }
}
