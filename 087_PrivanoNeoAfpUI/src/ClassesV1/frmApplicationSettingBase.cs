/*
 * Edits one application of an application flow on a working copy and writes it back only when OK
 * is pressed. The constructor converts the parent entity's source flow into the `compatible` flow
 * and takes a clone of the application at `index`. `btnOK_Click` stores the clone in `compatible`,
 * converts that flow again, and copies the converted application into the parent's source flow at
 * the same index. `bindProperties` keeps the bound object in `_bd`. The grid handlers mark `_bd`
 * dirty, and `frm_FormClosing` reads that flag to decide whether to ask before discarding changes.
 * `setError` keeps the error count and shows error icons on controls found by name.
 */
using System;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace Privano.Neo.Afp.UI.ClassesV1 {
    /// <summary>
    /// アプリケーション設定画面の編集用フォームのベースクラスを表すフォームです。
    /// </summary>
    public partial class frmApplicationSettingBase : Privano.Neo.Afp.UI.frmApplicationSettingBase {

        #region フィールド

        /// <summary>
        ///  互換用のアプリケーションフロー
        /// </summary>
        protected DataAccess.ClassesV1.ApplicationFlow compatible;

        /// <summary>
        /// バインディング対象データアクセスリストのヘルパー
        /// </summary>
        private DataAccess.ClassesV1.BindingData _bd;

        /// <summary>
        /// ファイル監視から呼び出された場合のエラー有無
        /// </summary>
        private Int32 _ErrorCount = 0;
        #endregion
        #region コンストラクタ
        /// <summary>
        /// 編集用フォームを生成します。
        /// </summary>
        public frmApplicationSettingBase() {
            // Both fields start null, so with this constructor there is no flow to edit and the
            // closing prompt stays off until `bindProperties` sets `_bd`.
            this.InitializeComponent();
            this.compatible = null;
            this._bd = null;
        }

        /// <summary>
        /// 編集用フォームを、指定したアプリケーションフロー及び位置情報で初期化して生成します。
        /// </summary>
        /// <param name="applicationFlow">編集対象のアプリケーションフロー</param>
        /// <param name="applicationIndex">編集対象のアプリケーションの位置</param>
        public frmApplicationSettingBase(Object applicationFlow, int applicationIndex)
            : base(applicationFlow, applicationIndex) {

            // Reads `parent` and `index` after the base constructor has run. The parent must be an
            // `ApplicationFlowEntity` whose source is a ClassesV1 `ApplicationFlow`, otherwise the
            // casts throw.
            this.compatible = Biz.BusinessLogics.Convert((DataAccess.ClassesV1.ApplicationFlow)((Biz.Entities.ApplicationFlowEntity)parent).GetSource());
            this.clone = compatible.Sequence.Applications[index].Clone();
            // The clone is given the slot it came from and marked clean. Its `Parent` points at
            // the converted sequence, not the parent's own source.
            this.clone.Position = index;
            this.clone.IsDirty = false;
            this.clone.Parent = compatible.Sequence;
        }

        #endregion

        #region フォーム イベント ハンドラ
        /// <summary>
        /// アプリケーションのOKボタンイベント
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベントデータ</param>
        protected override void btnOK_Click(object sender, EventArgs e) {

            //値補正
            this.clone.RepairValues();
            
            //値設定
            this.compatible.Sequence.Applications[this.index] = this.clone;
            // The clone replaces the entry at `index` and the flow is marked dirty. The flow is
            // then converted once more, and only the application at that same index is copied into
            // the parent's source. Other positions in the parent's source are left as they were.
            this.compatible.IsDirty = true;

            //値設定
            DataAccess.ClassesV1.ApplicationFlow reload = Biz.BusinessLogics.Convert(this.compatible);
            ((DataAccess.ClassesV1.ApplicationFlow)((Biz.Entities.ApplicationFlowEntity)this.parent).GetSource())
                .Sequence.Applications[this.index] = reload.Sequence.Applications[this.index];
           // `DialogResult` is set to OK before `Close`, so `frm_FormClosing` skips the
           // unsaved-changes prompt, which only runs when the result is not OK.
           this.DialogResult = DialogResult.OK;
            this.Close();


        }

        /// <summary>
        /// フォームの Load イベントハンドラ
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベントデータ</param>
        protected override void frm_Load(object sender, EventArgs e) {
            //ヘルプファイル設定
            string key = string.Format("Privano.Neo.Afp.UI.Resources.{0}"
                , Resources.Statements.HelpIndex);
            // The resource name is the namespace prefix plus the `HelpIndex` statement.
            // `GetManifestResourceStream` returns null when no embedded resource has that name.
            // The `using` block disposes the stream once `SetHelp` returns.
            using (System.IO.Stream stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(key)) {
                Base.Presentation.WindowsUtility.SetHelp(this, stream, this.helpProvider);
            }
        }


        /// <summary>
        /// フォームが閉じられる前に発生するイベント
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベントデータ</param>
        protected override void frm_FormClosing(object sender, FormClosingEventArgs e) {

            // `closingConfirmation` is reset to No on every close attempt, so it only holds a
            // prompt answer from this attempt.
            this.closingConfirmation = DialogResult.No;

            //保存前に値が変更された場合
            if (this.ConfirmClosing &&
                this.DialogResult != DialogResult.OK &&
                this._bd != null && this._bd.IsDirty) {

                //変更した値をキャンセルしますか?
                this.closingConfirmation = MessageBox.Show(base.getStatement("MessageOfCancelWhenValuesAreChanged"),
                    this.Text, MessageBoxButtons.YesNoCancel,
                    MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1);
                 //上記メッセージでYesまたはNoを選択した場合
                if (this.closingConfirmation == DialogResult.No ||
                    this.closingConfirmation == DialogResult.Yes) {
                    // Yes or No lets the close go ahead, and the chosen answer stays in
                    // `closingConfirmation`.
                    return;
                }
                //上記メッセージでCancelを選択した場合
                else if (this.closingConfirmation == DialogResult.Cancel) {
                    // Cancel stops the form from closing and keeps the edits on screen.
                    e.Cancel = true;
                }

            }
        }

        #endregion

        #region メソッド
        /// <summary>
        /// コントロールにデータオブジェクトのプロパティをバインディングします。
        /// </summary>
        /// <param name="data">バインディング対象のデータオブジェクト</param>
        protected override void bindProperties(Object data) {
            // Binding happens at two levels. First the data object as a whole, if it is a
            // `BindingData` that says it binds. Then each of its properties marked with
            // `IsBindingAttribute`.
            DataAccess.ClassesV1.Attributes.IsBindingAttribute isBindingAttr = null;
            DataAccess.ClassesV1.Attributes.BindingTargetAttribute bindingTargetAttr = null;
            Control control = null;

            // Data that is not a `BindingData` leaves `_bd` null. That disables the closing
            // prompt, and the grid handlers that set `_bd.IsDirty` depend on `_bd` being set.
            this._bd = data as DataAccess.ClassesV1.BindingData;
            // The whole object is bound to the control named by its binding target, under the name
            // given by `GetBindingDataName`. If no control has that name, this step is skipped.
            if (this._bd != null && this._bd.GetIsBinding().IsBinding()) {
                Control ctlBindingTarget;
                ctlBindingTarget = this.findControl(this._bd.GetBindingTarget().GetName(), this);
                if (ctlBindingTarget != null) {
                    this.bindPropertyToControl(ctlBindingTarget, this._bd.GetBindingTarget().GetBindingType(),
                        data, this._bd.GetBindingDataName());
                }
            }

            // `GetProperties()` with no arguments returns only public properties.
            System.Reflection.PropertyInfo[] pis = data.GetType().GetProperties();
            foreach (System.Reflection.PropertyInfo pi in pis) {
                isBindingAttr = null;
                bindingTargetAttr = null;
                // Inherited attributes are included. If a property carries several attributes of
                // the same kind, the first one found is used.
                foreach (Object attr in pi.GetCustomAttributes(true)) {
                    if (isBindingAttr == null)
                        isBindingAttr = attr as Privano.Neo.Afp.DataAccess.ClassesV1.Attributes.IsBindingAttribute;
                    if (bindingTargetAttr == null)
                        bindingTargetAttr = attr as Privano.Neo.Afp.DataAccess.ClassesV1.Attributes.BindingTargetAttribute;
                }

                // A property is bound only when its `IsBindingAttribute` says so. The control is
                // then looked up by the name in its `BindingTargetAttribute`, and properties with
                // no matching control are skipped.
                if (isBindingAttr != null && isBindingAttr.IsBinding()) {
                    control = this.findControl(bindingTargetAttr.GetName(), this);
                    if (control != null) {
                        this.bindPropertyToControl(control, bindingTargetAttr.GetBindingType(), data, pi.Name);
                    }
                }
            }
        }
        /// <summary>
        /// エラー件数(編集用フォーム内で設定したエラー表示用件数を参照・変更)
        /// </summary>
        public Int32 ErrorCount {
            // Returns the count stored by `setError(ErrorList)` or last assigned through this
            // setter.
            get { return _ErrorCount; }
            set { _ErrorCount = value; }
        }

        /// <summary>
        /// コントロールの右上にエラーを表示します。
        /// </summary>
        /// <param name="control">コントロール</param>
        /// <param name="message">メッセージ</param>
        protected override void setError(Control control, string message) {
                // The icon goes at the top right of the control. The message is shown by the
                // form's error provider.
                this.errorProvider.SetIconAlignment(control, ErrorIconAlignment.TopRight);
                this.errorProvider.SetError(control, message);

        }

        /// <summary>
        /// エラー情報のコレクションの件数をエラー表示用件数として保持し、該当するコントロールにエラーを表示します。
        /// </summary>
        /// <param name="list">エラー情報のコレクション</param>
        protected override void setError(Privano.Neo.ErrorList list) {
            //エラー表示用件数
            this._ErrorCount = list.Count;

            //エラーメッセージ設定
            Control control = null;

            // The count is taken before any control lookup, so it includes errors whose controls
            // are not found. Each error must be an `ErrorInfoAfp`. One error can mark several
            // controls. For example, an error naming two controls where only one exists puts one
            // icon on screen but still counts as 1.
            foreach (Privano.Neo.ErrorInfo error in list) {
                Privano.Neo.Afp.Biz.ErrorInfoAfp errorAfp = (Privano.Neo.Afp.Biz.ErrorInfoAfp)error;
                foreach (String controlName in errorAfp.ControlNames) {
                    control = this.findControl(controlName, this);
                    if (control != null) {
                        this.setError(control, errorAfp.Message);
                    }
                }
            }
        }

        #endregion

        #region 実行設定：起動時パラメータ

        /// <summary>
        /// 引数フィールドの値の変更
        /// </summary>
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータ</param>
        protected override void grdFaultProgramArguments_CellValueChanged(object sender, DataGridViewCellEventArgs e) {
            Neo.Logging.DebugBegan();

            // A negative row index comes from the header row and is not a value edit.
            if (e.RowIndex < 0)
                return;
            // Any change in a data row marks the bound data dirty, which later makes
            // `frm_FormClosing` ask before discarding.
            this._bd.IsDirty = true;
        }

        /// <summary>
        /// 引数フィールドのクリックイベント
        /// </summary>
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータ</param>
        protected override void grdFaultProgramArguments_CellContentClick(object sender, DataGridViewCellEventArgs e) {
            Neo.Logging.DebugBegan();

            // Clicks on the header row are ignored.
            if (e.RowIndex < 0)
                return;

            DataGridView dgv = sender as DataGridView;
            if (dgv == null) return;


            // Reacts only to a button column headed "...". The file chosen in the dialog goes into
            // the same row's cell of the first column whose name contains "ArgumentValue".
            // `EndEdit` then commits it. For example, clicking "..." in row 2 fills row 2's
            // argument value. Any exception is logged and the click is otherwise ignored.
            try {
                //セルの取得
                System.Windows.Forms.DataGridViewColumn dgvc = dgv.Columns[e.ColumnIndex];
                //該当のセルが3点リーダー、列のヘッダーが「...」の場合
                if (dgvc.CellType == typeof(System.Windows.Forms.DataGridViewButtonCell) &&
                    dgvc.HeaderText.Equals("...")) {
                    //結果パスフィールドの検索し。ファイル選択ダイアログを表示してファイルの読み込み
                    string header = string.Empty;
                    foreach (System.Windows.Forms.DataGridViewColumn column in dgv.Columns) {
                        if (column.Name.Contains("ArgumentValue")) {
                            header = column.Name;
                            break;
                        }
                    }
                    // If no column name contains "ArgumentValue", `header` stays empty and no
                    // dialog is shown.
                    if (header.Contains("ArgumentValue")) {
                        this.searchReadFileName(this.Text, dgv.Rows[e.RowIndex].Cells[header], string.Empty);
                        dgv.EndEdit();
                    }
                }
            } catch (Exception ex) {
                Neo.Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 対象DataGridViewの行の削除時イベント
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベントデータ</param>
        protected override void grd_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e) {
            // Cancels every row delete the user starts in the grid, so rows cannot be removed this
            // way.
            e.Cancel = true;
        }

        /// <summary>
        /// 対象データグリッドビューからフォーカスが外れた際に、そのカレントセルをnullにする。
        /// </summary>
        /// <param name="sender">イベント送信元</param>
        /// <param name="e">イベントデータ</param>
        protected override void grd_Leave(object sender, EventArgs e) {
            DataGridView dgv = sender as DataGridView;
            if (dgv == null) return;
            // Clears the current cell when focus leaves, so the grid shows no selected cell while
            // inactive.
            dgv.CurrentCell = null;
        }
        #endregion

        #region 実行設定 : 受信なし時

        /// <summary>
        /// 引数フィールドの値の変更
        /// </summary>
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータ</param>
        protected override void grdNoReceiveFileProgramArguments_CellValueChanged(object sender, DataGridViewCellEventArgs e) {
            Neo.Logging.DebugBegan();

            // Same rules as the fault-time grid: header-row changes are ignored and any data-row
            // change marks the bound data dirty.
            if (e.RowIndex < 0)
                return;
            this._bd.IsDirty = true;
        }

        /// <summary>
        /// 引数フィールドのクリックイベント
        /// </summary>
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータ</param>
        protected override void grdNoReceiveFileProgramArguments_CellContentClick(object sender, DataGridViewCellEventArgs e) {
            Neo.Logging.DebugBegan();

            if (e.RowIndex < 0)
                return;

            DataGridView dgv = sender as DataGridView;
            if (dgv == null) return;

            // Same "..." handling as the fault-time grid: the chosen file goes into this row's
            // first "ArgumentValue" column, and exceptions are logged and swallowed.
            try {
                //セルの取得
                System.Windows.Forms.DataGridViewColumn dgvc = dgv.Columns[e.ColumnIndex];
                //該当のセルが3点リーダー、列のヘッダーが「...」の場合
                if (dgvc.CellType == typeof(System.Windows.Forms.DataGridViewButtonCell) &&
                    dgvc.HeaderText.Equals("...")) {
                    //結果パスフィールドの検索し。ファイル選択ダイアログを表示してファイルの読み込み
                    string header = string.Empty;
                    foreach (System.Windows.Forms.DataGridViewColumn column in dgv.Columns) {
                        if (column.Name.Contains("ArgumentValue")) {
                            header = column.Name;
                            break;
                        }
                    }
                    if (header.Contains("ArgumentValue")) {
                        this.searchReadFileName(this.Text, dgv.Rows[e.RowIndex].Cells[header], string.Empty);
                        dgv.EndEdit();
                    }
                }
            } catch (Exception ex) {
                Neo.Logging.DebugException(ex);
            }
            
        }
        #endregion
    }
}
