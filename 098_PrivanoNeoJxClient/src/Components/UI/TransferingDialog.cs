/*
 * Dialogs shown during a transfer: a base form holding the target (protocol, user, file,
 * direction, data file), an information label and a row of buttons, with subclasses that change
 * the title, buttons and text. Each button records its Result in LastResult and closes the form.
 * OnFormClosed then hands LastResult to the callback set by SetDialogClosedCallback. The text is
 * filled in on OnShown through the virtual showInformation, so properties set before Show appear.
 * frmExecution polls a caller-supplied check every 200 ms and closes itself with OK when the check
 * returns true.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using static Privano.Neo.Common;

namespace Privano.Neo.Components.UI
{
    // 通信中の画面（098 Engine / Program が使う）。
    // 待機（frmExecutionWaiting）、実行抑止の問い合わせ（frmExecutionExclusion）、実行中（frmExecution）、
    // 結果（frmExecutionResult）、中断（frmExecutionCancel）。

    /// <summary>通信の画面の基底：対象（プロトコル、利用者、ファイル、送受信区分、データファイル）と閉じたときの結果。</summary>
    public class TransferingDialog : Form
    {
        /// <summary>
        /// None remains when the form is closed without a button, for example from the title bar.
        /// </summary>
        public enum Result { None, OK, Cancelled }
        public delegate void DialogClosedCallback(Result result);

        /// <summary>
        /// Only one callback is held; setting another replaces the earlier one.
        /// </summary>
        private DialogClosedCallback closedCallback;
        protected readonly Label information = new Label();
        protected readonly FlowLayoutPanel buttons = new FlowLayoutPanel();

        public Result LastResult { get; protected set; }
        public string Protocol { get; set; }
        public string User { get; set; }
        public string File { get; set; }
        public SendOrReceive SendOrReceive { get; set; }
        public string TransmissionDataFile { get; set; }

        public TransferingDialog()
        {
            LastResult = Result.None;
            // All four text properties start empty; SendOrReceive keeps its enum default until a
            // caller sets it.
            Protocol = User = File = TransmissionDataFile = string.Empty;
            Text = "NeoJxClient";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MaximizeBox = MinimizeBox = false;
            ClientSize = new Size(420, 200);
            information.Dock = DockStyle.Fill;
            information.Padding = new Padding(12);
            buttons.Dock = DockStyle.Bottom;
            // Buttons are laid out from the right: in frmExecutionExclusion, "中止" is added first
            // and so sits rightmost, with "待つ" to its left.
            buttons.FlowDirection = FlowDirection.RightToLeft;
            buttons.Height = 40;
            Controls.Add(information);
            Controls.Add(buttons);
        }

        public void SetDialogClosedCallback(DialogClosedCallback callback)
        {
            closedCallback = callback;
        }

        protected Button addButton(string text, Result result)
        {
            Button button = new Button { Text = text, AutoSize = true };
            // LastResult is set before Close, so OnFormClosed and the callback see this button's
            // result.
            button.Click += (s, e) => { LastResult = result; Close(); };
            buttons.Controls.Add(button);
            return button;
        }

        protected string describeTarget()
        {
            // SendOrReceive is printed by its enum member name, and each item goes on its own
            // line.
            return string.Format("プロトコル：{0}\r\n利用者：{1}\r\nファイル：{2}\r\n送受信：{3}\r\nデータファイル：{4}",
                Protocol, User, File, SendOrReceive, TransmissionDataFile);
        }

        protected override void OnShown(EventArgs e)
        {
            // Shown handlers run first, then the text is filled in; in frmExecution this also
            // starts the polling timer.
            base.OnShown(e);
            showInformation();
        }

        protected virtual void showInformation()
        {
            information.Text = describeTarget();
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
            // The callback is invoked after the base class raises FormClosed, and it receives None
            // if no button set a result.
            if (closedCallback != null) closedCallback(LastResult);
        }
    }

    /// <summary>他の通信の終わりを待つ間の画面。中止で Cancelled。</summary>
    public class frmExecutionWaiting : TransferingDialog
    {
        public frmExecutionWaiting()
        {
            Text = "通信待機中";
            addButton("中止", Result.Cancelled);
        }

        protected override void showInformation()
        {
            information.Text = "他の通信が終わるのを待っています。\r\n\r\n" + describeTarget();
        }
    }

    /// <summary>他の通信が実行中のとき、待つ（OK）か止める（Cancelled）かを問う画面。</summary>
    public class frmExecutionExclusion : TransferingDialog
    {
        public frmExecutionExclusion()
        {
            Text = "通信の実行抑止";
            addButton("中止", Result.Cancelled);
            addButton("待つ", Result.OK);
        }

        protected override void showInformation()
        {
            information.Text = "他の通信が実行中です。終わるまで待ちますか。\r\n\r\n" + describeTarget();
        }
    }

    /// <summary>通信中の画面。通信のスレッドが終わると閉じ、中止で Cancelled。</summary>
    public class frmExecution : TransferingDialog
    {
        public delegate bool HasNecessityToCloseCallback();

        /// <summary>
        /// While this is null, the timer ticks without doing anything, and the form closes only
        /// through its button or an outside close.
        /// </summary>
        private HasNecessityToCloseCallback hasNecessityToClose;
        /// <summary>
        /// A Windows Forms timer, so Tick runs on the UI thread and can call Close directly.
        /// </summary>
        private readonly Timer watch = new Timer { Interval = 200 };

        /// <summary>接続先。</summary>
        public string Sending { get; set; }

        public frmExecution()
        {
            Text = "通信中";
            Sending = string.Empty;
            addButton("中止", Result.Cancelled);
            watch.Tick += (s, e) =>
            {
                if (hasNecessityToClose != null && hasNecessityToClose())
                {
                    // Stopped before Close so that no further tick calls the check again.
                    watch.Stop();
                    // Closing because the check returned true counts as OK, and the "中止" button
                    // gives Cancelled.
                    LastResult = Result.OK;
                    Close();
                }
            };
        }

        public void SetHasNecessityToClosseCallback(HasNecessityToCloseCallback callback)
        {
            hasNecessityToClose = callback;
        }

        protected override void showInformation()
        {
            information.Text = string.Format("{0} と通信しています。\r\n\r\n{1}", Sending, describeTarget());
            // Polling starts only once the form is shown, not when it is created.
            watch.Start();
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            // Stops on every kind of close, so the check is not called on a closed form.
            watch.Stop();
            base.OnFormClosed(e);
        }
    }

    /// <summary>結果の画面：日時、戻りコード、結果の文。</summary>
    public class frmExecutionResult : TransferingDialog
    {
        private readonly TextBox messages = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Bottom, Height = 90 };

        public string TransferedDateTime { get; set; }
        public ReturnCode TransferedReturnCode { get; set; }
        public string TransferedResultMessage { get; set; }

        public frmExecutionResult()
        {
            Text = "実行結果";
            TransferedDateTime = TransferedResultMessage = string.Empty;
            ClientSize = new Size(480, 260);
            Controls.Add(messages);
            messages.BringToFront();
            addButton("OK", Result.OK);
        }

        protected virtual string status()
        {
            // Only ReturnCode.Success gives "正常終了"; every other code gives "異常終了".
            return TransferedReturnCode == ReturnCode.Success ? "正常終了" : "異常終了";
        }

        protected override void showInformation()
        {
            // The return code is shown as its number, not its name.
            information.Text = string.Format("{0}\r\n日時：{1}\r\n戻りコード：{2}", status(), TransferedDateTime, (int)TransferedReturnCode);
            messages.Text = TransferedResultMessage;
        }
    }

    /// <summary>中断の結果の画面。</summary>
    public class frmExecutionCancel : frmExecutionResult
    {
        public frmExecutionCancel()
        {
            Text = "中断";
        }

        /// <summary>
        /// Replaces only the heading; the date, the return code and the message text are still
        /// shown.
        /// </summary>
        protected override string status()
        {
            return "中断しました。";
        }
    }
}
