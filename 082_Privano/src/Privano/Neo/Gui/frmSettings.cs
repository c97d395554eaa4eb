// frmSettings：フローの設定画面（新規 / 編集 / 複写）。084 ApplicationFlowEntity が結ぶ
// コントロール名（txtName, grpType / rdo*, txtInputDataFileName, txtOutputDataFileName, chk* / lbl* / btnEdit*, nxtComment）を
// 素朴に縦に並べ、各処理の設定は 087 の画面（ユーザープログラム frmUserApp、変換 frmAnyMultiApp）を ApplicationEditButton で開きます。
// 通信の処理（3番目）は設定画面を持たないので、有効・無効だけを切り替えます。保存は 084 ApplicationFlowBiz の Check / Save。
using System;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.UI.Controls;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Base.Presentation.Controls;
using Privano.Neo.UI;
using ClassesV1 = Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Gui
{
    public class frmSettings : frmBindingBase
    {
        /// <summary>
        /// Each entry is the suffix for the "lbl", "chk" and "btnEdit" control names, and
        /// refreshSteps finds controls by those names from the entity's BindingTarget attributes.
        /// The array index is also the ApplicationIndex given to an edit button. The loop in the
        /// constructor indexes EditingForms, chkSteps and btnEdits with the same i, so all four
        /// must have six entries.
        /// </summary>
        private static readonly string[] Steps = { "First", "Second", "Third", "Fourth", "Fifth", "Sixth" };
        // 各処理の設定画面（087 の型名。空は設定画面なし）：ユーザープログラム、変換、通信、変換、マージ、ユーザープログラム
        private static readonly string[] EditingForms = { "frmUserApp", "frmAnyMultiApp", "", "frmAnyMultiApp", "", "frmUserApp" };

        /// <summary>
        /// Used in frm_Load to load or create the flow, and in btnOK_Click to check and save it.
        /// </summary>
        private readonly ApplicationFlowBiz _Biz = new ApplicationFlowBiz();
        /// <summary>
        /// "Edit" and "Copy" choose how frm_Load loads the flow, and any other value creates a new
        /// one. "Edit" also skips the existence check on OK.
        /// </summary>
        private readonly string _Mode;
        private readonly string _Protocol;
        private readonly string _Flow;
        /// <summary>
        /// Null until frm_Load succeeds, and refreshSteps returns at once while it is null.
        /// </summary>
        private ApplicationFlowEntity _Entity;
        /// <summary>
        /// Blocks re-entry: setting a CheckBox's Checked inside refreshSteps raises CheckedChanged,
        /// whose handler calls refreshSteps again, and this flag makes that inner call return.
        /// </summary>
        private bool _Refreshing;
        private readonly TextBox txtName = new TextBox { Name = "txtName" };
        private readonly EnumGroupBox grpType = new EnumGroupBox { Name = "grpType", Text = "フローの種類" };
        private readonly EnumRadioButton rdoNoTransmission = new EnumRadioButton { Name = "rdoNoTransmission", Text = "転送なし", CheckedValue = ApplicationFlowTypes.NoTransmission.ToString() };
        private readonly EnumRadioButton rdoSending = new EnumRadioButton { Name = "rdoSending", Text = "送信", CheckedValue = ApplicationFlowTypes.Sending.ToString() };
        private readonly EnumRadioButton rdoReceiving = new EnumRadioButton { Name = "rdoReceiving", Text = "受信", CheckedValue = ApplicationFlowTypes.Receiving.ToString() };
        private readonly TextBox txtInput = new TextBox { Name = "txtInputDataFileName" };
        private readonly TextBox txtOutput = new TextBox { Name = "txtOutputDataFileName" };
        private readonly NeoMultilineTextBox nxtComment = new NeoMultilineTextBox { Name = "nxtComment" };
        /// <summary>
        /// Every slot is filled in the constructor, but btnEdits keeps null where EditingForms is
        /// empty (indexes 2 and 4), so code that walks btnEdits filters out nulls.
        /// </summary>
        private readonly CheckBox[] chkSteps = new CheckBox[6];
        private readonly ApplicationEditButton[] btnEdits = new ApplicationEditButton[6];
        private readonly Button btnOK = new Button { Name = "btnOK", Text = "OK" };
        private readonly Button btnCancel = new Button { Name = "btnCancel", Text = "キャンセル", DialogResult = DialogResult.Cancel };

        /// <summary>
        /// EditedName, EditedUser and EditedProtocol are set only after a successful save in
        /// btnOK_Click.
        /// </summary>
        public string EditedName { get; private set; }
        public string EditedUser { get; private set; }
        public string EditedProtocol { get; private set; }

        public frmSettings(string mode, string protocol, string flow)
        {
            _Mode = mode; _Protocol = protocol; _Flow = flow;
            Text = "フロー設定";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            // Running top coordinate: each addRow and each step row adds 30, and the controls are
            // stacked in the order they are added.
            int y = 12;
            addRow("フロー名", txtName, ref y);
            grpType.SetBounds(12, y, 436, 48);
            rdoNoTransmission.SetBounds(12, 18, 120, 22);
            rdoSending.SetBounds(140, 18, 120, 22);
            rdoReceiving.SetBounds(268, 18, 120, 22);
            rdoNoTransmission.TabIndex = 0; rdoSending.TabIndex = 1; rdoReceiving.TabIndex = 2;
            grpType.Controls.AddRange(new Control[] { rdoNoTransmission, rdoSending, rdoReceiving });
            Controls.Add(grpType);
            // The group box is 48 high, so adding 56 leaves an 8 px gap before the next row.
            y += 56;
            addRow("入力データファイル", txtInput, ref y);
            addRow("出力データファイル", txtOutput, ref y);
            for (int i = 0; i < Steps.Length; i++)
            {
                // The visible number counts from 1, so index 2 shows "3.".
                var label = new Label { Name = "lbl" + Steps[i], Text = (i + 1) + ".", AutoSize = true };
                label.SetBounds(12, y + 4, 24, 20);
                chkSteps[i] = new CheckBox { Name = "chk" + Steps[i] };
                chkSteps[i].SetBounds(40, y, 300, 24);
                Controls.Add(label); Controls.Add(chkSteps[i]);
                // An empty form name gives a step with only a number and a check box. For example,
                // index 2 gets no edit button.
                if (EditingForms[i].Length > 0)
                {
                    btnEdits[i] = new ApplicationEditButton { Name = "btnEdit" + Steps[i], Text = "設定...", ApplicationIndex = i, EditingForm = EditingForms[i] };
                    // 084 setFont gives an active step's button the bold 9 pt font: under Mono its caption needs 27 px to be drawn
                    btnEdits[i].SetBounds(348, y, 100, 28);
                    // The entity is marked dirty and redrawn only when the edit dialog returned
                    // OK, so a cancelled edit leaves the dirty flag as it was.
                    btnEdits[i].OnEdited += (s, e) => { if (((ApplicationEditButton)s).Result == DialogResult.OK) { _Entity.IsDirty = true; refreshSteps(); } };
                    Controls.Add(btnEdits[i]);
                }
                y += 30;
            }
            var commentLabel = new Label { Text = "コメント", AutoSize = true };
            commentLabel.SetBounds(12, y + 4, 130, 20);
            nxtComment.SetBounds(148, y, 300, 60);
            Controls.Add(commentLabel); Controls.Add(nxtComment);
            y += 68;
            btnOK.SetBounds(280, y + 4, 80, 26);
            btnCancel.SetBounds(368, y + 4, 80, 26);
            Controls.AddRange(new Control[] { btnOK, btnCancel });
            // The buttons sit at y+4 and are 26 high, so a height of y+40 leaves a 10 px bottom
            // margin.
            ClientSize = new System.Drawing.Size(460, y + 40);
            // Enter runs btnOK_Click, and Esc closes the form through btnCancel's Cancel
            // DialogResult.
            AcceptButton = btnOK; CancelButton = btnCancel;
            btnOK.Click += btnOK_Click;
        }

        /// <summary>
        /// Puts a caption at x 12 and the box at x 148, 300 wide, then moves y down 30 for the next
        /// row.
        /// </summary>
        private void addRow(string caption, TextBox box, ref int y)
        {
            var label = new Label { Text = caption, AutoSize = true };
            label.SetBounds(12, y + 4, 130, 20);
            box.SetBounds(148, y, 300, 24);
            Controls.Add(label); Controls.Add(box);
            y += 30;
        }

        protected override void frm_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            Entity entity;
            try
            {
                // 編集は 084 の Edit がスキーマを確かめ、通ったら定義を読みます
                if ("Edit".Equals(_Mode))
                {
                    entity = _Biz.Edit(_Protocol, _Flow, true);
                }
                else entity = "Copy".Equals(_Mode) ? _Biz.Copy(_Protocol, _Flow, true) : _Biz.New();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                Common.ShowMessageError(ex.Message, Text);
                // Setting DialogResult closes the form when it is shown modally, so a failed load
                // never shows an empty editor.
                DialogResult = DialogResult.Cancel;
                return;
            }
            _Entity = entity as ApplicationFlowEntity;
            if (_Entity == null)
            {
                var errors = entity as ErrorEntity;
                if (errors != null) showErrors(errors.Errors);
                DialogResult = DialogResult.Cancel;
                return;
            }
            // 新しいフローの変換には子の変換の枠がまだ無い（保存したものを読むときに作られる）：変換の画面のために作ります
            var da = new AfpDa();
            foreach (ClassesV1.Any any in ((ClassesV1.ApplicationFlow)_Entity.GetSource()).Sequence.Applications.OfType<ClassesV1.Any>())
                da.CreateChildAny(any);
            // The edit buttons get the entity only here, so their dialogs edit the same object
            // that is checked and saved on OK.
            foreach (ApplicationEditButton button in btnEdits.Where(b => b != null)) button.Entity = _Entity;
            bindProperties(_Entity);
            // Cleared after binding so that the freshly loaded values count as unchanged. Later
            // edits, or an edit dialog closed with OK, set it again.
            _Entity.IsDirty = false;
            // 結び付けがエンティティを変えた後に示し直すので、結び付けの後に付けます
            foreach (CheckBox chk in chkSteps) chk.CheckedChanged += (s, a) => refreshSteps();
            grpType.SelectedCheckedValueChanged += (s, a) => refreshSteps();
            // First pass, so the step rows show the loaded values before the user changes
            // anything.
            refreshSteps();
        }

        /// <summary>各処理の有効・無効、名前、字体と色、設定ボタンを、エンティティの今の値で示し直します（一方向の結び付けを読み直す）。</summary>
        private void refreshSteps()
        {
            if (_Entity == null || _Refreshing) return;
            _Refreshing = true;
            try
            {
                // Walks every public property of ApplicationFlowEntity. Each
                // BindingTargetAttribute names a control, and only check boxes, labels and edit
                // buttons are written here, so text boxes, the type group and the comment box are
                // skipped.
                foreach (PropertyInfo pi in typeof(ApplicationFlowEntity).GetProperties())
                    foreach (BindingTargetAttribute target in pi.GetCustomAttributes(typeof(BindingTargetAttribute), true))
                    {
                        Control control = findControl(target.GetName(), this);
                        if (control == null || !(control is CheckBox || control is Label || control is ApplicationEditButton)) continue;
                        // Content maps to the control's Text. Any other binding type is used by
                        // its enum name as the property to set.
                        string property = target.BindingType == BindingTypes.Content ? "Text" : target.BindingType.ToString();
                        PropertyInfo cp = control.GetType().GetProperty(property);
                        if (cp == null || !cp.CanWrite) continue;
                        // The entity value is passed as is. A setter that throws arrives as
                        // TargetInvocationException, which is logged and skips that one property,
                        // while a value of the wrong type raises ArgumentException, which is not
                        // caught here.
                        try { cp.SetValue(control, pi.GetValue(_Entity, null), null); }
                        catch (TargetInvocationException ex) { Logging.DebugException(ex); }
                    }
            }
            finally { _Refreshing = false; }
        }

        /// <summary>
        /// Runs Prepare, then Check, CheckApplications, CheckExistence (not in Edit mode) and
        /// finally Save. Each stage runs only while the previous ones returned null or an empty
        /// list, and the first non-empty list is marked on the form and shown, leaving the dialog
        /// open.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            clearError();
            _Entity.Prepare();
            var errors = _Biz.Check(_Entity);
            if (errors == null || errors.Count == 0) errors = _Biz.CheckApplications(_Entity);
            // A new or copied flow is checked for an existing flow, while an edited flow is not.
            if ((errors == null || errors.Count == 0) && !"Edit".Equals(_Mode)) errors = _Biz.CheckExistence(_Entity);
            if (errors == null || errors.Count == 0) errors = _Biz.Save(_Entity);
            if (errors != null && errors.Count > 0)
            {
                setError(errors);
                showErrors(errors);
                return;
            }
            EditedName = _Entity.Name;
            EditedProtocol = _Protocol;
            // The user is reported only when the third step is active; otherwise it is an empty
            // string.
            EditedUser = _Entity.IsThirdActive ? _Entity.User : string.Empty;
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// Puts every error message on its own line in one message box.
        /// </summary>
        private void showErrors(ErrorList errors)
        {
            var builder = new StringBuilder();
            foreach (ErrorInfo info in errors) builder.Append(info.ErrorMessage).Append(Environment.NewLine);
            Common.ShowMessageError(builder.ToString(), Text);
        }
    }
}
