/*
 * Edits one user-program step of an application flow: a program path, its argument list, and a
 * second program path and argument list on the fault tab. Loading builds a UserProgramBiz from the
 * parent's source and the step index and takes the entity from its Edit result before the base
 * load runs. OK commits the entity, checks it with a new biz built the same way, and either marks
 * the errors and keeps the form open or saves and hands off to the base handler. Closing with a
 * Yes confirmation runs the same OK path. The main argument grid treats its input and output
 * columns like radio buttons, keeping at most one checked row per column.
 */
using System;
using System.Windows.Forms;

using Privano.Neo.Afp.Biz;
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;

namespace Privano.Neo.Afp.UI
{
    public partial class frmUserApp : frmApplicationSettingBase
    {
        #region Constructors

        /// <summary>
        /// インスタンスを初期化します。
        /// </summary>
        public frmUserApp()
        {
            // Only builds the controls; the entity is not read until frm_Load, so nothing here may
            // depend on it.
            InitializeComponent();
        }

        /// <summary>
        /// アプリケーションフローと位置を指定してインスタンスを初期化します。
        /// </summary>
        /// <param name="entity">アプリケーションフロー</param>
        /// <param name="index">位置</param>
        public frmUserApp(ApplicationFlowEntity entity, int index)
            : base(entity, index)
        {
            InitializeComponent();
        }

        #endregion

        #region Methods

        /// <summary>
        /// 起動引数リスト初期化イベントを発生させます。
        /// </summary>
        /// <param name="sender">リスト初期化時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks>起動引数定義を読み込んだ状態でGUI表示する。</remarks>
        protected override void frm_Load(object sender, EventArgs e)
        {
            // 起動引数定義読み込み
            this.entity = new UserProgramBiz(((Privano.Neo.Base.BusinessLogics.Entities.Entity)this.parent).GetSource(), this.index).Edit();

            // 共通処理
            base.frm_Load(sender, e);
            // EditOnEnter puts a cell into edit mode as soon as it becomes current, so one click
            // is enough to toggle a checkbox or type an argument.
            this.grdProgramArguments.EditMode = DataGridViewEditMode.EditOnEnter;
            this.grdFaultProgramArguments.EditMode = DataGridViewEditMode.EditOnEnter;
            // Puts the caret in the name box on first display instead of in one of the grids.
            this.ActiveControl = this.txtName;
        }

        /// <summary>
        /// フォーム閉フォーム発生時のイベントです。
        /// </summary>
        /// <param name="sender">フォーム閉フォーム発生時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks>編集されていて、確認フラグがONの場合に編集保持の確認を表示する。</remarks>
        protected override void frm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // closingConfirmation is read only after the base handler has run, so whatever value
            // the base leaves in it decides whether the input is saved.
            base.frm_FormClosing(sender, e);

            // 入力内容を保存
            if (this.closingConfirmation == DialogResult.Yes)
            {
                // Runs the full commit, check and save path of OK; if the check finds errors, that
                // path marks them and returns without saving.
                this.btnOK_Click(this, new EventArgs());
            }
        }

        /// <summary>
        /// フォーム閉フォーム発生時のイベントです。
        /// </summary>
        /// <param name="sender">フォーム閉フォーム発生時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks></remarks>
        protected override void frm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Forces a garbage collection after the base cleanup has finished.
            base.frm_FormClosed(sender, e);

            // 明示的にGCを実行
            GC.Collect();
        }

        /// <summary>
        /// OKボタンをクリックされた時の処理を行います。
        /// </summary>
        /// <param name="sender">ClickイベントのSender</param>
        /// <param name="e">ClickイベントのParam</param>
        /// <remarks>入力チェックOKの場合は、入力内容を一次保存する。</remarks>
        protected override void btnOK_Click(object sender, EventArgs e)
        {
            // ウィンドウを閉じないようにする
            this.DialogResult = DialogResult.None;

            // 全コントロールの入力エラーをクリアする
            this.clearError();

            // Entityを更新する
            ((UserProgramEntity)this.entity).Commit();

            // Bizを作成する
            var biz = new UserProgramBiz(((Privano.Neo.Base.BusinessLogics.Entities.Entity)this.parent).GetSource(), this.index);

            // 入力チェックをするとエラーがある場合、エラー表示する
            var errorList = new ErrorList();
            // Check runs against the entity that was committed just above, so it sees the current
            // grid and text box values.
            errorList.AddRange(biz.Check(this.entity));
            // Any single error is enough to stop the save.
            if (0 < errorList.Count)
            {
                // DialogResult was set to None at the top of the method, so the form stays open
                // with the failing controls marked. The entity stays committed but is not saved.
                this.setError(errorList);/*エラーありの場合 */
                return;
            }

            // 保存する
            biz.Save(this.entity);

            // 共通処理
            base.btnOK_Click(sender, e);
        }

        /// <summary>
        /// 実行ファイル名のBrowseボタンをクリックされた時の処理を行います。
        /// </summary>
        /// <param name="sender">ClickイベントのSender</param>
        /// <param name="e">ClickイベントのParam</param>
        /// <remarks></remarks>
        private void btnExecuteFile_Click(object sender, EventArgs e)
        {
            // Passes the form caption, the target text box and a filter looked up under the key
            // "SearchProgramPathFilter".
            searchReadFileName(this.Text, this.txtProgramPath, this.getStatement("SearchProgramPathFilter"));
        }

        /// <summary>
        /// フォルト時実行ファイル名のBrowseボタンをクリックされた時の処理を行います。
        /// </summary>
        /// <param name="sender">ClickイベントのSender</param>
        /// <param name="e">ClickイベントのParam</param>
        /// <remarks></remarks>
        private void btnErrorExecuteFileName_Click(object sender, EventArgs e)
        {
            // Same as the main program browse, but writes into the fault program path box, using
            // the same filter key.
            searchReadFileName(this.Text, this.txtFaultProgramPath, this.getStatement("SearchProgramPathFilter"));
        }
        #endregion

        #region コントロールイベント

        /// <summary>
        /// 起動引数リストセルの値が変更された時の処理を行います。
        /// </summary>
        /// <param name="sender">セルの値が変更された時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks>列によっては、他の列の値もクリアする。</remarks>
        private void grdProgramArguments_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            //　ヘッダはチェックしない
            if (e.RowIndex < 0)
            {
                // A header cell reports row index -1, and it has no row to read.
                return;
            }

            // 処理を開始します
            Logging.DebugBegan();
            // Exceptions are logged at debug level and swallowed. If one is thrown before the
            // dirty flag or updateProperty, the change is not pushed to the entity. Example: row 0
            // has Input checked, and the user checks Input on row 2. Row 2's argument becomes
            // "@Auto" and row 0 is set to false. That assignment raises this event again for row 0
            // with a false value, which skips the radio block but still marks the entity dirty and
            // updates the property.
            try
            {
                // [入力]/[出力]列はラジオボタンの動き
                if (this.grdProgramArguments.Columns[e.ColumnIndex].Name.Equals("colIsInput") || this.grdProgramArguments.Columns[e.ColumnIndex].Name.Equals("colIsOutput"))
                {
                    // 選択された場合
                    if (this.grdProgramArguments.Rows[e.RowIndex].Cells[e.ColumnIndex].Value != null
                        && (bool)this.grdProgramArguments.Rows[e.RowIndex].Cells[e.ColumnIndex].Value)
                    {
                        // [値]列は"@Auto"をセットする
                        this.grdProgramArguments.Rows[e.RowIndex].Cells["colArgumentValue"].Value = "@Auto";

                        // その他行はfalseをセットする
                        for (Int32 i = 0; i < this.grdProgramArguments.Rows.Count; ++i)
                        {
                            // 自行以外の場合
                            if (i != e.RowIndex)
                            {
                                // [入力]/[出力]列
                                if ((bool)this.grdProgramArguments.Rows[i].Cells[e.ColumnIndex].Value)
                                {
                                    // falseをセットする
                                    this.grdProgramArguments.Rows[i].Cells[e.ColumnIndex].Value = false;
                                }
                            }
                        }
                    }
                }

                // 更新フラグを設定する
                this.entity.IsDirty = true;

                // プロパティを更新する
                this.updateProperty(this.grdProgramArguments, "ProgramArguments");
            }
            catch (Exception ex)
            {
                // 発生した例外を詳細レベルで記録
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 起動引数リストのセルがクリックされた時の処理を行います。
        /// </summary>
        /// <param name="sender">セルがクリックされた時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks></remarks>
        private void grdProgramArguments_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            // 処理を開始します
            Logging.DebugBegan();

            // ヘッダはチェックしない
            if (e.RowIndex < 0)
            {
                // Header clicks return before any column name is looked at, but after the debug
                // start has been logged.
                return;
            }
            // A checkbox click changes only the edit value until the edit ends. Calling EndEdit
            // commits it, so CellValueChanged, and with it the radio logic, runs at once rather
            // than when the user leaves the cell. The file-search branch writes the chosen path
            // into the argument cell of the clicked row and commits it the same way.
            try
            {
                // ファイル参照ボタン？
                if (this.grdProgramArguments.Columns[e.ColumnIndex].Name.Equals("btnFileSearch"))
                {
                    // ファイルを指定させる
                    this.searchReadFileName(this.Text, this.grdProgramArguments.Rows[e.RowIndex].Cells["colArgumentValue"], string.Empty);

                    // 編集を確定させる
                    this.grdProgramArguments.EndEdit();
                }

                // [入力]列がクリックされた時

                else if (this.grdProgramArguments.Columns[e.ColumnIndex].Name.Equals(this.colIsInput.Name))
                {
                    // 編集を確定させる
                    this.grdProgramArguments.EndEdit();
                }

                // [出力]列がクリックされた時
                else if (this.grdProgramArguments.Columns[e.ColumnIndex].Name.Equals(this.colIsOutput.Name))
                {
                    // 編集を確定させる
                    this.grdProgramArguments.EndEdit();
                }
            }
            catch (Exception ex)
            {
                // 発生した例外を詳細レベルで記録
                Logging.DebugException(ex);
            }
        }
        /// <summary>
        /// データグリッドビューがフォーカスを失う時の処理を行います。
        /// </summary>
        /// <param name="sender">フォーカスを失う時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks></remarks>
        protected override void grd_Leave(object sender, EventArgs e)
        {
            // The designer attaches this handler to the Leave event of both grids; it adds nothing
            // to the base behaviour.
            base.grd_Leave(sender, e);
        }



        /// <summary>
        /// 起動引数リスト行が削除された時の処理を行います。
        /// </summary>
        /// <param name="sender">行が削除された時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks></remarks>
        protected override void grd_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e)
        {
            // The designer wires this row-deletion handler to both grids, and it only defers to
            // the base.
            base.grd_UserDeletingRow(sender, e);
        }

        /// <summary>
        /// 実行ファイル異常時起動引数リストのセルがクリックされた時の処理を行います。
        /// </summary>
        /// <param name="sender">セルがクリックされた時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks></remarks>
        protected override void grdFaultProgramArguments_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            // The fault grid gets no local radio-button handling here; clicks go straight to the
            // base handler.
            base.grdFaultProgramArguments_CellContentClick(sender, e);
        }

        /// <summary>
        /// 実行ファイル異常時起動引数リストセルの値が変更された時の処理を行います。
        /// </summary>
        /// <param name="sender">セルの値が変更された時のイベント引数</param>
        /// <param name="e"></param>
        /// <remarks></remarks>
        protected override void grdFaultProgramArguments_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // The fault grid's value changes go only to the base handler, unlike the main grid,
            // which applies its own input/output rule first.
            base.grdFaultProgramArguments_CellValueChanged(sender, e);
        }
        #endregion

        /// <summary>
        /// Clears the current cell of both grids when the form first appears, so neither grid opens
        /// with a selected cell. With EditOnEnter set during load, a current cell would enter edit
        /// mode as soon as its grid took focus.
        /// </summary>
        private void frmUserApp_Shown(object sender, EventArgs e)
        {
            // 起動引数リストの選択セルを解除する
            this.grdProgramArguments.CurrentCell = null;

            // 実行ファイル異常時起動引数リストの選択セルを解除する
            this.grdFaultProgramArguments.CurrentCell = null;
        }
    }
}
