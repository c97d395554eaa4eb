using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Privano.Neo.Base.Presentation.Controls
{
    /// <summary>ラジオボタンの組の選択値（frmBindingBase が結び付けに使います）。</summary>
    public interface IEnumSelector
    {
        object SelectedCheckedValue { get; set; }
        event EventHandler SelectedCheckedValueChanged;
    }

    /// <summary>選ばれたときの値（CheckedValue）を持つラジオボタン。</summary>
    public class EnumRadioButton : RadioButton
    {
        [DefaultValue(null)]
        public object CheckedValue { get; set; }
    }

    /// <summary>中の EnumRadioButton の選択を、その CheckedValue として出し入れする組の共通処理。</summary>
    internal static class EnumSelection
    {
        public static EnumRadioButton[] Radios(Control container)
        {
            // Ordering by TabIndex gives a fixed search order when several radios share a value;
            // the first match wins.
            return descendants(container).OfType<EnumRadioButton>().OrderBy(r => r.TabIndex).ToArray();
        }

        private static System.Collections.Generic.IEnumerable<Control> descendants(Control container)
        {
            foreach (Control c in container.Controls)
            {
                yield return c;
                // Nested selectors are returned but not entered, so radios inside an inner group
                // belong only to that group.
                if (!(c is IEnumSelector))
                    foreach (Control d in descendants(c)) yield return d;
            }
        }

        public static object Get(Control container)
        {
            // With no radio checked the value is null.
            EnumRadioButton r = Radios(container).FirstOrDefault(x => x.Checked);
            return r == null ? null : r.CheckedValue;
        }

        public static void Set(Control container, object value)
        {
            if (value == null) return;
            // Values match by their string forms ignoring case, so an enum value Daily and the
            // string "daily" pick the same radio; a null value or no match leaves the current
            // selection unchanged.
            EnumRadioButton target = Radios(container).FirstOrDefault(r => r.CheckedValue != null
                && string.Equals(r.CheckedValue.ToString(), value.ToString(), StringComparison.OrdinalIgnoreCase));
            if (target == null) return;
            // Every radio is set explicitly, because radios in different containers do not uncheck
            // each other on their own.
            foreach (EnumRadioButton r in Radios(container)) r.Checked = r == target;
        }
    }

    /// <summary>EnumRadioButton を入れるグループボックス。</summary>
    public class EnumGroupBox : GroupBox, IEnumSelector
    {
        public event EventHandler SelectedCheckedValueChanged;

        [DefaultValue(null)]
        public object SelectedCheckedValue
        {
            get { return EnumSelection.Get(this); }
            set { EnumSelection.Set(this, value); }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            RadioButton r = e.Control as RadioButton;
            // Only the radio that becomes checked raises the event, so one switch raises it once;
            // only radios added directly to this control are hooked.
            if (r != null) r.CheckedChanged += (s, a) => { if (((RadioButton)s).Checked && SelectedCheckedValueChanged != null) SelectedCheckedValueChanged(this, EventArgs.Empty); };
        }
    }

    /// <summary>EnumRadioButton を入れるパネル。</summary>
    public class EnumPanel : Panel, IEnumSelector
    {
        public event EventHandler SelectedCheckedValueChanged;

        [DefaultValue(null)]
        public object SelectedCheckedValue
        {
            get { return EnumSelection.Get(this); }
            set { EnumSelection.Set(this, value); }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            RadioButton r = e.Control as RadioButton;
            if (r != null) r.CheckedChanged += (s, a) => { if (((RadioButton)s).Checked && SelectedCheckedValueChanged != null) SelectedCheckedValueChanged(this, EventArgs.Empty); };
        }
    }
}
