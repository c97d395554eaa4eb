/*
 * Shows a dialog that turns on and off one top-level any-processing entry and up to four child
 * entries in an application flow, and opens a sub-dialog to edit each of them. Checkbox states are
 * read from the flow's source object on load and after each successful edit. They are written back
 * into that same object only when OK is pressed. OK first writes the flags, then converts and
 * clones the entry and runs the entry checks for the parent and each child. On failure it marks
 * the failing checkbox and restores the saved flags; otherwise it hands over to the base OK
 * handling. _isFormLoad stops editors from opening while boxes are set from code, and closing with
 * unsaved flag changes asks whether to save, discard or stay.
 */
namespace Privano.Neo.Afp.UI
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;
	using Privano.Neo.Afp.Biz;
	using Privano.Neo.Afp.DataAccess;
	using Privano.Neo.Afp.DataAccess.ClassesV1;
	using Privano.Neo.Afp.Biz.Entities;
	using DataClasses = Privano.Neo.Afp.DataAccess.ClassesV1;
    using Privano.Neo.Afp.UI.ClassesV1;
	using Privano.Neo.Afp.UI.Resources;

    /// <summary>
    /// 複数任意処理アプリケーション仕様
    /// </summary>
    public class frmAnyMultiApp : frmApplicationSettingBase
	{
		/// <summary>
		/// Designer component container, released in Dispose.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		private Button btnCancel;
		private Button btnOK;
		private GroupBox grpAnyAppSettings;
		private Button btnEditFifth;
		private Button btnEditFourth;
		private Button btnEditThird;
		private Button btnEditSecond;
		private Button btnEditFirst;
		private CheckBox chkFifthAnyApp;
		private CheckBox chkFourthAnyApp;
		private Label label6;
		private CheckBox chkThirdAnyApp;
		private Label label5;
		private CheckBox chkSecondAnyApp;
		private Label label4;
		private CheckBox chkFirstAnyApp;
		private Label label3;
		private Label lblFifthAnyApp;
		private Label lblFourthAnyApp;
		private Label lblThirdAnyApp;
		private Label lblSecondAnyApp;
		private Label lblFirstAnyApp;
		/// <summary>
		/// Position of the entry in Sequence.Applications that every checkbox read and write here
		/// uses; only the two-argument constructor sets it, so the parameterless constructor leaves
		/// it at 0.
		/// </summary>
		private int _unitIndex;
		//FormLoad判定
		private bool _isFormLoad;

		/// <summary>
		/// コンストラクター
		/// </summary>
		public frmAnyMultiApp()
		{
			// Builds the controls only, so _unitIndex stays 0.
			InitializeComponent();
		}

		/// <summary>
		/// コンストラクタ
		/// </summary>
		/// <param name="parent">
		/// アプリケーションフローエンティティー
		/// </param>
		///<param name="index">
		/// <np>アプリケーションユニットインデクス</np>
		/// <np>0 ：任意処理アプリケーション</np>
		/// </param>
		public frmAnyMultiApp(ApplicationFlowEntity parent, int index)
			: base(parent, index)
		{
			InitializeComponent();
			// The same index is also passed to the base class. btnOK_Click clones at this.index,
			// while all source lookups in this class use _unitIndex; both come from this argument.
			_unitIndex = index;
		}

		/// <summary>
		/// フォームロードイベントハンドラー
		/// </summary>
		/// <param name="sender">イベントの送信者</param>
		/// <param name="e">イベントのバイナリ オブジェクト</param>
		private void frmAnyMultiApp_Load(object sender, EventArgs e)
		{
			Logging.DebugBegan();
			try
			{
				// Setting the boxes from the source raises CheckedChanged for each box whose value
				// changes. With _isFormLoad true, those handlers only restyle fonts and do not
				// open the editor dialogs.
				_isFormLoad = true;
                this.setCheckBoxAll();
				_isFormLoad = false;
				// The CheckedChanged handlers enable OK on every change, including those caused by
				// loading, so OK is disabled again here until the user toggles a box or completes
				// an edit.
				btnOK.Enabled = false;
			}
			catch (Exception ex)
			{
				// The exception is logged and its message reported through StaticData.PutError
				// under a fixed message code; the dialog stays open.
				Logging.DebugException(ex);
                StaticData.PutError("10202320", new string[] { ex.Message });
			}
		}

        /// <summary>
        /// フォームクローズイベントハンドラー
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmAnyMultiApp_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The prompt appears only when the dialog is not closing through a successful OK and
            // at least one checkbox differs from the source flags; closing with no changes shows
            // nothing.
            if (this.DialogResult != DialogResult.OK && isDirtyCheckBox())
            {
                this.closingConfirmation = DialogResult.No;
                // No lets the close go ahead without writing the checkbox states into the source,
                // and Cancel keeps the dialog open.
                this.closingConfirmation = MessageBox.Show(this.getStatement("MessageOfCancelWhenValuesAreChanged"), this.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1);

                if (this.closingConfirmation == DialogResult.Yes)
                {
                    // Yes saves through the normal OK path. If validation fails there, the flags
                    // still differ from the source and the close is cancelled.
                    this.btnOK_Click(sender, e);
                    e.Cancel = isDirtyCheckBox();
                }
                else if (this.closingConfirmation == DialogResult.No)
                {
                    // NOP
                }
                else if (this.closingConfirmation == DialogResult.Cancel)
                {
                    e.Cancel = true;
                }
            }
        }

        /// <summary>
		/// [OK]ボタンクリックイベントハンドラー
		/// </summary>
		/// <param name="sender">イベントの送信者</param>
		/// <param name="e">イベントのバイナリ オブジェクト</param>
		protected override void btnOK_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();
			try
			{
				// Removes error marks left by an earlier failed OK before the checks run again.
				this.clearError();

                //任意処理アプリケーション[申請処理]がチェックを行ってるかどうか
                if (!chkFirstAnyApp.Checked)
                {
                    // The top-level entry must stay active; while it is unchecked nothing is
                    // written to the source and the dialog stays open.
                    MessageBox.Show(Statements.WarningMessageOfAnyApply, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
                    return;
                }

                // The checkbox states are written into the source flow before cloning and
                // validation. The previous flags are restored when a check below fails and the
                // method returns.
                bool[] savedFlags = getActiveFlags();
                getCheckBoxValue();

                // Info is converted after getCheckBoxValue, so Info and the clone taken from it
                // already carry the edited IsActive flags that the checks below see.
                ApplicationFlow Info = BusinessLogics.Convert((DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource());
                clone = Info.Sequence.Applications[this.index].Clone();

                clone.IsDirty = true;

                ErrorList errList = null;
                string controlName = string.Empty;
                // 任意処理[申請処理]のエントリーチェック
                Control control = null;

                // エントリーチェック[True: 有効， False: 無効]
                StaticData.IsEntryCheck = true;
                // IsEntryCheck is turned on only around each Check call. The parent entry is
                // checked against the whole converted flow together with its clone.
                errList = new AnySetting(Info, clone).Check();
                StaticData.IsEntryCheck = false;

                // A null list and an empty list both mean the parent entry passed.
                if (errList != null && 0 < errList.Count)
                {
                    controlName = "chkFirstAnyApp";
                    control = this.findControl(controlName, this);
                    if (control != null)
                    {
                        this.setError(control, Statements.ErrorMessageOfAnyApply);
                    }
                    // Undoes getCheckBoxValue so the source again holds the flags it had before
                    // OK. The checkboxes keep the user's values, so the form still counts as
                    // dirty.
                    setActiveFlags(savedFlags);
                    return;
                }

                // Children of the clone are checked in array order, and the first failing child
                // ends the method, so one click marks at most one checkbox.
                for (int i = 0; i < ((Any)clone).ChildAny.Length; i++)
                {
                    ChildAnyType cany = ((Any)clone).ChildAny[i].Any;

                    // エントリーチェック[True: 有効， False: 無効]
                    StaticData.IsEntryCheck = true;
                    errList = new ChildAnySetting(cany, clone.Name).Check();
                    StaticData.IsEntryCheck = false;

                    if (errList != null && 0 < errList.Count)
                    {
                        // Child index i maps to the checkbox one place further on; for example,
                        // ChildAny[2] failing marks chkFourthAnyApp. Any index past 3 gives an
                        // empty control name.
                        switch (i)
                        {
                            case 0: controlName = "chkSecondAnyApp";
                                break;
                            case 1: controlName = "chkThirdAnyApp";
                                break;
                            case 2: controlName = "chkFourthAnyApp";
                                break;
                            case 3: controlName = "chkFifthAnyApp";
                                break;
                            default: controlName = string.Empty;
                                break;
                        }

                        control = this.findControl(controlName, this);
                        if (control != null)
                        {
                            this.setError(control, Statements.ErrorMessageOfAnyApply);
                        }
                        // Same flag restore as for a failing parent, so a failed OK leaves the
                        // source unchanged.
                        setActiveFlags(savedFlags);
                        return;
                    }
                }

                // 基本ダイアログのOKボタン処理を呼出し
				base.btnOK_Click(sender, e);
			}
			catch (Exception ex)
			{
				// Any exception during the checks is logged and reported with the same message
				// code as on load.
				Logging.DebugException(ex);
                StaticData.PutError("10202320", new string[] { ex.Message });
			}
		}

		/// <summary>
		/// [任意処理アプリケーション]編集ボタンをクリックすると起動する
		/// </summary>
		/// <param name="sender">イベントの送信者</param>
		/// <param name="e">イベントのバイナリ オブジェクト</param>
		private void btnEditFirst_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

            // Opens the editor for the top-level entry itself, with no child index, as a modal
            // dialog.
            frmAnyApp frm = new frmAnyApp((ApplicationFlowEntity)this.parent, this._unitIndex);
			frm.StartPosition = FormStartPosition.CenterParent;
			frm.ShowDialog();

            // Only an OK result re-reads the first checkbox from the source and enables OK; any
            // other result leaves the box as it was.
            if (frm.DialogResult == DialogResult.OK)
            {
                setCheckBoxFirst();
                btnOK.Enabled = true;
            }
			// ShowDialog does not dispose the form when it closes, so it is disposed here
			// explicitly.
			frm.Dispose();
		}

		/// <summary>
		/// [第1子アプリケーション]編集ボタンをクリックすると起動する
		/// </summary>
		/// <param name="sender">イベントの送信者</param>
		/// <param name="e">イベントのバイナリ オブジェクト</param>
		private void btnEditSecond_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			// Child index 0 selects ChildAny[0], the entry shown by chkSecondAnyApp; checkbox
			// names run one place ahead of child indexes.
			int childIndex = 0;

            frmAnyApp frm = new frmAnyApp((ApplicationFlowEntity)this.parent, this._unitIndex, childIndex);
			frm.StartPosition = FormStartPosition.CenterParent;
			frm.ShowDialog();

            if (frm.DialogResult == DialogResult.OK)
            {
                // Re-reads this child's flag and name from the source after the editor closed with
                // OK.
                setCheckBoxSecond();
                btnOK.Enabled = true;
            }
			frm.Dispose();
		}

		/// <summary>
		/// [第2子アプリケーション]編集ボタンをクリックすると起動する
		/// </summary>
		/// <param name="sender">イベントの送信者</param>
		/// <param name="e">イベントのバイナリ オブジェクト</param>
		private void btnEditThird_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			// Selects ChildAny[1], shown by chkThirdAnyApp.
			int childIndex = 1;

            frmAnyApp frm = new frmAnyApp((ApplicationFlowEntity)this.parent, this._unitIndex, childIndex);
			frm.StartPosition = FormStartPosition.CenterParent;
			frm.ShowDialog();

            if (frm.DialogResult == DialogResult.OK)
            {
                setCheckBoxThird();
                btnOK.Enabled = true;
            }
			frm.Dispose();
		}

		/// <summary>
		/// [第3子アプリケーション]編集ボタンをクリックすると起動する
		/// </summary>
		/// <param name="sender">イベントの送信者</param>
		/// <param name="e">イベントのバイナリ オブジェクト</param>
		private void btnEditFourth_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			// Selects ChildAny[2], shown by chkFourthAnyApp.
			int childIndex = 2;

            frmAnyApp frm = new frmAnyApp((ApplicationFlowEntity)this.parent, this._unitIndex, childIndex);
			frm.StartPosition = FormStartPosition.CenterParent;
			frm.ShowDialog();

            if (frm.DialogResult == DialogResult.OK)
            {
                setCheckBoxFourth();
                btnOK.Enabled = true;
            }
			frm.Dispose();
		}

		/// <summary>
		/// [第4子アプリケーション]編集ボタンをクリックすると起動する
		/// </summary>
		/// <param name="sender">イベントの送信者</param>
		/// <param name="e">イベントのバイナリ オブジェクト</param>
		private void btnEditFifth_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			// Selects ChildAny[3], shown by chkFifthAnyApp.
			int childIndex = 3;

            frmAnyApp frm = new frmAnyApp((ApplicationFlowEntity)this.parent, this._unitIndex, childIndex);
			frm.StartPosition = FormStartPosition.CenterParent;
			frm.ShowDialog();

            if (frm.DialogResult == DialogResult.OK)
            {
                setCheckBoxFifth();
                btnOK.Enabled = true;
            }
			frm.Dispose();
		}

        /// <summary>
        /// アプリケーションのチェックボックスの状態をチェック
        /// </summary>
        private void setCheckBoxAll()
        {
            // Called only from Load with _isFormLoad raised, so the check changes it causes do not
            // open editors.
            this.setCheckBoxFirst();
            this.setCheckBoxSecond();
            this.setCheckBoxThird();
            this.setCheckBoxFourth();
            this.setCheckBoxFifth();
        }

        /// <summary>
        /// 任意処理[申請処理]のチェックボックスの状態をチェック
        /// </summary>
        private void setCheckBoxFirst()
        {
            DataClasses.ApplicationFlow Info = (DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource();

            // Unlike the child setters, this has no null test: the entry at _unitIndex is cast
            // straight to Any, so it must be one.
            chkFirstAnyApp.Checked = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).IsActive;
            chkFirstAnyApp.Text = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).Name;
        }

        /// <summary>
        /// 第1任意処理[第1子アプリケーション]のチェックボックスの状態をチェック
        /// </summary>
        private void setCheckBoxSecond()
        {
            DataClasses.ApplicationFlow Info = (DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource();
            // A null child slot leaves its checkbox, caption and edit button as the designer set
            // them; only present children take their IsActive flag and name.
            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[0] != null)
            {
                chkSecondAnyApp.Checked = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[0].Any.IsActive;
                chkSecondAnyApp.Text = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[0].Any.Name;
                // The edit button follows the checkbox, so an inactive child cannot be edited from
                // here.
                btnEditSecond.Enabled = chkSecondAnyApp.Checked;
            }
        }

        /// <summary>
        /// 第2任意処理[第2子アプリケーション]のチェックボックスの状態をチェック
        /// </summary>
        private void setCheckBoxThird()
        {
            DataClasses.ApplicationFlow Info = (DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource();
            // Same as setCheckBoxSecond for ChildAny[1].
            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[1] != null)
            {
                chkThirdAnyApp.Checked = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[1].Any.IsActive;
                chkThirdAnyApp.Text = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[1].Any.Name;
                btnEditThird.Enabled = chkThirdAnyApp.Checked;
            }
        }

        /// <summary>
        /// 第3任意処理[第3子アプリケーション]のチェックボックスの状態をチェック
        /// </summary>
        private void setCheckBoxFourth()
        {
            DataClasses.ApplicationFlow Info = (DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource();
            // Same for ChildAny[2]. Indexes 0 to 3 are read, so ChildAny must have at least four
            // entries.
            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[2] != null)
            {
                chkFourthAnyApp.Checked = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[2].Any.IsActive;
                chkFourthAnyApp.Text = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[2].Any.Name;
                btnEditFourth.Enabled = chkFourthAnyApp.Checked;
            }
        }

        /// <summary>
        /// 第4任意処理[第4子アプリケーション]のチェックボックスの状態をチェック
        /// </summary>
        private void setCheckBoxFifth()
        {
            DataClasses.ApplicationFlow Info = (DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource();
            // Same for ChildAny[3].
            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[3] != null)
            {
                chkFifthAnyApp.Checked = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[3].Any.IsActive;
                chkFifthAnyApp.Text = ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[3].Any.Name;
                btnEditFifth.Enabled = chkFifthAnyApp.Checked;
            }
        }

        /// <summary>
        /// チェックボックスをまとめて判定
        /// </summary>
        /// <returns>チェックボックスの最新の状態と、Xmlの状態が相違しているかどうか問い合わせる</returns>
        private bool isDirtyCheckBox()
        {
            // Compares the parent first, then children 0 to 3, and the else-if chain stops at the
            // first difference. Null child slots are never compared. Example: if the source has
            // the parent active and ChildAny[1] inactive while chkThirdAnyApp is checked, the
            // result is true.
            bool flag = false;

            DataClasses.ApplicationFlow Info = (DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource();

            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).IsActive != chkFirstAnyApp.Checked)
            {
                flag = true;
            }
            else if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[0] != null && ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[0].Any.IsActive != chkSecondAnyApp.Checked)
            {
                flag = true;
            }
            else if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[1] != null && ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[1].Any.IsActive != chkThirdAnyApp.Checked)
            {
                flag = true;
            }
            else if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[2] != null && ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[2].Any.IsActive != chkFourthAnyApp.Checked)
            {
                flag = true;
            }
            else if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[3] != null && ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[3].Any.IsActive != chkFifthAnyApp.Checked)
            {
                flag = true;
            }
            return flag;
        }

        /// <summary>
        /// チェックボックスの状態をアプリケーション情報に反映
        /// </summary>
        private void getCheckBoxValue()
        {
            // Writes straight into the source object that the setCheckBox methods read, so after
            // this call isDirtyCheckBox finds no difference. Null child slots are skipped.
            DataClasses.ApplicationFlow Info = (DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource();

            ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).IsActive = chkFirstAnyApp.Checked;
            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[0] != null)
            {
                ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[0].Any.IsActive = chkSecondAnyApp.Checked;
            }
            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[1] != null)
            {
                ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[1].Any.IsActive = chkThirdAnyApp.Checked;
            }
            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[2] != null)
            {
                ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[2].Any.IsActive = chkFourthAnyApp.Checked;
            }
            if (((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[3] != null)
            {
                ((DataClasses.Any)Info.Sequence.Applications[this._unitIndex]).ChildAny[3].Any.IsActive = chkFifthAnyApp.Checked;
            }
        }

        /// <summary>
        /// アプリケーション情報の有効フラグを取得
        /// </summary>
        private bool[] getActiveFlags()
        {
            // Snapshots the source flags into a five-element array: index 0 is the parent, i+1 is
            // ChildAny[i]. A null child leaves false. Example: parent active, child 0 inactive,
            // child 1 null, child 2 active, child 3 null gives [true, false, false, true, false].
            DataClasses.Any any = (DataClasses.Any)((DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource()).Sequence.Applications[this._unitIndex];
            bool[] flags = new bool[5];
            flags[0] = any.IsActive;
            for (int i = 0; i < 4; i++)
            {
                if (any.ChildAny[i] != null)
                {
                    flags[i + 1] = any.ChildAny[i].Any.IsActive;
                }
            }
            return flags;
        }

        /// <summary>
        /// アプリケーション情報の有効フラグを設定
        /// </summary>
        private void setActiveFlags(bool[] flags)
        {
            // The inverse of getActiveFlags, expecting the same five-element layout. Slots that
            // are null now are skipped, so a false stored for a null child is never written.
            DataClasses.Any any = (DataClasses.Any)((DataClasses.ApplicationFlow)((ApplicationFlowEntity)this.parent).GetSource()).Sequence.Applications[this._unitIndex];
            any.IsActive = flags[0];
            for (int i = 0; i < 4; i++)
            {
                if (any.ChildAny[i] != null)
                {
                    any.ChildAny[i].Any.IsActive = flags[i + 1];
                }
            }
        }

        /// <summary>
        /// 任意処理申請処理のチェックボックス切替え
        /// </summary>
        /// <param name="sender">イベントの送信者</param>
        /// <param name="e">イベントのバイナリ オブジェクト</param>
        private void chkFirstAnyApp_CheckedChanged(object sender, EventArgs e)
        {
            bool isChecked = chkFirstAnyApp.Checked;
            // The edit button follows the checkbox; OK becomes enabled on every toggle, even back
            // to the original value.
            btnEditFirst.Enabled = isChecked;

            btnOK.Enabled = true;

            // Face name and size are captured so the new Font objects change only the style.
            string chkOldName = chkFirstAnyApp.Font.Name;
            float chkOldSize = chkFirstAnyApp.Font.Size;

            string lblOldName = lblFirstAnyApp.Font.Name;
            float lblOldSize = lblFirstAnyApp.Font.Size;

            string btnOldName = btnEditFirst.Font.Name;
            float btnOldSize = btnEditFirst.Font.Size;

            if (isChecked)
            {
                chkFirstAnyApp.Font = new Font(chkOldName, chkOldSize, FontStyle.Bold);
                lblFirstAnyApp.Font = new Font(lblOldName, lblOldSize, FontStyle.Bold);
                btnEditFirst.Font = new Font(btnOldName, btnOldSize, FontStyle.Bold);

                if (!_isFormLoad)
                {
                    // Opens the editor only for user changes; an OK result there re-reads this box
                    // from the source.
                    btnEditFirst_Click(sender, new System.EventArgs());
                }
            }
            else
            {
                // The top-level entry cannot be turned off: unchecking shows the warning and
                // re-checks the box. _isFormLoad is raised around the re-check so the nested
                // CheckedChanged call restyles the fonts without opening the editor.
                MessageBox.Show(Statements.WarningMessageOfAnyApply, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
				_isFormLoad = true;
                chkFirstAnyApp.Checked = true;
				_isFormLoad = false;
            }
        }

        /// <summary>
        /// 第1任意処理アプリケーションのチェックボックス切替え
        /// </summary>
        /// <param name="sender">イベントの送信者</param>
        /// <param name="e">イベントのバイナリ オブジェクト</param>
        private void chkSecondAnyApp_CheckedChanged(object sender, EventArgs e)
        {
            // Same toggle handling as the first box, but unchecking is allowed and restores
            // regular fonts.
            bool isChecked = chkSecondAnyApp.Checked;
            btnEditSecond.Enabled = isChecked;

            btnOK.Enabled = true;

            string chkOldName = chkSecondAnyApp.Font.Name;
            float chkOldSize = chkSecondAnyApp.Font.Size;

            string lblOldName = lblSecondAnyApp.Font.Name;
            float lblOldSize = lblSecondAnyApp.Font.Size;

            string btnOldName = btnEditSecond.Font.Name;
            float btnOldSize = btnEditSecond.Font.Size;

            if (isChecked)
            {
                chkSecondAnyApp.Font = new Font(chkOldName, chkOldSize, FontStyle.Bold);
                lblSecondAnyApp.Font = new Font(lblOldName, lblOldSize, FontStyle.Bold);
                btnEditSecond.Font = new Font(btnOldName, btnOldSize, FontStyle.Bold);
                
                if (!_isFormLoad)
                {
                    // Opens the ChildAny[0] editor at once when the user checks the box.
                    btnEditSecond_Click(sender, new System.EventArgs());
                }
            }
            else
            {
                // new Font(name, size) uses regular style, which undoes the bold set when the box
                // was checked.
                chkSecondAnyApp.Font = new Font(chkOldName, chkOldSize);
                lblSecondAnyApp.Font = new Font(lblOldName, lblOldSize);
                btnEditSecond.Font = new Font(btnOldName, btnOldSize);
            }
        }

        /// <summary>
        /// 第2任意処理アプリケーションのチェックボックス切替え
        /// </summary>
        /// <param name="sender">イベントの送信者</param>
        /// <param name="e">イベントのバイナリ オブジェクト</param>
        private void chkThirdAnyApp_CheckedChanged(object sender, EventArgs e)
        {
            // Toggle handling for ChildAny[2-1], the second child slot, mirroring
            // chkSecondAnyApp_CheckedChanged.
            bool isChecked = chkThirdAnyApp.Checked;
            btnEditThird.Enabled = isChecked;

            btnOK.Enabled = true;

            string chkOldName = chkThirdAnyApp.Font.Name;
            float chkOldSize = chkThirdAnyApp.Font.Size;

            string lblOldName = lblThirdAnyApp.Font.Name;
            float lblOldSize = lblThirdAnyApp.Font.Size;

            string btnOldName = btnEditThird.Font.Name;
            float btnOldSize = btnEditThird.Font.Size;

            if (isChecked)
            {
                chkThirdAnyApp.Font = new Font(chkOldName, chkOldSize, FontStyle.Bold);
                lblThirdAnyApp.Font = new Font(lblOldName, lblOldSize, FontStyle.Bold);
                btnEditThird.Font = new Font(btnOldName, btnOldSize, FontStyle.Bold);
                
                if (!_isFormLoad)
                {
                    // Opens the ChildAny[1] editor when the user checks the box.
                    btnEditThird_Click(sender, new System.EventArgs());
                }
            }
            else
            {
                chkThirdAnyApp.Font = new Font(chkOldName, chkOldSize);
                lblThirdAnyApp.Font = new Font(lblOldName, lblOldSize);
                btnEditThird.Font = new Font(btnOldName, btnOldSize);
            }
        }

        /// <summary>
        /// 第3任意処理アプリケーションのチェックボックス切替え
        /// </summary>
        /// <param name="sender">イベントの送信者</param>
        /// <param name="e">イベントのバイナリ オブジェクト</param>
        private void chkFourthAnyApp_CheckedChanged(object sender, EventArgs e)
        {
            // Toggle handling for the ChildAny[2] slot, mirroring the other child boxes.
            bool isChecked = chkFourthAnyApp.Checked;
            btnEditFourth.Enabled = isChecked;

            btnOK.Enabled = true;

            string chkOldName = chkFourthAnyApp.Font.Name;
            float chkOldSize = chkFourthAnyApp.Font.Size;

            string lblOldName = lblFourthAnyApp.Font.Name;
            float lblOldSize = lblFourthAnyApp.Font.Size;

            string btnOldName = btnEditFourth.Font.Name;
            float btnOldSize = btnEditFourth.Font.Size;

            if (isChecked)
            {
                chkFourthAnyApp.Font = new Font(chkOldName, chkOldSize, FontStyle.Bold);
                lblFourthAnyApp.Font = new Font(lblOldName, lblOldSize, FontStyle.Bold);
                btnEditFourth.Font = new Font(btnOldName, btnOldSize, FontStyle.Bold);
                
                if (!_isFormLoad)
                {
                    // Opens the ChildAny[2] editor when the user checks the box.
                    btnEditFourth_Click(sender, new System.EventArgs());
                }
            }
            else
            {
                chkFourthAnyApp.Font = new Font(chkOldName, chkOldSize);
                lblFourthAnyApp.Font = new Font(lblOldName, lblOldSize);
                btnEditFourth.Font = new Font(btnOldName, btnOldSize);
            }
        }

        /// <summary>
        /// 第4任意処理アプリケーションのチェックボックス切替え
        /// </summary>
        /// <param name="sender">イベントの送信者</param>
        /// <param name="e">イベントのバイナリ オブジェクト</param>
        private void chkFifthAnyApp_CheckedChanged(object sender, EventArgs e)
        {
            // Toggle handling for the ChildAny[3] slot, mirroring the other child boxes.
            bool isChecked = chkFifthAnyApp.Checked;
            btnEditFifth.Enabled = isChecked;

            btnOK.Enabled = true;

            string chkOldName = chkFifthAnyApp.Font.Name;
            float chkOldSize = chkFifthAnyApp.Font.Size;

            string lblOldName = lblFifthAnyApp.Font.Name;
            float lblOldSize = lblFifthAnyApp.Font.Size;

            string btnOldName = btnEditFifth.Font.Name;
            float btnOldSize = btnEditFifth.Font.Size;

            if (isChecked)
            {
                chkFifthAnyApp.Font = new Font(chkOldName, chkOldSize, FontStyle.Bold);
                lblFifthAnyApp.Font = new Font(lblOldName, lblOldSize, FontStyle.Bold);
                btnEditFifth.Font = new Font(btnOldName, btnOldSize, FontStyle.Bold);

                if (!_isFormLoad)
                {
                    // Opens the ChildAny[3] editor when the user checks the box.
                    btnEditFifth_Click(sender, new System.EventArgs());
                }
            }
            else
            {
                // Unchecking returns the checkbox, label and edit button to regular style.
                chkFifthAnyApp.Font = new Font(chkOldName, chkOldSize);
                lblFifthAnyApp.Font = new Font(lblOldName, lblOldSize);
                btnEditFifth.Font = new Font(btnOldName, btnOldSize);
            }
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
		/// 使用中のリソースをすべてクリーンアップします。
		/// </summary>
		/// <param name="disposing">
		/// マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
		protected override void Dispose(bool disposing)
		{
			// The designer container is disposed only when disposing is true and the container
			// exists; base.Dispose then releases the form and its controls.
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			ComponentResourceManager resources = new ComponentResourceManager(typeof(frmAnyMultiApp));
			this.btnCancel = new System.Windows.Forms.Button();
			this.btnOK = new System.Windows.Forms.Button();
			this.grpAnyAppSettings = new System.Windows.Forms.GroupBox();
			this.lblFifthAnyApp = new System.Windows.Forms.Label();
			this.lblFourthAnyApp = new System.Windows.Forms.Label();
			this.lblThirdAnyApp = new System.Windows.Forms.Label();
			this.lblSecondAnyApp = new System.Windows.Forms.Label();
			this.lblFirstAnyApp = new System.Windows.Forms.Label();
			this.btnEditFifth = new System.Windows.Forms.Button();
			this.btnEditFourth = new System.Windows.Forms.Button();
			this.btnEditThird = new System.Windows.Forms.Button();
			this.btnEditSecond = new System.Windows.Forms.Button();
			this.btnEditFirst = new System.Windows.Forms.Button();
			this.chkFifthAnyApp = new System.Windows.Forms.CheckBox();
			this.chkFourthAnyApp = new System.Windows.Forms.CheckBox();
			this.label6 = new System.Windows.Forms.Label();
			this.chkThirdAnyApp = new System.Windows.Forms.CheckBox();
			this.label5 = new System.Windows.Forms.Label();
			this.chkSecondAnyApp = new System.Windows.Forms.CheckBox();
			this.label4 = new System.Windows.Forms.Label();
			this.chkFirstAnyApp = new System.Windows.Forms.CheckBox();
			this.label3 = new System.Windows.Forms.Label();
			((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
			this.grpAnyAppSettings.SuspendLayout();
			this.SuspendLayout();
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			resources.ApplyResources(this.btnCancel, "btnCancel");
			this.btnCancel.Name = "btnCancel";
			this.helpProvider.SetShowHelp(this.btnCancel, ((bool)(resources.GetObject("btnCancel.ShowHelp"))));
			this.btnCancel.UseVisualStyleBackColor = true;
			// 
			// btnOK
			// 
			resources.ApplyResources(this.btnOK, "btnOK");
			this.btnOK.Name = "btnOK";
			this.helpProvider.SetShowHelp(this.btnOK, ((bool)(resources.GetObject("btnOK.ShowHelp"))));
			this.btnOK.UseVisualStyleBackColor = true;
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// grpAnyAppSettings
			// 
			this.grpAnyAppSettings.Controls.Add(this.lblFifthAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.lblFourthAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.lblThirdAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.lblSecondAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.lblFirstAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.btnEditFifth);
			this.grpAnyAppSettings.Controls.Add(this.btnEditFourth);
			this.grpAnyAppSettings.Controls.Add(this.btnEditThird);
			this.grpAnyAppSettings.Controls.Add(this.btnEditSecond);
			this.grpAnyAppSettings.Controls.Add(this.btnEditFirst);
			this.grpAnyAppSettings.Controls.Add(this.chkFifthAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.chkFourthAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.label6);
			this.grpAnyAppSettings.Controls.Add(this.chkThirdAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.label5);
			this.grpAnyAppSettings.Controls.Add(this.chkSecondAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.label4);
			this.grpAnyAppSettings.Controls.Add(this.chkFirstAnyApp);
			this.grpAnyAppSettings.Controls.Add(this.label3);
			resources.ApplyResources(this.grpAnyAppSettings, "grpAnyAppSettings");
			this.grpAnyAppSettings.Name = "grpAnyAppSettings";
			this.helpProvider.SetShowHelp(this.grpAnyAppSettings, ((bool)(resources.GetObject("grpAnyAppSettings.ShowHelp"))));
			this.grpAnyAppSettings.TabStop = false;
			// 
			// lblFifthAnyApp
			// 
			resources.ApplyResources(this.lblFifthAnyApp, "lblFifthAnyApp");
			this.lblFifthAnyApp.Name = "lblFifthAnyApp";
			this.helpProvider.SetShowHelp(this.lblFifthAnyApp, ((bool)(resources.GetObject("lblFifthAnyApp.ShowHelp"))));
			// 
			// lblFourthAnyApp
			// 
			resources.ApplyResources(this.lblFourthAnyApp, "lblFourthAnyApp");
			this.lblFourthAnyApp.Name = "lblFourthAnyApp";
			this.helpProvider.SetShowHelp(this.lblFourthAnyApp, ((bool)(resources.GetObject("lblFourthAnyApp.ShowHelp"))));
			// 
			// lblThirdAnyApp
			// 
			resources.ApplyResources(this.lblThirdAnyApp, "lblThirdAnyApp");
			this.lblThirdAnyApp.Name = "lblThirdAnyApp";
			this.helpProvider.SetShowHelp(this.lblThirdAnyApp, ((bool)(resources.GetObject("lblThirdAnyApp.ShowHelp"))));
			// 
			// lblSecondAnyApp
			// 
			resources.ApplyResources(this.lblSecondAnyApp, "lblSecondAnyApp");
			this.lblSecondAnyApp.Name = "lblSecondAnyApp";
			this.helpProvider.SetShowHelp(this.lblSecondAnyApp, ((bool)(resources.GetObject("lblSecondAnyApp.ShowHelp"))));
			// 
			// lblFirstAnyApp
			// 
			resources.ApplyResources(this.lblFirstAnyApp, "lblFirstAnyApp");
			this.lblFirstAnyApp.Name = "lblFirstAnyApp";
			this.helpProvider.SetShowHelp(this.lblFirstAnyApp, ((bool)(resources.GetObject("lblFirstAnyApp.ShowHelp"))));
			// 
			// btnEditFifth
			// 
			resources.ApplyResources(this.btnEditFifth, "btnEditFifth");
			this.btnEditFifth.Name = "btnEditFifth";
			this.helpProvider.SetShowHelp(this.btnEditFifth, ((bool)(resources.GetObject("btnEditFifth.ShowHelp"))));
			this.btnEditFifth.UseVisualStyleBackColor = true;
			this.btnEditFifth.Click += new System.EventHandler(this.btnEditFifth_Click);
			// 
			// btnEditFourth
			// 
			resources.ApplyResources(this.btnEditFourth, "btnEditFourth");
			this.btnEditFourth.Name = "btnEditFourth";
			this.helpProvider.SetShowHelp(this.btnEditFourth, ((bool)(resources.GetObject("btnEditFourth.ShowHelp"))));
			this.btnEditFourth.UseVisualStyleBackColor = true;
			this.btnEditFourth.Click += new System.EventHandler(this.btnEditFourth_Click);
			// 
			// btnEditThird
			// 
			resources.ApplyResources(this.btnEditThird, "btnEditThird");
			this.btnEditThird.Name = "btnEditThird";
			this.helpProvider.SetShowHelp(this.btnEditThird, ((bool)(resources.GetObject("btnEditThird.ShowHelp"))));
			this.btnEditThird.UseVisualStyleBackColor = true;
			this.btnEditThird.Click += new System.EventHandler(this.btnEditThird_Click);
			// 
			// btnEditSecond
			// 
			resources.ApplyResources(this.btnEditSecond, "btnEditSecond");
			this.btnEditSecond.Name = "btnEditSecond";
			this.helpProvider.SetShowHelp(this.btnEditSecond, ((bool)(resources.GetObject("btnEditSecond.ShowHelp"))));
			this.btnEditSecond.UseVisualStyleBackColor = true;
			this.btnEditSecond.Click += new System.EventHandler(this.btnEditSecond_Click);
			// 
			// btnEditFirst
			// 
			resources.ApplyResources(this.btnEditFirst, "btnEditFirst");
			this.btnEditFirst.Name = "btnEditFirst";
			this.helpProvider.SetShowHelp(this.btnEditFirst, ((bool)(resources.GetObject("btnEditFirst.ShowHelp"))));
			this.btnEditFirst.UseVisualStyleBackColor = true;
    this.btnEditFirst.Click += new System.EventHandler(this.btnEditFirst_Click);
			// 
			// chkFifthAnyApp
			// 
			resources.ApplyResources(this.chkFifthAnyApp, "chkFifthAnyApp");
			this.chkFifthAnyApp.Name = "chkFifthAnyApp";
			this.helpProvider.SetShowHelp(this.chkFifthAnyApp, ((bool)(resources.GetObject("chkFifthAnyApp.ShowHelp"))));
			this.chkFifthAnyApp.UseVisualStyleBackColor = true;
			this.chkFifthAnyApp.CheckedChanged += new System.EventHandler(this.chkFifthAnyApp_CheckedChanged);
			// 
			// chkFourthAnyApp
			// 
			resources.ApplyResources(this.chkFourthAnyApp, "chkFourthAnyApp");
			this.chkFourthAnyApp.Name = "chkFourthAnyApp";
			this.helpProvider.SetShowHelp(this.chkFourthAnyApp, ((bool)(resources.GetObject("chkFourthAnyApp.ShowHelp"))));
			this.chkFourthAnyApp.UseVisualStyleBackColor = true;
			this.chkFourthAnyApp.CheckedChanged += new System.EventHandler(this.chkFourthAnyApp_CheckedChanged);
			// 
			// label6
			// 
			resources.ApplyResources(this.label6, "label6");
			this.label6.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label6.Name = "label6";
			this.helpProvider.SetShowHelp(this.label6, ((bool)(resources.GetObject("label6.ShowHelp"))));
			// 
			// chkThirdAnyApp
			// 
			resources.ApplyResources(this.chkThirdAnyApp, "chkThirdAnyApp");
			this.chkThirdAnyApp.Name = "chkThirdAnyApp";
			this.helpProvider.SetShowHelp(this.chkThirdAnyApp, ((bool)(resources.GetObject("chkThirdAnyApp.ShowHelp"))));
			this.chkThirdAnyApp.UseVisualStyleBackColor = true;
			this.chkThirdAnyApp.CheckedChanged += new System.EventHandler(this.chkThirdAnyApp_CheckedChanged);
			// 
			// label5
			// 
			resources.ApplyResources(this.label5, "label5");
			this.label5.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label5.Name = "label5";
			this.helpProvider.SetShowHelp(this.label5, ((bool)(resources.GetObject("label5.ShowHelp"))));
			// 
			// chkSecondAnyApp
			// 
			resources.ApplyResources(this.chkSecondAnyApp, "chkSecondAnyApp");
			this.chkSecondAnyApp.Name = "chkSecondAnyApp";
			this.helpProvider.SetShowHelp(this.chkSecondAnyApp, ((bool)(resources.GetObject("chkSecondAnyApp.ShowHelp"))));
			this.chkSecondAnyApp.UseVisualStyleBackColor = true;
			this.chkSecondAnyApp.CheckedChanged += new System.EventHandler(this.chkSecondAnyApp_CheckedChanged);
			// 
			// label4
			// 
			resources.ApplyResources(this.label4, "label4");
			this.label4.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label4.Name = "label4";
			this.helpProvider.SetShowHelp(this.label4, ((bool)(resources.GetObject("label4.ShowHelp"))));
			// 
			// chkFirstAnyApp
			// 
			resources.ApplyResources(this.chkFirstAnyApp, "chkFirstAnyApp");
			this.chkFirstAnyApp.Name = "chkFirstAnyApp";
			this.helpProvider.SetShowHelp(this.chkFirstAnyApp, ((bool)(resources.GetObject("chkFirstAnyApp.ShowHelp"))));
			this.chkFirstAnyApp.UseVisualStyleBackColor = true;
			this.chkFirstAnyApp.CheckedChanged += new System.EventHandler(this.chkFirstAnyApp_CheckedChanged);
			// 
			// label3
			// 
			resources.ApplyResources(this.label3, "label3");
			this.label3.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label3.Name = "label3";
			this.helpProvider.SetShowHelp(this.label3, ((bool)(resources.GetObject("label3.ShowHelp"))));
			// 
			// frmAnyMultiApp
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.grpAnyAppSettings);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnOK);
			this.Name = "frmAnyMultiApp";
			this.helpProvider.SetShowHelp(this, ((bool)(resources.GetObject("$this.ShowHelp"))));
			this.Load += new System.EventHandler(this.frmAnyMultiApp_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmAnyMultiApp_FormClosing);
			this.Controls.SetChildIndex(this.btnOK, 0);
			this.Controls.SetChildIndex(this.btnCancel, 0);
			this.Controls.SetChildIndex(this.grpAnyAppSettings, 0);
			((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
			this.grpAnyAppSettings.ResumeLayout(false);
			this.grpAnyAppSettings.PerformLayout();
			this.ResumeLayout(false);

		}
		#endregion

	}
}
