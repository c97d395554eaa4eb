// Stand-in for GrapeCity MultiRow (not the vendor's code): event arguments and the shortcut key table.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace GrapeCity.Win.MultiRow
{
    public enum CellScope { ColumnHeader = 0, Row = 1, ColumnFooter = 2 }
    public enum ClipboardOperation { Copy = 0, Cut = 1, Paste = 2 }

    public class CellEventArgs : EventArgs
    {
        public CellEventArgs(int rowIndex, int cellIndex, string cellName, CellScope scope)
        { RowIndex = rowIndex; CellIndex = cellIndex; CellName = cellName; Scope = scope; }
        public int RowIndex { get; private set; }
        public int CellIndex { get; private set; }
        public string CellName { get; private set; }
        public CellScope Scope { get; private set; }
    }

    public class CellEditedFormattedValueChangedEventArgs : CellEventArgs
    {
        public CellEditedFormattedValueChangedEventArgs(int rowIndex, int cellIndex, string cellName, CellScope scope)
            : base(rowIndex, cellIndex, cellName, scope) { }
    }

    public class ClipboardOperationEventArgs : EventArgs
    {
        public ClipboardOperationEventArgs(ClipboardOperation op) { ClipboardOperation = op; }
        public ClipboardOperation ClipboardOperation { get; private set; }
        public bool Handled { get; set; }
    }

    public class DataErrorEventArgs : EventArgs
    {
        public DataErrorEventArgs(int rowIndex, int cellIndex, Exception ex) { RowIndex = rowIndex; CellIndex = cellIndex; Exception = ex; }
        public int RowIndex { get; private set; }
        public int CellIndex { get; private set; }
        public Exception Exception { get; private set; }
        public bool ThrowException { get; set; }
    }

    // keys the grid handles itself; Unregister hands a key back to the form
    public class ShortcutKeyManager
    {
        /// <summary>
        /// Only these four keys are known and nothing can be registered, whereas MultiRow's manager
        /// holds many more default keys and offers Register.
        /// </summary>
        private readonly HashSet<Keys> keys = new HashSet<Keys> { Keys.F2, Keys.F4, Keys.Delete, Keys.Control | Keys.V };
        public void Unregister(Keys key) { keys.Remove(key); }
        public bool IsRegistered(Keys key) { return keys.Contains(key); }
    }
}
