/*
 * A base Windows Forms dialog for transfers records which of its OK, Continue or Cancel handlers
 * ran and turns that into a Result when the form closes. Each click handler sets one of three
 * flags through SetClickStatus. Dialog_FormClosed reads the flags in a fixed priority, stores
 * LastResult, then clears them so a reused dialog starts clean. Cancel also calls the Quit
 * delegate when one is assigned. The cursor switches to the standard arrow over enabled, visible
 * buttons and back to DefaultNormalCursor when the pointer leaves them.
 */
using System.ComponentModel;
using System.Windows.Forms;

using Privano.Neo.Base.Presentation;

namespace Privano.Neo.Zgn.UI {

   /// <summary>ネオMFD・転送ダイアログ(親クラス)</summary>
   public class TransferingDialog : Dialog {

      #region +++++ 定数・列挙体型 +++++

      /// <summary>ダイアログ終了理由</summary>
      public enum Result {

         /// <summary>何も操作されていない初期状態。</summary>
         None,

         /// <summary>OKボタンが押された。</summary>
         OK,

         /// <summary>Continueボタンが押された。</summary>
         Continue,

         /// <summary>閉じるボタンまたはCancelボタンが押された。</summary>
         Cancelled,

         /// <summary>その他の事由で終了された。（クラス内で設定可）</summary>
         Ended

      }

      #endregion


      #region +++++ フィールド +++++

      /// <summary>OKボタンが押されたかどうか</summary>
      protected bool isOkClicked;

      /// <summary>Continueボタンが押されたかどうか</summary>
      protected bool isContinueClicked;

      /// <summary>Cancelボタンが押されたかどうか</summary>
      protected bool isCancelClicked;

      /// <summary>いずれのボタンも押されず終了した時のデフォルト処理結果</summary>
      private Result defaultResultNoClick    = Result.Cancelled;

      /// <summary>通常時のマウスポインタ</summary>
      /// <remarks>欄外にある際はWaitCursor、欄内にある際はDefaultのスタイルになります。</remarks>
      private Cursor defaultNormalCursor     = Cursors.WaitCursor;

      #endregion


      #region +++++ プロパティ +++++

      /// <summary>
      /// Dialog_FormClosed uses this value only when no click handler set a flag before the close,
      /// for example when the form's close box is used.
      /// </summary>
      [Browsable(true)]
      [Category("データ")]
      [DefaultValue(typeof(Result), "Cancelled")]
      [Description("ボタンを押されずに終了する時のデフォルト処理結果コードを設定・取得します。")]
      public Result DefaultResultNoClick {
         get { return defaultResultNoClick; }
         set { defaultResultNoClick = value; }
      }

      /// <summary>
      /// Applied in the constructor and again in Dialog_Load, so a value set after construction
      /// takes effect when the dialog is shown. It is also restored when the pointer leaves a
      /// button.
      /// </summary>
      [Browsable(true)]
      [Category("表示")]
      [DefaultValue(typeof(Cursors), "Default")]
      [Description("通常時のマウスポインタを設定・取得します。")]
      public Cursor DefaultNormalCursor {
         get { return defaultNormalCursor; }
         set { defaultNormalCursor = value; }
      }

      /// <summary>ユーザー操作で終了した時の処理をもたせるデリゲート変数</summary>
      public QuitFromUserInterface Quit { get; set; }

      /// <summary>前回終了した時の処理結果コードを表します。</summary>
      [Browsable(false)]
      public Result LastResult { get; protected set; }


      /// <summary>
      /// The constructor sets User through DataFile to empty strings, while Protocol and NeoLog
      /// stay null until a caller assigns them.
      /// </summary>
      [Browsable(false)]
      public string Protocol { get; set; }

      [Browsable(false)]
      public string User { get; set; }

      [Browsable(false)]
      public string File { get; set; }

      [Browsable(false)]
      public string SendOrReceive { get; set; }

      [Browsable(false)]
      public string DataGramType { get; set; }

      [Browsable(false)]
      public string Cycle { get; set; }

      [Browsable(false)]
      public string DataFile { get; set; }

      [Browsable(false)]
      public Privano.Neo.Logging NeoLog { get; set; }

      #endregion


      #region +++++ メソッド +++++

      /// <summary>各ボタンの押下状態を設定</summary>
      protected void SetClickStatus(bool okClicked, bool continueClicked, bool cancelClicked) {

         Logging.DebugBegan();

         this.isOkClicked       = okClicked;

         this.isContinueClicked = continueClicked;

         this.isCancelClicked   = cancelClicked;

      }

      #endregion


      #region +++++++ デフォルトコンストラクタ・Disposeメソッド ++++++

      /// <summary>デフォルトコンストラクタ</summary>
      public TransferingDialog() {

         Logging.DebugBegan();

         // Must run before the cursor line below, because InitializeComponent sets the cursor to
         // Default and that line replaces it.
         InitializeComponent();

         this.Quit         = null;

         SetClickStatus(false, false, false);

         // LastResult stays None until the first close assigns it.
         this.LastResult   = TransferingDialog.Result.None;

         this.Cursor       = this.defaultNormalCursor;

         this.User         = string.Empty;

         this.File         = string.Empty;

         this.SendOrReceive= string.Empty;

         this.DataGramType = string.Empty;

         this.Cycle        = string.Empty;

         this.DataFile     = string.Empty;

      }

      /// <summary>ダイアログ読込時の処理</summary>
      protected override void Dialog_Load(object sender, System.EventArgs e) {

         Logging.DebugBegan();

         base.Dialog_Load(sender, e);

         // Re-applies the cursor after the base load, picking up any DefaultNormalCursor set after
         // construction.
         this.Cursor = this.defaultNormalCursor;

         return;

      }

      /// <summary>ダイアログ終了前の処理</summary>
      protected virtual void TransferingDialog_FormClosing(object sender, FormClosingEventArgs e) {

         Logging.DebugBegan();

         // Only forwards to the base closing handler. The result bookkeeping happens afterwards in
         // Dialog_FormClosed.
         base.Dialog_FormClosing(sender, e);

         return;

      }

      /// <summary>ダイアログ終了処理</summary>
      protected virtual void Dialog_FormClosed(object sender, FormClosedEventArgs e) {

         Logging.DebugBegan();

         // Any other value, such as None, becomes Cancel, so a close after Continue still reports
         // DialogResult.Cancel to the caller while LastResult is Continue.
         if (this.DialogResult != System.Windows.Forms.DialogResult.OK) {

            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;

         }

         // Cancel outranks Continue, which outranks OK. SetClickStatus sets exactly one flag per
         // click, so the last click wins, e.g. OK then Continue leaves (false, true, false) and
         // gives Continue.
         if (this.isCancelClicked) {
            this.LastResult = Result.Cancelled;

         }
         else if (this.isContinueClicked) {
            this.LastResult = Result.Continue;

         }
         else if (this.isOkClicked) {
            this.LastResult = Result.OK;

         }
         else {
            this.LastResult = this.defaultResultNoClick;
         }

         // Clearing stops a later close with no click from reusing this click and sends it to
         // DefaultResultNoClick instead.
         SetClickStatus(false, false, false);

         return;

      }

      /// <summary>yesButton_Click処理</summary>
      protected virtual void OK_Clicked(object sender, System.EventArgs e) {

         Logging.DebugBegan();

         // Only OK sets DialogResult, which closes a modally shown form in Windows Forms. Continue
         // and Cancel leave closing to other code.
         this.DialogResult = System.Windows.Forms.DialogResult.OK;

         //終了時の処理を設定しておく
         SetClickStatus(true, false, false);

         return;

      }

      /// <summary>continueButton_Click処理</summary>
      protected virtual void Continue_Clicked(object sender, System.EventArgs e) {

         Logging.DebugBegan();

         SetClickStatus(false, true, false);

         return;

      }

      /// <summary>noButton_Click処理</summary>
      protected virtual void Cancel_Clicked(object sender, System.EventArgs e) {

         Logging.DebugBegan();

         SetClickStatus(false, false, true);

         // The flag is set first, so if Quit closes the dialog, Dialog_FormClosed sees the cancel
         // and records Cancelled.
         if (this.Quit != null) {
            this.Quit();
         }

         return;

      }

      /// <summary>マウスポインタが欄内に入った時</summary>
      protected virtual void Button_MouseEnter(object sender, System.EventArgs e) {

         Logging.DebugBegan();

         //ボタンである必要あり
         System.Windows.Forms.Button thisButton = sender as System.Windows.Forms.Button;
         // These handlers are also attached to the form itself, where the sender is not a Button,
         // so the cast gives null and the cursor is left unchanged.
         if (thisButton == null) {
            return;
         }

         //ボタンが有効・表示中である必要あり
         if (!thisButton.Enabled || !thisButton.Visible) {
            return;
         }

         //欄内用のマウスポインタスタイルに変更
         this.Cursor = Cursors.Default;

         return;

      }

      /// <summary>マウスポインタが欄内を離れた時</summary>
      protected virtual void Button_MouseLeave(object sender, System.EventArgs e) {

         Logging.DebugBegan();

         //ボタンである必要あり
         System.Windows.Forms.Button thisButton = sender as System.Windows.Forms.Button;
         // Same guard as Button_MouseEnter: non-button senders and disabled or hidden buttons
         // leave the cursor as it is.
         if (thisButton == null) {
            return;
         }

         //ボタンが有効・表示中である必要あり
         if (!thisButton.Enabled || !thisButton.Visible) {
            return;
         }

         //デフォルトのマウスポインタスタイルに戻す
         this.Cursor = this.defaultNormalCursor;

         return;

      }

      /// <summary>クラス使用後自動コールでDispose</summary>
      protected override void Dispose(bool disposing) {
		// Releases the designer container before the base form disposal.
		if (disposing && (components != null)) {
			components.Dispose();
		}
		base.Dispose(disposing);
      }

      // NOTE: 以下のプロシージャは Windows フォーム デザイナで必要です。
      // コードの変更には Windows フォーム デザイナを使って開いた (.Designer.cs または: .designer.vb) ファイルを使用してください。
      private System.ComponentModel.IContainer components;

      #region +++++ コード +++++

      /// <summary>
      /// Applies resources from the class's resource file and hooks the form's own mouse and
      /// closing events. ResumeLayout(false) skips an immediate layout pass.
      /// </summary>
      private void InitializeComponent() {
         System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TransferingDialog));
         this.SuspendLayout();
         // 
         // TransferingDialog
         // 
         resources.ApplyResources(this, "$this");
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.Cursor = System.Windows.Forms.Cursors.Default;
         this.Name = "TransferingDialog";
         this.ShowInTaskbar = true;
         this.MouseEnter += new System.EventHandler(this.Button_MouseEnter);
         this.FormClosed += new FormClosedEventHandler(this.Dialog_FormClosed);
         this.MouseLeave += new System.EventHandler(this.Button_MouseLeave);
         this.FormClosing += new FormClosingEventHandler(this.TransferingDialog_FormClosing);
         this.ResumeLayout(false);

      }

      #endregion

      #endregion

   }

}
