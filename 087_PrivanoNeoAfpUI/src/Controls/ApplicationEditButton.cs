/*
 * A button that opens an editing form chosen by type name. It passes the form the flow entity and
 * the application position, then reports back when the form closes. A click runs
 * `showEditingForm`, which builds the form through reflection, shows it modally and stores its
 * `DialogResult` in `Result`. It then raises `OnEdited`. `OnEdited` fires after every close
 * whatever the result, so handlers read `Result` to tell OK from cancel.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;

using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Base.Presentation;

namespace Privano.Neo.Afp.UI.Controls
{
    /// <summary>
    /// アプリケーション・フロー編集用のボタンを表す <see cref="Button"/> です。
    /// このボタンが生成する結果は<see cref="Entity"/> プロパティから参照できます。
    /// </summary>
    public class ApplicationEditButton : Button {

        #region コンストラクタ

        /// <summary>
        /// <see cref="ApplicationEditButton"/> インスタンスを初期化します。
        /// </summary>
        public ApplicationEditButton() {
            // `InitializeComponent` wires this button's Click event to
            // `applicationEditButton_Click`.
            this.InitializeComponent();
            this.OnEdited = null;
            this.Entity = null;
            this.Result = DialogResult.None;
            // The default holds only the short type name. showEditingForm prefixes
            // "Privano.Neo.Afp.UI.", so the value must name a type in that namespace inside this
            // assembly, for example "ClassesV1.frmApplicationSettingBase".
            _editingForm = typeof(frmBindingBase).Name;
        }

        #endregion

        #region プロパティ

        /// <summary>
        /// This position is passed both to the editing form's constructor and to the `OnEdited`
        /// event arguments.
        /// </summary>
        private int _applicationIndex;
        /// <summary>
        /// プロパティ値の取得、設定する。
        /// </summary>
        [Browsable(true),
        Category("動作"),
        DefaultValue(-1),
        Description("アプリケーション・フロー内での位置を設定・取得します。")]
        public int ApplicationIndex {
            get { return _applicationIndex; }
            set { _applicationIndex = value; }
        }

        private ApplicationFlowEntity _entity;
        /// <summary>
        /// プロパティ値を取得する。
        /// </summary>
        [Browsable(false)]
        public ApplicationFlowEntity Entity {
            get { return _entity; }
            set { _entity = value; }
        }

        /// <summary>
        /// Reset to None at the start of each `showEditingForm` and set to the form's
        /// `DialogResult` after the dialog closes.
        /// </summary>
        private DialogResult _result;
        /// <summary>
        /// プロパティ値を取得する。
        /// </summary>
        [Browsable(false)]
        public DialogResult Result {
            get { return _result; }
            protected set { _result = value; }
        }

        /// <summary>
        /// Holds the type name relative to "Privano.Neo.Afp.UI."; `showEditingForm` joins the two
        /// to find the form type.
        /// </summary>
        private string _editingForm;
        /// <summary>
        /// プロパティ値を取得する。
        /// </summary>
        [Browsable(true),
        Category("動作"),
        DefaultValue(""),
        Description("編集を行うフォームを設定・取得します。")]
        public string EditingForm {
            get { return _editingForm; }
            set { _editingForm = value; }
        }

        #endregion

        #region イベント

        /// <summary>
        /// アプリケーションの編集画面を閉じた後に発生するイベント
        /// </summary>
        public event ApplicationEditEventHandler OnEdited;

        #endregion

        #region イベント ハンドラ

        /// <summary>
        /// 本ボタンのクリックイベント(アプリケーション編集画面の表示)
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベントデータ</param>
        protected void applicationEditButton_Click(object sender, EventArgs e) {

            //編集用フォームの表示
            this.showEditingForm();

            //イベント
            if (this.OnEdited != null) {
                // The event arguments carry the same entity and position that were passed to the
                // form, not the dialog result.
                this.OnEdited(this, new ApplicationEditEventArgs(_entity, _applicationIndex));
            }
        }

        #endregion

        #region メソッド

        /// <summary>
        /// アプリケーション編集画面を表示する
        /// </summary>
        protected virtual void showEditingForm() {

            // Clearing `Result` first means a failure while building the form leaves None rather
            // than the previous result.
            this.Result = DialogResult.None;

            // コンストラクタ用のパラメータをセット
            Type[] paramType = {
                              typeof(ApplicationFlowEntity),
                              typeof(int)
                          };
            // The arguments must line up with `paramType`: the entity first, then the position.
            Object[] param = { 
                               _entity, 
                                _applicationIndex 
                             };

            //編集画面をインスタンス生成して表示
            frmBindingBase frm = 
                (frmBindingBase)Type.GetType("Privano.Neo.Afp.UI." + _editingForm)
                .GetConstructor(paramType).Invoke(param);
            // The form opens centred on its parent and blocks until it is closed. Its
            // `DialogResult` is read before `Dispose`.
            frm.StartPosition = FormStartPosition.CenterParent;
            frm.ShowDialog();

            //画面表示後の結果情報を登録
            this.Result = frm.DialogResult;

            //画面インスタンスの破棄
            frm.Dispose();
        }

        #endregion

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing) {
            // Only the designer container is disposed here. Each editing form is disposed at the
            // end of `showEditingForm`.
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// コンポーネントのデザイン用メソッドです。
        /// このメソッドの内容をコード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent() {
            this.SuspendLayout();
            // 
            // applicationEditButton
            // 
            this.Click += new System.EventHandler(this.applicationEditButton_Click);
            this.ResumeLayout(false);

        }

        #endregion
    }

    /// <summary> 
    /// アプリケーション編集完了時に送出されるイベントのイベント引数を格納します。 
    /// </summary> 
    public class ApplicationEditEventArgs : EventArgs {

        /// <summary>
        /// <see cref="ApplicationEditEventArgs"/> クラスの新しいインスタンスを初期化します。
        /// </summary>
        public ApplicationEditEventArgs() {
        }

        /// <summary>
        /// 指定したデータと位置でイベント引数を作成します。 
        /// </summary>
        /// <param name="entity">編集対象のデータ</param> 
        /// <param name="applicationIndex">編集対象のアプリケーションの位置</param> 
        public ApplicationEditEventArgs(Base.BusinessLogics.Entities.Entity entity, int applicationIndex) {
            // Stores the entity as the base `Entity` type, so handlers cast it back if they need
            // the flow entity.
            this.Entity = entity;
            this.ApplicationIndex = applicationIndex;
        }

        /// <summary>
        /// プロパティ値を取得する。
        /// </summary>
        public Base.BusinessLogics.Entities.Entity Entity { get; protected set; }

        /// <summary>
        /// プロパティ値を取得する。
        /// </summary>
        public int ApplicationIndex { get; protected set; }
    }

    /// <summary> 
    /// アプリケーション編集完了時に送出されるイベントを処理するメソッドを表します。 
    /// </summary> 
    public delegate void ApplicationEditEventHandler(object sender, ApplicationEditEventArgs e);
}
