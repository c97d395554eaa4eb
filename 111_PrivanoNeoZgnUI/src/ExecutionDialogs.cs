/*
 * Builds three fixed-size Windows Forms dialogs in code for the client: a prompt asking whether to
 * wait for another running transfer, a waiting screen, and a result screen. ExecutionLayout places
 * caption/value label pairs on 24-pixel rows and buttons along the bottom. The first two dialogs
 * fill their five value labels from the TransferingDialog properties when they load. The result
 * dialog reads its own properties the same way, so callers set them before showing it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Privano.Neo.Zgn.UI
{
    // NeoZgnClient（109 GraphicInterface）の画面：排他の確認、待機、結果。GraphicInterface が使う。
    // 利用者・ファイル・送受信・サイクル番号・データファイルは TransferingDialog の値を表示します。

    /// <summary>画面を組む手伝い（見出しと値の並び、ボタン）。</summary>
    internal static class ExecutionLayout
    {
        internal static Label AddLine(Form form, int row, string caption)
        {
            // Rows start at y 14 and step by 24, so row 1 sits at 38 and row 5 at 134; captions go
            // at x 12 and values at x 130.
            form.Controls.Add(new Label { Text = caption, Location = new Point(12, 14 + row * 24), AutoSize = true });
            Label value = new Label { Location = new Point(130, 14 + row * 24), Size = new Size(300, 20), Name = "lblValue" + row };
            form.Controls.Add(value);
            return value;
        }

        internal static Button AddButton(Form form, string text, int index, EventHandler click)
        {
            // Buttons share y 200 and step 100 across: index 0 sits at x 240 and index 1 at 340,
            // whose right edge of 430 fits the 440-wide client area.
            Button button = new Button { Text = text, Size = new Size(90, 26), Location = new Point(240 + index * 100, 200) };
            button.Click += click;
            form.Controls.Add(button);
            return button;
        }

        /// <summary>
        /// Expects the five labels in AddTransfer's order: user, file, direction, cycle, data file.
        /// </summary>
        internal static void Fill(TransferingDialog dialog, Label[] values)
        {
            values[0].Text = dialog.User;
            values[1].Text = dialog.File;
            // A datagram type is added in full-width parentheses, so Send with type X shows
            // 'Send（X）'.
            values[2].Text = string.IsNullOrEmpty(dialog.DataGramType) ? dialog.SendOrReceive : dialog.SendOrReceive + "（" + dialog.DataGramType + "）";
            values[3].Text = dialog.Cycle;
            values[4].Text = dialog.DataFile;
        }

        internal static Label[] AddTransfer(Form form)
        {
            form.ClientSize = new Size(440, 236);
            form.FormBorderStyle = FormBorderStyle.FixedDialog;
            form.StartPosition = FormStartPosition.CenterScreen;
            // Rows start at 1, so row 0's space stays free for the heading label each dialog adds
            // at y 8.
            return new[] { AddLine(form, 1, "利用者"), AddLine(form, 2, "ファイル"), AddLine(form, 3, "送受信"), AddLine(form, 4, "サイクル番号"), AddLine(form, 5, "データファイル") };
        }
    }

    /// <summary>別の全銀通信が実行中のとき、終わるのを待つかを確かめます（OK＝待つ、キャンセル＝やめる）。</summary>
    public class frmExecutionExclusion : TransferingDialog
    {
        private readonly Label[] _values;

        public frmExecutionExclusion()
        {
            Name = "frmExecutionExclusion";
            DefaultNormalCursor = Cursors.Default;
            _values = ExecutionLayout.AddTransfer(this);
            Controls.Add(new Label { Text = "別の全銀通信が実行中です。終了を待って実行しますか。", Location = new Point(12, 8), AutoSize = true });
            AcceptButton = ExecutionLayout.AddButton(this, "OK", 0, OK_Clicked);
            // やめるだけで、実行中の転送の中止ではありません（Quit は呼びません）。
            CancelButton = ExecutionLayout.AddButton(this, "キャンセル", 1, (s, e) => { SetClickStatus(false, false, true); DialogResult = DialogResult.Cancel; });
        }

        protected override void Dialog_Load(object sender, EventArgs e)
        {
            base.Dialog_Load(sender, e);
            // The values are read at load time, so properties set after construction are shown.
            ExecutionLayout.Fill(this, _values);
        }
    }

    /// <summary>別の全銀通信の終了を待つ間の表示（キャンセルで中止）。</summary>
    public class frmExecutionWaiting : TransferingDialog
    {
        private readonly Label[] _values;

        public frmExecutionWaiting()
        {
            Name = "frmExecutionWaiting";
            _values = ExecutionLayout.AddTransfer(this);
            Controls.Add(new Label { Text = "別の全銀通信の終了を待っています。", Location = new Point(12, 8), AutoSize = true });
            // This cancel button uses the base Cancel_Clicked handler and is not assigned as
            // CancelButton, so Escape does not press it.
            ExecutionLayout.AddButton(this, "キャンセル", 1, Cancel_Clicked);
        }

        protected override void Dialog_Load(object sender, EventArgs e)
        {
            base.Dialog_Load(sender, e);
            ExecutionLayout.Fill(this, _values);
        }
    }

    /// <summary>全銀通信の結果（日時、戻り値、メッセージ）。</summary>
    public class frmExecutionResult : TransferingDialog
    {
        private readonly Label _dateTime;
        private readonly Label _returnCode;
        private readonly Label _file;
        private readonly TextBox _message;

        public string TransferedDateTime { get; set; }
        public Common.ReturnCode TransferedReturnCode { get; set; }
        public string TransferedResultMessage { get; set; }

        public frmExecutionResult()
        {
            Name = "frmExecutionResult";
            DefaultNormalCursor = Cursors.Default;
            ClientSize = new Size(440, 236);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            _dateTime = ExecutionLayout.AddLine(this, 0, "通信日時");
            _returnCode = ExecutionLayout.AddLine(this, 1, "戻り値");
            _file = ExecutionLayout.AddLine(this, 2, "ファイル");
            // The message box starts at y 86, just below row 2's value label, which spans 62 to
            // 82.
            _message = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical, Location = new Point(12, 86), Size = new Size(416, 104) };
            Controls.Add(_message);
            AcceptButton = ExecutionLayout.AddButton(this, "OK", 1, OK_Clicked);
        }

        protected override void Dialog_Load(object sender, EventArgs e)
        {
            base.Dialog_Load(sender, e);
            _dateTime.Text = TransferedDateTime;
            // Shows the number and then the member name, so a member N with value 2 appears as
            // '2（N）'.
            _returnCode.Text = string.Format("{0}（{1}）", (int)TransferedReturnCode, TransferedReturnCode);
            _file.Text = File;
            _message.Text = TransferedResultMessage;
        }
    }
}
