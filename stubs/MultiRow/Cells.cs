// Stand-in for GrapeCity MultiRow (not the vendor's code): cells, sections, rows and the template.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace GrapeCity.Win.MultiRow
{
    public class Cell : Component
    {
        private CellStyle style;
        private object value;

        public string Name { get; set; } = "";
        public Point Location { get; set; }
        public Size Size { get; set; } = new Size(80, 21);
        public int Width { get { return Size.Width; } set { Size = new Size(value, Size.Height); } }
        public int TabIndex { get; set; }
        public string DataField { get; set; } = "";
        public bool Enabled { get; set; } = true;
        public bool ReadOnly { get; set; }
        /// <summary>
        /// TabStop and Selectable are only stored and never reach the grid, so Tab and clicks still
        /// land on such cells; in MultiRow, Tab skips a cell whose TabStop is false, and a cell
        /// whose Selectable is false cannot become current.
        /// </summary>
        public bool TabStop { get; set; } = true;
        public bool Selectable { get; set; } = true;
        public bool Visible { get; set; } = true;
        public CellValidatorCollection Validators { get; private set; } = new CellValidatorCollection();

        // the grid and row a row cell belongs to (none for a template cell)
        internal GcMultiRow Grid;
        internal int rowIndex = -1;
        internal int cellIndex = -1;

        public int RowIndex { get { return rowIndex; } }
        public int CellIndex { get { return cellIndex; } }

        public CellStyle Style
        {
            get { return style ?? (style = new CellStyle()); }
            set { style = value; }
        }
        internal bool HasStyle { get { return style != null; } }

        // a bound row cell reads and writes its DataRow's DataField column; else its own value
        public object Value
        {
            get
            {
                var dr = BoundRow();
                if (dr != null) { var v = dr[DataField]; return v is DBNull ? null : v; }
                return value;
            }
            set
            {
                var dr = BoundRow();
                if (dr != null) dr[DataField] = value ?? DBNull.Value;
                else this.value = value;
            }
        }

        public object FormattedValue
        {
            get
            {
                var v = Value;
                if (v == null) return null;
                var f = style?.Format;
                if (!string.IsNullOrEmpty(f) && v is IFormattable) return ((IFormattable)v).ToString(f, null);
                return v;
            }
        }

        // the text being edited when this is the grid's cell in edit mode, else the formatted value
        public object EditedFormattedValue
        {
            get
            {
                if (Grid != null && Grid.IsEditing(this)) return Grid.EditingText();
                return FormattedValue;
            }
        }

        internal DataRow BoundRow()
        {
            if (Grid == null || rowIndex < 0 || string.IsNullOrEmpty(DataField)) return null;
            var t = Grid.BoundTable();
            if (t == null || rowIndex >= t.Rows.Count || !t.Columns.Contains(DataField)) return null;
            return t.Rows[rowIndex];
        }

        public virtual Cell Clone()
        {
            var c = (Cell)MemberwiseClone();
            c.style = style?.Clone();
            c.Validators = new CellValidatorCollection();
            foreach (var v in Validators) c.Validators.Add(v.Clone());
            c.Grid = null; c.rowIndex = -1; c.cellIndex = -1;
            return c;
        }
    }

    public class TextBoxCell : Cell
    {
        public int MaxLength { get; set; } = 32767;
    }

    public class HeaderCell : Cell { }

    public class ButtonCell : Cell
    {
        /// <summary>
        /// Only stored; the button column keeps its default look, whereas MultiRow draws the button
        /// in this style.
        /// </summary>
        public FlatStyle FlatStyle { get; set; } = FlatStyle.Standard;
    }

    public class CheckBoxCell : Cell
    {
        /// <summary>
        /// Only stored; the check box stays where the grid puts it, whereas MultiRow places it by
        /// this alignment.
        /// </summary>
        public ContentAlignment CheckAlign { get; set; } = ContentAlignment.MiddleCenter;
        // values written for checked / unchecked (a Boolean when not set)
        public object TrueValue { get; set; }
        public object FalseValue { get; set; }

        internal object Store(bool check) { return check ? (TrueValue ?? true) : (FalseValue ?? false); }

        internal bool IsChecked(object v)
        {
            if (v == null) return false;
            if (TrueValue != null) return Equals(Convert.ToString(v), Convert.ToString(TrueValue));
            return true.Equals(v) || string.Equals(Convert.ToString(v), "True", StringComparison.OrdinalIgnoreCase);
        }
    }

    public class ListCell : Cell
    {
        public ArrayList Items { get; private set; } = new ArrayList();
        /// <summary>
        /// Only stored; items keep the order they were added in, whereas MultiRow sorts the list
        /// when this is true.
        /// </summary>
        public bool Sorted { get; set; }

        public override Cell Clone()
        {
            var c = (ListCell)base.Clone();
            c.Items = new ArrayList(Items);
            return c;
        }
    }

    public class ComboBoxCell : ListCell
    {
        /// <summary>
        /// These four settings are only stored, because the grid column copies just Items, so the
        /// user cannot type free text, set a drop-down width or use auto-completion, as MultiRow
        /// allows.
        /// </summary>
        public MultiRowComboBoxStyle DropDownStyle { get; set; } = MultiRowComboBoxStyle.DropDown;
        public int DropDownWidth { get; set; }
        public AutoCompleteMode AutoCompleteMode { get; set; }
        public AutoCompleteSource AutoCompleteSource { get; set; } = AutoCompleteSource.None;
    }

    public class CellCollection : IEnumerable<Cell>
    {
        private readonly List<Cell> list = new List<Cell>();

        public int Count { get { return list.Count; } }
        public Cell this[int index] { get { return list[index]; } }
        public Cell this[string name]
        {
            get
            {
                var c = list.FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                if (c == null) throw new ArgumentException("cell not found: " + name);
                return c;
            }
        }
        public bool Contains(string name) { return list.Any(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase)); }
        public void Add(Cell c) { list.Add(c); }
        public void AddRange(params Cell[] cells) { list.AddRange(cells); }
        public void Remove(Cell c) { list.Remove(c); }
        public int IndexOf(Cell c) { return list.IndexOf(c); }
        public IEnumerator<Cell> GetEnumerator() { return list.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class Section : Component
    {
        public Section() { Cells = new CellCollection(); }
        public CellCollection Cells { get; private set; }
        public CellStyle DefaultCellStyle { get; set; }
        public int Height { get; set; } = 21;
        public int Width { get; set; }
        public string Name { get; set; } = "";

        internal Section CopyTo(Section s)
        {
            s.DefaultCellStyle = DefaultCellStyle?.Clone();
            s.Height = Height; s.Width = Width; s.Name = Name;
            foreach (var c in Cells) s.Cells.Add(c.Clone());
            return s;
        }
    }

    public class Row : Section
    {
        internal int index = -1;
        public int Index { get { return index; } }
        public Border Border { get; set; }
        public Row Clone() { var r = (Row)CopyTo(new Row()); r.Border = Border; return r; }
    }

    public class ColumnHeaderSection : Section
    {
        public ColumnHeaderSection Clone() { return (ColumnHeaderSection)CopyTo(new ColumnHeaderSection()); }
    }

    public class ColumnHeaderSectionCollection : List<ColumnHeaderSection>
    {
        public new void AddRange(IEnumerable<ColumnHeaderSection> sections) { base.AddRange(sections); }
    }

    [ToolboxItem(true)]
    public class Template : Component
    {
        public Row Row { get; private set; } = new Row();
        public ColumnHeaderSectionCollection ColumnHeaders { get; private set; } = new ColumnHeaderSectionCollection();
        public int Width { get; set; }
        public int Height { get; set; }

        // a deep copy: cells with their names, fields, styles, validators and items
        public Template Clone()
        {
            var t = (Template)MemberwiseClone();
            t.Row = Row.Clone();
            t.ColumnHeaders = new ColumnHeaderSectionCollection();
            foreach (var h in ColumnHeaders) t.ColumnHeaders.Add(h.Clone());
            return t;
        }

        protected override void Dispose(bool disposing) { base.Dispose(disposing); }
    }
}
