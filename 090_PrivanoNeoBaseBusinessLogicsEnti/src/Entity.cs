/*
 * Lets entity properties name the screen control they bind to and which of its values is meant,
 * with Text as the default, and lets a property opt in or out of binding. Entity wraps a source
 * object such as a DataSet. Subclasses compare old and new values through isDifference, which sets
 * IsDirty; they call Prepare to commit pending DataSet row edits before saving or comparing.
 * Dispose releases the source. ErrorEntity reuses the source slot to carry an ErrorList in place
 * of data.
 */
using System;
using System.Data;

namespace Privano.Neo.Base.BusinessLogics.Entities
{
    /// <summary>
    /// 画面と結び付けるプロパティの種類（結び付け先コントロールのどの値か）。
    /// 値は各部のエンティティが使うもの。
    /// </summary>
    public enum BindingTypes
    {
        /// <summary>
        /// These names are returned as text by GetBindingType, so renaming a member changes the
        /// string that callers see.
        /// </summary>
        Text, SelectedValue, Value, Checked, Enabled, SelectedCheckedValue, CheckedValue, CheckState, CheckedGroup,
        Content, DataMember, DataSource, DisplayMember, ValueMember, EnumFieldToValue, EnumValue, Font, ForeColor,
        IsChecked, IsListData, IsVisible, Visible, Radio, RadioGrpString, RadioString, ReadOnly, SelectedIndex,
        SourceTable, UnderlyingTable, TabIndex, Value_DateTime
    }

    /// <summary>結び付け先のコントロール名とその値の種類。</summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = true, Inherited = true)]
    public class BindingTargetAttribute : Attribute
    {
        private readonly string _name;
        private readonly BindingTypes _type;

        public BindingTargetAttribute(string name, BindingTypes type)
        {
            _name = name;
            _type = type;
        }

        /// <summary>
        /// With only a name, the value kind is Text; for example [BindingTarget("txtName")] equals
        /// [BindingTarget("txtName", BindingTypes.Text)].
        /// </summary>
        public BindingTargetAttribute(string name) : this(name, BindingTypes.Text) { }

        public string GetName() { return _name; }
        /// <summary>
        /// Gives the enum member's name, for example "SelectedValue".
        /// </summary>
        public string GetBindingType() { return _type.ToString(); }
        public BindingTypes BindingType { get { return _type; } }
    }

    /// <summary>プロパティを画面と結び付けるかどうか。</summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = true)]
    public class IsBindingAttribute : Attribute
    {
        private readonly bool _bind;

        public IsBindingAttribute(bool bind) { _bind = bind; }

        public bool IsBinding() { return _bind; }
    }

    /// <summary>
    /// 画面に結び付けるデータの基底（元データ baseData と変更の有無 IsDirty）。
    /// </summary>
    public class Entity : IDisposable
    {
        /// <summary>元データ（DataSet、DataRow、設定オブジェクトなど）。</summary>
        protected object baseData;

        /// <summary>画面から値が変わったとき true。</summary>
        public bool IsDirty { get; set; }

        public Entity() { }

        public Entity(object source) { baseData = source; }

        /// <summary>元データを返します。</summary>
        public object GetSource() { return baseData; }

        /// <summary>元データを差し替えます。</summary>
        public void SetSource(object source) { baseData = source; }

        /// <summary>保存・比較の前に、編集中の値を元データへ確定します。</summary>
        public virtual void Prepare()
        {
            DataSet ds = baseData as DataSet;
            if (ds != null)
            {
                // Only runs when the source is a DataSet; any other kind of source is left as it
                // is.
                foreach (DataTable table in ds.Tables)
                    foreach (DataRow row in table.Rows)
                        if (row.RowState != DataRowState.Deleted) row.EndEdit();
            }
        }

        // 実行画面（084 ExecutionEntity）が手順の有効・無効を表す字体と文字色（有効は太字、無効は灰色）。
        protected static readonly System.Drawing.Font activeFont = new System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Bold);
        /// <summary>
        /// Static readonly, so every entity shares these two fonts; disposing one would affect
        /// every screen that uses it.
        /// </summary>
        protected static readonly System.Drawing.Font inactiveFont = new System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Regular);
        protected static readonly System.Drawing.Color activeLabelForeColor = System.Drawing.SystemColors.ControlText;
        protected static readonly System.Drawing.Color inactiveLabelForeColor = System.Drawing.SystemColors.GrayText;

        /// <summary>値が変わるとき true を返し、IsDirty を立てます。</summary>
        protected bool isDifference(object oldValue, object newValue)
        {
            // Old null and new null count as equal. Old null with a non-null new value counts as a
            // change. Otherwise Equals decides: old 3 and new 3 give false, and IsDirty is left
            // alone.
            bool different = oldValue == null ? newValue != null : !oldValue.Equals(newValue);
            // This only ever sets the flag; nothing in this class clears it.
            if (different) IsDirty = true;
            return different;
        }

        public virtual void Dispose()
        {
            // The source is disposed only if it implements IDisposable. Nulling it afterwards
            // means a second Dispose call does nothing.
            IDisposable d = baseData as IDisposable;
            if (d != null) d.Dispose();
            baseData = null;
        }
    }

    /// <summary>読み込みや検査で誤りがあったときに、エンティティの代わりに誤りの一覧を渡すもの（084 ApplicationFlowBiz）。</summary>
    public class ErrorEntity : Entity
    {
        /// <summary>
        /// The error list is stored as the source, so GetSource and Dispose both act on it.
        /// </summary>
        public ErrorEntity(ErrorList errors) : base(errors) { }

        /// <summary>誤りの一覧。</summary>
        public ErrorList Errors { get { return (ErrorList)baseData; } }
    }
}
