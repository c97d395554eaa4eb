// Stand-in for GrapeCity MultiRow (not the vendor's code): the grid. One row of cells per row of the bound
// DataTable, shown in a DataGridView (one column per template cell); edits are validated and written back.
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
    public class RowCollection : IEnumerable<Row>
    {
        internal readonly List<Row> list = new List<Row>();
        public int Count { get { return list.Count; } }
        public Row this[int index] { get { return list[index]; } }
        public IEnumerator<Row> GetEnumerator() { return list.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    /// <summary>
    /// Unlike MultiRow, which lays out each row's cells at their template positions, possibly over
    /// several lines, this stub shows every bound row as one DataGridView line with one column per
    /// template row cell, in cell order; a cell's Location is used only to find its header caption.
    /// </summary>
    public class GcMultiRow : Control, ISupportInitialize
    {
        private readonly InnerView view;
        private readonly ToolTip tip = new ToolTip();
        private Template template;
        private object dataSource;
        private string dataMember = "";
        private DataTable watched;
        private DataSet watchedSet;
        private int initDepth;
        private bool committing;

        public GcMultiRow()
        {
            Rows = new RowCollection();
            ShortcutKeyManager = new ShortcutKeyManager();
            view = new InnerView(this) { Dock = DockStyle.Fill, VirtualMode = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false, AutoGenerateColumns = false };
            view.CellValueNeeded += View_CellValueNeeded;
            view.CellValuePushed += View_CellValuePushed;
            view.CellValidating += View_CellValidating;
            view.CellBeginEdit += View_CellBeginEdit;
            view.CellFormatting += View_CellFormatting;
            view.CellContentClick += View_CellContentClick;
            view.CurrentCellDirtyStateChanged += View_CurrentCellDirtyStateChanged;
            view.DataError += (s, e) => { e.ThrowException = false; OnDataError(new DataErrorEventArgs(e.RowIndex, e.ColumnIndex, e.Exception)); };
            Controls.Add(view);
        }

        public event EventHandler<CellEventArgs> CellContentClick;
        public event EventHandler<ClipboardOperationEventArgs> ClipboardOperating;
        public event EventHandler<DataErrorEventArgs> DataError;
        public event EventHandler<CellEditedFormattedValueChangedEventArgs> CellEditedFormattedValueChanged;

        public RowCollection Rows { get; private set; }
        public ShortcutKeyManager ShortcutKeyManager { get; private set; }
        /// <summary>
        /// AllowUserToAddRows and AllowUserToDeleteRows are only stored, and the inner view keeps
        /// both turned off, whereas MultiRow with these set shows a new row for input at the bottom
        /// and lets the user delete rows.
        /// </summary>
        public bool AllowUserToAddRows { get; set; }
        public bool AllowUserToDeleteRows { get; set; }
        public bool AllowUserToResize { get { return view.AllowUserToResizeColumns; } set { view.AllowUserToResizeColumns = value; view.AllowUserToResizeRows = value; } }
        /// <summary>
        /// Only stored, so this stub never zooms, while MultiRow with this set lets the user zoom
        /// the grid.
        /// </summary>
        public bool AllowUserToZoom { get; set; }
        public bool MultiSelect { get { return view.MultiSelect; } set { view.MultiSelect = value; } }
        public ScrollBars ScrollBars { get { return view.ScrollBars; } set { view.ScrollBars = value; } }
        public CellStyle DefaultCellStyle { get; set; } = new CellStyle();
        public CellStyle ColumnHeadersDefaultHeaderCellStyle { get; set; } = new CellStyle();

        public Template Template
        {
            get { return template; }
            set { template = value; Rebuild(); }
        }

        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; Rebuild(); }
        }

        public string DataMember
        {
            get { return dataMember; }
            set { dataMember = value ?? ""; Rebuild(); }
        }

        public Cell this[int rowIndex, int cellIndex] { get { return Rows[rowIndex].Cells[cellIndex]; } }

        public Cell CurrentCell
        {
            get
            {
                var c = view.CurrentCell;
                if (c == null || c.RowIndex < 0 || c.RowIndex >= Rows.Count) return null;
                return Rows[c.RowIndex].Cells[c.ColumnIndex];
            }
        }

        public bool IsCurrentCellInEditMode { get { return committing || view.IsCurrentCellInEditMode; } }

        public void SetValue(int rowIndex, int cellIndex, object value)
        {
            if (!committing && view.IsCurrentCellInEditMode && view.CurrentCell.RowIndex == rowIndex && view.CurrentCell.ColumnIndex == cellIndex)
                view.CancelEdit();
            Rows[rowIndex].Cells[cellIndex].Value = value is DBNull ? null : value;
            if (rowIndex < view.RowCount) view.InvalidateRow(rowIndex);
        }

        public void CancelEdit() { if (!committing && view.IsCurrentCellInEditMode) view.CancelEdit(); }

        public void BeginInit() { initDepth++; }
        public void EndInit() { if (--initDepth <= 0) { initDepth = 0; Rebuild(); } }

        public override void Refresh() { view.Invalidate(); base.Refresh(); }

        // the table whose rows the grid shows
        internal DataTable BoundTable()
        {
            if (dataSource is DataTable) return (DataTable)dataSource;
            if (dataSource is DataView) return ((DataView)dataSource).Table;
            var ds = dataSource as DataSet;
            if (ds == null) return null;
            if (dataMember.Length > 0) return ds.Tables.Contains(dataMember) ? ds.Tables[dataMember] : null;
            return ds.Tables.Count > 0 ? ds.Tables[0] : null;
        }

        private void Rebuild()
        {
            if (initDepth > 0) return;
            Watch();
            Rows.list.Clear();
            view.RowCount = 0;
            view.Columns.Clear();
            if (template == null) return;
            foreach (var c in template.Row.Cells) view.Columns.Add(MakeColumn(c));
            SyncRows();
        }

        // keeps one grid row per table row as the table is filled, emptied or shortened
        private void SyncRows()
        {
            if (template == null) return;
            var t = BoundTable();
            int n = t == null ? 0 : t.Rows.Count;
            while (Rows.list.Count > n) Rows.list.RemoveAt(Rows.list.Count - 1);
            while (Rows.list.Count < n)
            {
                var r = template.Row.Clone();
                r.index = Rows.list.Count;
                int j = 0;
                foreach (var c in r.Cells) { c.Grid = this; c.rowIndex = r.index; c.cellIndex = j++; }
                Rows.list.Add(r);
            }
            if (view.RowCount != n) view.RowCount = n;
            view.Invalidate();
        }

        private void Watch()
        {
            if (watched != null) { watched.RowChanged -= Table_Changed; watched.RowDeleted -= Table_Changed; watched.TableCleared -= Table_Cleared; }
            if (watchedSet != null) watchedSet.Tables.CollectionChanged -= Tables_Changed;
            watched = BoundTable();
            watchedSet = dataSource as DataSet;
            if (watched != null) { watched.RowChanged += Table_Changed; watched.RowDeleted += Table_Changed; watched.TableCleared += Table_Cleared; }
            if (watchedSet != null) watchedSet.Tables.CollectionChanged += Tables_Changed;
        }

        private void Table_Changed(object sender, DataRowChangeEventArgs e) { if (e.Action != DataRowAction.Change && e.Action != DataRowAction.Commit) SyncRows(); }
        private void Table_Cleared(object sender, DataTableClearEventArgs e) { SyncRows(); }
        private void Tables_Changed(object sender, CollectionChangeEventArgs e) { if (BoundTable() != watched) Rebuild(); }

        private DataGridViewColumn MakeColumn(Cell c)
        {
            DataGridViewColumn col;
            if (c is ButtonCell) col = new DataGridViewButtonColumn();
            else if (c is CheckBoxCell) col = new DataGridViewCheckBoxColumn();
            else if (c is ComboBoxCell) { var cb = new DataGridViewComboBoxColumn(); cb.Items.AddRange(((ComboBoxCell)c).Items.ToArray()); col = cb; }
            else col = new DataGridViewTextBoxColumn();
            col.Name = c.Name;
            col.HeaderText = HeaderFor(c);
            col.Width = Math.Max(c.Size.Width, 5);
            col.ReadOnly = c.ReadOnly;
            col.Visible = c.Visible;
            col.SortMode = DataGridViewColumnSortMode.NotSortable;
            return col;
        }

        // header caption: "HeaderCellN" for "..._CellN", else the header cell above the cell
        private string HeaderFor(Cell c)
        {
            // Only the first column header section gives captions, and only as DataGridView header
            // text; MultiRow draws every header section with all of its cells.
            if (template.ColumnHeaders.Count == 0) return "";
            var hs = template.ColumnHeaders[0].Cells;
            int p = c.Name.LastIndexOf("_Cell", StringComparison.OrdinalIgnoreCase);
            if (p >= 0 && hs.Contains("HeaderCell" + c.Name.Substring(p + 5))) return Convert.ToString(hs["HeaderCell" + c.Name.Substring(p + 5)].Value);
            var h = hs.FirstOrDefault(x => x.Location.X <= c.Location.X && c.Location.X < x.Location.X + x.Size.Width);
            return h == null ? "" : Convert.ToString(h.Value);
        }

        private Cell ModelCell(int r, int c)
        {
            if (r < 0 || r >= Rows.Count || c < 0 || c >= Rows[r].Cells.Count) return null;
            return Rows[r].Cells[c];
        }

        private void View_CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            var cell = ModelCell(e.RowIndex, e.ColumnIndex);
            if (cell == null) return;
            if (cell is CheckBoxCell) { e.Value = ((CheckBoxCell)cell).IsChecked(cell.Value); return; }
            var v = cell.FormattedValue;
            if (cell is ComboBoxCell && v != null)
            {
                var dc = view[e.ColumnIndex, e.RowIndex] as DataGridViewComboBoxCell;
                if (dc != null && !dc.Items.Contains(v)) dc.Items.Add(v);
            }
            e.Value = v;
        }

        private void View_CellValuePushed(object sender, DataGridViewCellValueEventArgs e) { Push(e.RowIndex, e.ColumnIndex, e.Value); }

        // an edited value goes to the data source, then the validators check it for DataSourceUpdate
        private void Push(int rowIndex, int cellIndex, object v)
        {
            var cell = ModelCell(rowIndex, cellIndex);
            if (cell == null) return;
            if (cell is CheckBoxCell) v = ((CheckBoxCell)cell).Store(true.Equals(v) || CheckState.Checked.Equals(v));
            if (v is string && ((string)v).Length == 0) v = null;
            committing = true;
            try
            {
                try { cell.Value = v; }
                catch (Exception ex) { OnDataError(new DataErrorEventArgs(rowIndex, cellIndex, ex)); return; }
                RunValidators(cell, v, ValidateReasons.DataSourceUpdate);
            }
            finally { committing = false; }
            view.InvalidateRow(rowIndex);
        }

        private void View_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            var cell = ModelCell(e.RowIndex, e.ColumnIndex);
            if (cell == null) return;
            bool keep = false;
            if (view.IsCurrentCellInEditMode)
            {
                object v = e.FormattedValue;
                if (v is string && ((string)v).Length == 0) v = null;
                keep = RunValidators(cell, v, ValidateReasons.EndEdit);
            }
            keep |= RunValidators(cell, view.IsCurrentCellInEditMode ? (e.FormattedValue as string == "" ? null : e.FormattedValue) : cell.FormattedValue, ValidateReasons.Leave);
            if (keep) e.Cancel = true;
        }

        // runs the cell's validators for one reason; true when a failing one keeps the focus
        internal bool RunValidators(Cell cell, object value, ValidateReasons reason)
        {
            bool keep = false;
            var ctx = new ValidateContext(value, new CellPosition(cell.RowIndex, cell.CellIndex, cell.Name), reason);
            foreach (var v in cell.Validators.ToList())
            {
                bool ok;
                keep |= v.Check(this, cell, ctx, out ok);
            }
            return keep;
        }

        private void View_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            var cell = ModelCell(e.RowIndex, e.ColumnIndex);
            if (cell != null && (!cell.Enabled || cell.ReadOnly)) e.Cancel = true;
        }

        private void View_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            var cell = ModelCell(e.RowIndex, e.ColumnIndex);
            if (cell == null) return;
            var s = e.CellStyle;
            foreach (var st in new[] { DefaultCellStyle, Rows[e.RowIndex].DefaultCellStyle, cell.HasStyle ? cell.Style.Resolve(cell.Value) : null })
            {
                if (st == null) continue;
                if (!st.BackColor.IsEmpty && st.BackColor.A > 0) s.BackColor = st.BackColor;
                if (!st.ForeColor.IsEmpty) s.ForeColor = st.ForeColor;
                if (!st.SelectionBackColor.IsEmpty && st.SelectionBackColor.A > 0) s.SelectionBackColor = st.SelectionBackColor;
                if (!st.SelectionForeColor.IsEmpty) s.SelectionForeColor = st.SelectionForeColor;
                if (st.Font != null) s.Font = st.Font;
                if (st.TextAlign != 0) s.Alignment = (DataGridViewContentAlignment)(int)st.TextAlign;
            }
            if (!cell.Enabled) s.ForeColor = SystemColors.GrayText;
        }

        private void View_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            var cell = ModelCell(e.RowIndex, e.ColumnIndex);
            if (cell == null || !cell.Enabled) return;
            // a check box toggled by the click (Mono's grid marks no dirty state for it) is written back at once
            var cb = view[e.ColumnIndex, e.RowIndex] as DataGridViewCheckBoxCell;
            if (cell is CheckBoxCell && cb != null && cb.EditingCellValueChanged)
            {
                Push(e.RowIndex, e.ColumnIndex, cb.EditingCellFormattedValue);
                view.CancelEdit();
                CellEditedFormattedValueChanged?.Invoke(this, new CellEditedFormattedValueChangedEventArgs(e.RowIndex, e.ColumnIndex, cell.Name, CellScope.Row));
            }
            CellContentClick?.Invoke(this, new CellEventArgs(e.RowIndex, e.ColumnIndex, cell.Name, CellScope.Row));
        }

        private void View_CurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            var c = view.CurrentCell;
            if (c == null || !view.IsCurrentCellDirty) return;
            var cell = ModelCell(c.RowIndex, c.ColumnIndex);
            if (cell == null) return;
            if (cell is CheckBoxCell) view.CommitEdit(DataGridViewDataErrorContexts.Commit);
            CellEditedFormattedValueChanged?.Invoke(this, new CellEditedFormattedValueChangedEventArgs(c.RowIndex, c.ColumnIndex, cell.Name, CellScope.Row));
        }

        protected virtual void OnDataError(DataErrorEventArgs e) { DataError?.Invoke(this, e); }

        // Ctrl+V: the form may refuse the paste; else the clipboard text goes into the current cell
        internal bool Paste()
        {
            var a = new ClipboardOperationEventArgs(ClipboardOperation.Paste);
            ClipboardOperating?.Invoke(this, a);
            if (a.Handled) return true;
            if (view.IsCurrentCellInEditMode) return false;
            var c = view.CurrentCell;
            var cell = c == null ? null : ModelCell(c.RowIndex, c.ColumnIndex);
            if (cell == null || cell.ReadOnly || !cell.Enabled || !Clipboard.ContainsText()) return true;
            view.CurrentCell.Value = Clipboard.GetText();
            return true;
        }

        internal bool IsEditing(Cell cell)
        {
            var c = view.CurrentCell;
            return view.IsCurrentCellInEditMode && c != null && c.RowIndex == cell.RowIndex && c.ColumnIndex == cell.CellIndex;
        }

        internal object EditingText()
        {
            var t = view.EditingControl == null ? null : view.EditingControl.Text;
            return string.IsNullOrEmpty(t) ? null : t;
        }

        internal void ShowTip(TipNotify n)
        {
            tip.ToolTipTitle = n.ToolTipTitle;
            tip.ToolTipIcon = n.ToolTipIcon;
            if (IsHandleCreated && Visible) tip.Show(n.ToolTipText, this, 10, 10, 3000);
        }

        internal void HideTip() { if (IsHandleCreated) tip.Hide(this); }

        internal void SetErrorText(Cell cell, string text)
        {
            if (cell.RowIndex < 0 || cell.RowIndex >= view.RowCount || cell.CellIndex < 0 || cell.CellIndex >= view.ColumnCount) return;
            view[cell.CellIndex, cell.RowIndex].ErrorText = text;
        }

        private class InnerView : DataGridView
        {
            private readonly GcMultiRow owner;
            public InnerView(GcMultiRow owner) { this.owner = owner; }

            protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
            {
                if (keyData == (Keys.Control | Keys.V) && owner.Paste()) return true;
                return base.ProcessCmdKey(ref msg, keyData);
            }

            protected override bool ProcessDataGridViewKey(KeyEventArgs e)
            {
                if ((e.KeyData == Keys.F2 || e.KeyData == Keys.F4 || e.KeyData == Keys.Delete) && !owner.ShortcutKeyManager.IsRegistered(e.KeyData)) return false;
                return base.ProcessDataGridViewKey(e);
            }
        }
    }
}
