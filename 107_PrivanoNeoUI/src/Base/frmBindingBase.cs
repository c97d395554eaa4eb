/*
 * Base form that links entity properties to controls by reflection and writes edits back.
 * bindProperties reads the binding attributes, and bindPropertyToControl records each link in
 * _bindings, shows the current value through apply and hooks the control's change events, which
 * call updateProperty to convert and store the edited value and refresh one-way links on the same
 * object. On closing, a dirty Entity brings up a Yes/No/Cancel prompt, and setError maps ErrorList
 * element names to controls for error icons. Call bindProperties after the controls exist, since
 * targets naming no control are skipped.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.Presentation.Controls;

namespace Privano.Neo.Base.Presentation
{
    /// <summary>
    /// 設定画面の基底（087 / 096 / 104 / 111 の設定画面が継承）。
    /// エンティティの [IsBinding(true), BindingTarget("コントロール名", BindingTypes.x)] プロパティを画面のコントロールと結び、
    /// 画面で変えた値をエンティティへ戻します。エラー表示（errorProvider）、閉じるときの確認（closingConfirmation）も持ちます。
    /// </summary>
    public class frmBindingBase : Form
    {
        /// <summary>1つの結び付け：エンティティのプロパティと、コントロールのどの値か。</summary>
        private class Binding
        {
            /// <summary>
            /// Data is the object that owns Property; Type is stored after bindingTypeOf has
            /// translated it.
            /// </summary>
            public object Data;
            public PropertyInfo Property;
            public BindingTypes Type;
        }

        /// <summary>
        /// Links per control; a control gets its change handlers once, when its first link is
        /// added.
        /// </summary>
        private readonly Dictionary<Control, List<Binding>> _bindings = new Dictionary<Control, List<Binding>>();
        /// <summary>
        /// True while apply writes into a control, so the change events that write triggers do not
        /// copy the value straight back into the entity.
        /// </summary>
        private bool _binding;
        /// <summary>
        /// Last object passed to bindProperties, read by isDataDifferent and cleared on close.
        /// </summary>
        private object _data;
        /// <summary>
        /// Owns errorProvider and is disposed in Dispose.
        /// </summary>
        private IContainer _baseComponents;

        /// <summary>入力エラーを示すアイコン。</summary>
        protected PageErrorProvider errorProvider;

        /// <summary>
        /// タブページには何も付けない ErrorProvider（設計画面はどのページにも空のエラーを設定するが、Mono の ErrorProvider は
        /// アイコンの窓をページの親の TabControl に入れようとして例外になるため）。
        /// </summary>
        public class PageErrorProvider : ErrorProvider
        {
            public PageErrorProvider(IContainer container) : base(container) { }
            /// <summary>
            /// These hide rather than override the base methods, so the TabPage filter applies only
            /// to calls made through a PageErrorProvider reference, as with the errorProvider
            /// field.
            /// </summary>
            public new void SetError(Control control, string value) { if (!(control is TabPage)) base.SetError(control, value); }
            public new void SetIconAlignment(Control control, ErrorIconAlignment value) { if (!(control is TabPage)) base.SetIconAlignment(control, value); }
            public new void SetIconPadding(Control control, int padding) { if (!(control is TabPage)) base.SetIconPadding(control, padding); }
        }

        /// <summary>閉じるときの確認の答え（確認しなかったときは No）。</summary>
        protected DialogResult closingConfirmation = DialogResult.No;

        /// <summary>閉じるときに、値が変わっていれば保存を確認するか。</summary>
        [DefaultValue(true)]
        public bool ConfirmClosing { get; set; }

        /// <summary>変更の有無を継承側の isDataDifferent で判断する画面（設計時に設定）。</summary>
        [DefaultValue(false)]
        public bool UseAlternativeDifferenceInspection { get; set; }

        public frmBindingBase()
        {
            _baseComponents = new Container();
            errorProvider = new PageErrorProvider(_baseComponents);
            errorProvider.ContainerControl = this;
            // DefaultValue does not set the property, so the true default is assigned here.
            ConfirmClosing = true;
            this.Load += new EventHandler(this.frm_Load);
            this.FormClosing += new FormClosingEventHandler(this.frm_FormClosing);
            this.FormClosed += new FormClosedEventHandler(this.frm_FormClosed);
        }

        protected virtual void frm_Load(object sender, EventArgs e)
        {
        }

        /// <summary>OK 以外で閉じるとき、値が変わっていれば保存するかを尋ねます。Cancel なら閉じません。</summary>
        protected virtual void frm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Reset on every close attempt, so an answer from an earlier cancelled attempt does
            // not remain.
            closingConfirmation = DialogResult.No;
            // No prompt when confirmation is off, when closing with OK, or when nothing changed.
            if (!ConfirmClosing || this.DialogResult == DialogResult.OK || !isDataDifferent())
                return;
            closingConfirmation = MessageBox.Show(getStatement("MessageOfCancelWhenValuesAreChanged"), this.Text,
                MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1);
            // The answer stays in closingConfirmation; Yes and No both let the form close, only
            // Cancel keeps it open.
            if (closingConfirmation == DialogResult.Cancel)
                e.Cancel = true;
        }

        /// <summary>結び付けを解きます（何度呼ばれてもかまいません）。</summary>
        protected virtual void frm_FormClosed(object sender, FormClosedEventArgs e)
        {
            _bindings.Clear();
            _data = null;
        }

        /// <summary>結んだエンティティの値が画面で変わったか。</summary>
        protected virtual bool isDataDifferent()
        {
            Entity entity = _data as Entity;
            // Only an Entity can report changes; any other bound object, or none, counts as
            // unchanged.
            return entity != null && entity.IsDirty;
        }

        #region 結び付け
        /// <summary>データの結び付け対象のプロパティを、同じ名前のコントロールへ結びます。</summary>
        protected virtual void bindProperties(object data)
        {
            // A null argument keeps any earlier data and links.
            if (data == null) return;
            _data = data;
            foreach (PropertyInfo pi in data.GetType().GetProperties())
            {
                // Attributes are also looked up on inherited declarations; a property without
                // IsBinding, or whose IsBinding() is false, is not linked.
                IsBindingAttribute isBinding = pi.GetCustomAttributes(typeof(IsBindingAttribute), true).OfType<IsBindingAttribute>().FirstOrDefault();
                if (isBinding == null || !isBinding.IsBinding()) continue;
                // A property may carry several targets, each linking it to another control or
                // value.
                foreach (BindingTargetAttribute target in pi.GetCustomAttributes(typeof(BindingTargetAttribute), true).OfType<BindingTargetAttribute>())
                {
                    Control control = findControl(target.GetName(), this);
                    if (control != null)
                        bindPropertyToControl(control, target.GetBindingType(), data, pi.Name);
                }
            }
        }

        /// <summary>プロパティ1つをコントロールの値へ写し、画面で変わったときに戻す手続きを付けます。</summary>
        protected void bindPropertyToControl(Control control, string bindingType, object data, string propertyName)
        {
            PropertyInfo pi = data.GetType().GetProperty(propertyName);
            if (pi == null) return;
            // The type name must match a BindingTypes member exactly, or Enum.Parse throws
            // ArgumentException.
            Binding binding = new Binding { Data = data, Property = pi, Type = bindingTypeOf(control, (BindingTypes)Enum.Parse(typeof(BindingTypes), bindingType)) };
            List<Binding> list;
            if (!_bindings.TryGetValue(control, out list))
            {
                list = new List<Binding>();
                _bindings.Add(control, list);
                // Hooking only on the first link means a second link on the same control does not
                // run the change handler twice.
                hookChanged(control);
            }
            list.Add(binding);
            apply(control, binding);

            // ラジオの値（IsChecked / CheckedValue / TabIndex）が組の値の後に結ばれたとき：組は選ばれた値を示し直す
            if (!(control is EnumRadioButton)) return;
            Control group = control.Parent;
            while (group != null && !(group is IEnumSelector)) group = group.Parent;
            // Example: if the panel's SelectedCheckedValue was applied before any radio had its
            // CheckedValue, EnumSelection.Set found no match; once a radio's value is bound,
            // applying the panel's selection links again checks the right radio.
            if (group != null && _bindings.TryGetValue(group, out list))
                foreach (Binding b in list.Where(x => isSelection(x.Type)).ToList()) apply(group, b);
        }

        /// <summary>
        /// 108 の ZGN ファイル設定の形：組（EnumPanel）への Enabled はその組で選ばれた値、ラジオへの IsChecked はそのラジオの表す値。
        /// </summary>
        private static BindingTypes bindingTypeOf(Control control, BindingTypes type)
        {
            if (type == BindingTypes.Enabled && control is EnumPanel) return BindingTypes.SelectedCheckedValue;
            if (type == BindingTypes.IsChecked && control is EnumRadioButton) return BindingTypes.CheckedValue;
            return type;
        }

        /// <summary>結び付け1つの、エンティティの今の値をコントロールに示します。</summary>
        private void apply(Control control, Binding binding)
        {
            if (!binding.Property.CanRead) return;   // 読めないプロパティは画面から戻すだけ
            // Set before reading the value and cleared in finally, also when the read fails and
            // returns early.
            _binding = true;
            try
            {
                object value;
                // 新規の行の未設定の値（094 の IsActive など）は読めない：コントロールはそのまま、残りの結び付けは続ける
                try { value = binding.Property.GetValue(binding.Data, null); }
                catch (TargetInvocationException) { return; }
                IEnumSelector selector = control as IEnumSelector;
                // For a selector with a selection type the value goes as its string form, so
                // EnumSelection.Set can match it against CheckedValue ignoring case, and null
                // leaves the selection as it is; any other link writes to the property named by
                // controlProperty.
                if (selector != null && isSelection(binding.Type))
                    selector.SelectedCheckedValue = value == null ? null : value.ToString();
                else
                    setControlValue(control, controlProperty(control, binding.Type), value);
            }
            finally
            {
                _binding = false;
            }
        }

        /// <summary>コントロールの値をエンティティのプロパティへ戻します。</summary>
        protected void updateProperty(Control control, string propertyName)
        {
            List<Binding> list;
            // Ignored while apply is writing, and for controls without links.
            if (_binding || !_bindings.TryGetValue(control, out list)) return;
            // Only writable properties with two-way types are written back; one-way types such as
            // Enabled or DataSource only flow from entity to control.
            foreach (Binding b in list.Where(x => x.Property.Name == propertyName && x.Property.CanWrite && isTwoWay(x.Type)))
            {
                IEnumSelector selector = control as IEnumSelector;
                // A selector's value comes from its checked radio and is null when none is
                // checked; convert then gives null or the type's default.
                object value = selector != null && isSelection(b.Type)
                    ? selector.SelectedCheckedValue
                    : getControlValue(control, controlProperty(control, b.Type));
                // convert turns the control value into the property type, for example the text " 5
                // " into 5 for an int property.
                b.Property.SetValue(b.Data, convert(value, b.Property.PropertyType), null);
                // 値の変わったデータの一方向の結び付け（087 の IsDirty → OK の Enabled など）を示し直します
                foreach (KeyValuePair<Control, List<Binding>> other in _bindings.ToList())
                    foreach (Binding o in other.Value.Where(x => x.Data == b.Data && !isTwoWay(x.Type)).ToList())
                        apply(other.Key, o);
            }
        }

        private void hookChanged(Control control)
        {
            // One handler serves every hooked event; it writes back each distinct property linked
            // to the sending control.
            EventHandler handler = (sender, e) =>
            {
                List<Binding> list;
                if (_bindings.TryGetValue((Control)sender, out list))
                    foreach (string name in list.Select(b => b.Property.Name).Distinct().ToList())
                        updateProperty((Control)sender, name);
            };
            // Only the events this control type has are hooked; the names cover text, check,
            // value, selection and grid edits.
            foreach (string name in new[] { "TextChanged", "CheckedChanged", "CheckStateChanged", "ValueChanged",
                "SelectedValueChanged", "SelectedIndexChanged", "SelectedCheckedValueChanged", "CellValueChanged", "RowsRemoved" })
            {
                EventInfo ev = control.GetType().GetEvent(name);
                if (ev == null) continue;
                // EventHandler events take the handler directly; others, such as grid cell events,
                // get a delegate of their own type around the same method, which relies on their
                // arguments deriving from EventArgs.
                if (ev.EventHandlerType == typeof(EventHandler))
                    ev.AddEventHandler(control, handler);
                else
                    ev.AddEventHandler(control, Delegate.CreateDelegate(ev.EventHandlerType, handler.Target, handler.Method));
            }
        }

        /// <summary>
        /// Selection types, which on an IEnumSelector read and write SelectedCheckedValue instead
        /// of a named property.
        /// </summary>
        private static bool isSelection(BindingTypes type)
        {
            switch (type)
            {
                case BindingTypes.SelectedCheckedValue: case BindingTypes.SelectedIndex: case BindingTypes.SelectedValue:
                case BindingTypes.Radio: case BindingTypes.RadioString: case BindingTypes.RadioGrpString: case BindingTypes.CheckedGroup:
                case BindingTypes.EnumValue: case BindingTypes.EnumFieldToValue:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Listed types are one-way, entity to control; every other type is written back by
        /// updateProperty.
        /// </summary>
        private static bool isTwoWay(BindingTypes type)
        {
            switch (type)
            {
                case BindingTypes.Enabled: case BindingTypes.Visible: case BindingTypes.IsVisible: case BindingTypes.ReadOnly:
                case BindingTypes.Font: case BindingTypes.ForeColor: case BindingTypes.TabIndex: case BindingTypes.CheckedValue:
                case BindingTypes.DataMember: case BindingTypes.DisplayMember: case BindingTypes.ValueMember: case BindingTypes.DataSource:
                case BindingTypes.SourceTable: case BindingTypes.IsListData: case BindingTypes.UnderlyingTable:
                    return false;
                default:
                    return true;
            }
        }

        /// <summary>結び付けの種類に当たるコントロールのプロパティ名。</summary>
        private static string controlProperty(Control control, BindingTypes type)
        {
            switch (type)
            {
                case BindingTypes.Text: case BindingTypes.Content: return "Text";
                case BindingTypes.Checked: case BindingTypes.IsChecked: return "Checked";
                case BindingTypes.Visible: case BindingTypes.IsVisible: return "Visible";
                case BindingTypes.Value_DateTime: return "Value";
                case BindingTypes.SourceTable: case BindingTypes.IsListData: return "DataSource";
                // the table of the bound DataSet that the grid shows (084 UserProgramEntity ProgramArgumentsMember)
                case BindingTypes.UnderlyingTable: return "DataMember";
                case BindingTypes.Radio: case BindingTypes.RadioString: case BindingTypes.RadioGrpString: case BindingTypes.CheckedGroup:
                case BindingTypes.EnumValue: case BindingTypes.EnumFieldToValue:
                    // EnumFieldToValue, RadioString: the value a radio stands for (its CheckedValue), not whether it is checked
                    if ((type == BindingTypes.EnumFieldToValue || type == BindingTypes.RadioString) && control is EnumRadioButton) return "CheckedValue";
                    // On a plain radio the value is whether it is checked; on any other control it
                    // is SelectedValue.
                    return control is RadioButton ? "Checked" : "SelectedValue";
                // TabIndex on a radio (084 ApplicationFlowEntity WithSending ...): the value that radio stands for
                case BindingTypes.TabIndex: return control is EnumRadioButton ? "CheckedValue" : "TabIndex";
                // Any other type is used as the property name itself, so Enabled maps to the
                // control's Enabled property; a name the control lacks is ignored by
                // setControlValue.
                default: return type.ToString();
            }
        }

        private static void setControlValue(Control control, string property, object value)
        {
            PropertyInfo pi = control.GetType().GetProperty(property);
            // A missing or read-only property is ignored.
            if (pi == null || !pi.CanWrite) return;
            // Null is not written to value-type properties, so the control keeps its value.
            if (value == null && pi.PropertyType.IsValueType) return;
            pi.SetValue(control, convert(value, pi.PropertyType), null);
        }

        private static object getControlValue(Control control, string property)
        {
            PropertyInfo pi = control.GetType().GetProperty(property);
            return pi == null ? null : pi.GetValue(control, null);
        }

        private static object convert(object value, Type type)
        {
            // Null and DBNull become the default of a value type, such as 0 or false, and null
            // otherwise.
            if (value == null || value is DBNull) return type.IsValueType ? Activator.CreateInstance(type) : null;
            if (type.IsInstanceOfType(value)) return value;
            // Enum names match ignoring case.
            if (type.IsEnum) return Enum.Parse(type, value.ToString(), true);
            if (type == typeof(string)) return value.ToString();
            // A checked state stored into an int property becomes 1 or 0.
            if (type == typeof(int) && value is bool) return (bool)value ? 1 : 0;
            // Strings are trimmed and nullable targets use their underlying type, so " 12 " into
            // int? gives 12.
            return Convert.ChangeType(value is string ? ((string)value).Trim() : value, Nullable.GetUnderlyingType(type) ?? type);
        }
        #endregion

        #region エラー表示
        /// <summary>エラー一覧の各エラーを、要素名のコントロール（または要素名のプロパティを結んだコントロール）に示します。</summary>
        protected virtual void setError(ErrorList list)
        {
            foreach (ErrorInfo error in list)
            {
                // Null element names are treated as none.
                foreach (string name in error.ElementNames ?? new string[0])
                {
                    // A control with the element's name is used first; otherwise every control
                    // linked to a property of that name gets the error, and a name matching
                    // neither shows nothing.
                    Control control = findControl(name, this);
                    if (control != null)
                        setError(control, error.ErrorMessage);
                    else
                        foreach (Control bound in _bindings.Where(b => b.Value.Any(x => x.Property.Name == name)).Select(b => b.Key).ToList())
                            setError(bound, error.ErrorMessage);
                }
            }
        }

        /// <summary>コントロールの右上にエラーを示します。</summary>
        protected virtual void setError(Control control, string message)
        {
            errorProvider.SetIconAlignment(control, ErrorIconAlignment.TopRight);
            errorProvider.SetError(control, message);
            // A control is counted once however many errors it gets, and an empty message is not
            // counted.
            if (!string.IsNullOrEmpty(message)) _errorControls.Add(control);
        }

        /// <summary>エラー表示を消します。</summary>
        protected void clearError()
        {
            // Removes every icon and resets ErrorCount to zero.
            errorProvider.Clear();
            _errorControls.Clear();
        }

        private readonly HashSet<Control> _errorControls = new HashSet<Control>();

        /// <summary>エラーを示しているコントロールの数（087 の設定画面が閉じるときに見ます）。</summary>
        protected int ErrorCount { get { return _errorControls.Count; } }
        #endregion

        #region 補助
        /// <summary>名前でコントロールを探します（子孫まで）。</summary>
        protected Control findControl(string name, Control parent)
        {
            if (string.IsNullOrEmpty(name) || parent == null) return null;
            // The parent itself matches before any descendant; among descendants the first found
            // is returned, or null if none.
            if (parent.Name == name) return parent;
            return parent.Controls.Find(name, true).FirstOrDefault();
        }

        /// <summary>画面基底の文言（Privano.Neo.UI.Resources.Statements）。</summary>
        protected string getStatement(string key)
        {
            // A missing key yields an empty string instead of null.
            return Privano.Neo.UI.Resources.Statements.ResourceManager.GetString(key) ?? string.Empty;
        }

        /// <summary>開くファイルを選ばせ、テキストボックスまたはセルに入れます。</summary>
        protected void searchReadFileName(string title, object target, string filter)
        {
            using (OpenFileDialog dialog = new OpenFileDialog())
            {
                if (selectFile(dialog, title, target, filter)) setTargetText(target, dialog.FileName);
            }
        }

        /// <summary>書き出すファイルを選ばせ、テキストボックスまたはセルに入れます。</summary>
        protected void searchWriteFileName(string title, object target, string filter)
        {
            using (SaveFileDialog dialog = new SaveFileDialog())
            {
                if (selectFile(dialog, title, target, filter)) setTargetText(target, dialog.FileName);
            }
        }

        private bool selectFile(FileDialog dialog, string title, object target, string filter)
        {
            dialog.Title = title;
            // Without a filter the dialog keeps its default filter.
            if (!string.IsNullOrEmpty(filter)) dialog.Filter = filter;
            string current = getTargetText(target);
            // The current text prefills folder and name; a path with invalid characters makes Path
            // throw ArgumentException, which is ignored so the dialog still opens.
            if (!string.IsNullOrEmpty(current))
            {
                try
                {
                    dialog.InitialDirectory = System.IO.Path.GetDirectoryName(current);
                    dialog.FileName = System.IO.Path.GetFileName(current);
                }
                catch (ArgumentException) { }
            }
            // Only OK counts as a choice, and only then is the target changed.
            return dialog.ShowDialog(this) == DialogResult.OK;
        }

        private static string getTargetText(object target)
        {
            DataGridViewCell cell = target as DataGridViewCell;
            // A cell with no value reads as empty; targets that are neither a cell nor a control
            // also give an empty string.
            if (cell != null) return cell.Value == null ? string.Empty : cell.Value.ToString();
            Control control = target as Control;
            return control == null ? string.Empty : control.Text;
        }

        private static void setTargetText(object target, string text)
        {
            DataGridViewCell cell = target as DataGridViewCell;
            if (cell != null) cell.Value = text;
            Control control = target as Control;
            if (control != null) control.Text = text;
        }
        #endregion

        protected override void Dispose(bool disposing)
        {
            // Disposes errorProvider through its container once; later calls find the container
            // null.
            if (disposing && _baseComponents != null)
            {
                _baseComponents.Dispose();
                _baseComponents = null;
            }
            base.Dispose(disposing);
        }
    }
}
