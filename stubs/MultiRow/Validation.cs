// Stand-in for GrapeCity MultiRow (not the vendor's code): cell validators and the actions run when one fails.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace GrapeCity.Win.MultiRow
{
    [Flags]
    public enum ValidateReasons { None = 0, Input = 1, Leave = 2, EndEdit = 4, DataSourceUpdate = 8, CancelEdit = 16 }
    public enum ValidateComparisonOperator { Equals = 0, NotEquals = 1, GreaterThan = 2, GreaterOrEqual = 3, LessThan = 4, LessOrEqual = 5 }

    public class CellPosition
    {
        public CellPosition(int rowIndex, int cellIndex, string cellName) { RowIndex = rowIndex; CellIndex = cellIndex; CellName = cellName; }
        public int RowIndex { get; private set; }
        public int CellIndex { get; private set; }
        public string CellName { get; private set; }
    }

    public class ValidateContext
    {
        public ValidateContext(object editedFormattedValue, CellPosition position, ValidateReasons reasons)
        { EditedFormattedValue = editedFormattedValue; CellPosition = position; ValidateReasons = reasons; }
        public object EditedFormattedValue { get; private set; }
        public CellPosition CellPosition { get; private set; }
        public ValidateReasons ValidateReasons { get; private set; }
    }

    public abstract class ValidateAction
    {
        public ValidateReasons DoActionReason { get; set; } = ValidateReasons.EndEdit;
        // runs after a check: failed = the validator refused the value
        internal abstract void Run(GcMultiRow grid, Cell cell, bool failed, ref bool keepFocus);
        public virtual ValidateAction Clone() { return (ValidateAction)MemberwiseClone(); }
    }

    // shows a tool tip over the grid
    public class TipNotify : ValidateAction
    {
        public string ToolTipTitle { get; set; } = "";
        public string ToolTipText { get; set; } = "";
        public ToolTipIcon ToolTipIcon { get; set; }
        internal override void Run(GcMultiRow grid, Cell cell, bool failed, ref bool keepFocus)
        {
            if (failed) grid.ShowTip(this); else grid.HideTip();
        }
    }

    // marks the cell with an error icon (the grid's error text)
    public class IconNotify : ValidateAction
    {
        public ContentAlignment IconAlignment { get; set; } = ContentAlignment.MiddleRight;
        public string IconTip { get; set; } = "";
        internal override void Run(GcMultiRow grid, Cell cell, bool failed, ref bool keepFocus)
        {
            grid.SetErrorText(cell, failed ? IconTip : "");
        }
    }

    public class LineNotify : ValidateAction
    {
        /// <summary>
        /// The body is empty in this stub, so a failed check shows nothing here, unlike MultiRow's
        /// LineNotify, which marks the refused cell with a line.
        /// </summary>
        internal override void Run(GcMultiRow grid, Cell cell, bool failed, ref bool keepFocus) { }
    }

    // keeps the focus in a refused cell
    public class FocusProcess : ValidateAction
    {
        public bool PreventFocusLeave { get; set; } = true;
        internal override void Run(GcMultiRow grid, Cell cell, bool failed, ref bool keepFocus)
        {
            if (failed && PreventFocusLeave) keepFocus = true;
        }
    }

    public class ValidateActionCollection : List<ValidateAction> { }

    public abstract class CellValidator
    {
        public ValidateActionCollection Actions { get; private set; } = new ValidateActionCollection();

        protected abstract bool Validate(ValidateContext context);

        // runs the check and the actions for this reason; true when the focus must stay
        internal bool Check(GcMultiRow grid, Cell cell, ValidateContext context, out bool ok)
        {
            ok = Validate(context);
            bool keep = false;
            foreach (var a in Actions)
                if ((a.DoActionReason & context.ValidateReasons) != 0) a.Run(grid, cell, !ok, ref keep);
            return keep;
        }

        public virtual CellValidator Clone()
        {
            var v = (CellValidator)MemberwiseClone();
            v.Actions = new ValidateActionCollection();
            v.Actions.AddRange(Actions.Select(a => a.Clone()));
            return v;
        }

        internal static bool IsNull(object v) { return v == null || v is DBNull; }
    }

    public class CellValidatorCollection : List<CellValidator> { }

    // a value must be given
    public class RequiredFieldValidator : CellValidator
    {
        protected override bool Validate(ValidateContext context)
        {
            return !IsNull(context.EditedFormattedValue) && Convert.ToString(context.EditedFormattedValue).Length > 0;
        }
    }

    public class RegularExpressionValidator : CellValidator
    {
        public string Expression { get; set; } = "";
        public bool NullIsValid { get; set; } = true;
        protected override bool Validate(ValidateContext context)
        {
            if (IsNull(context.EditedFormattedValue)) return NullIsValid;
            return Regex.IsMatch(Convert.ToString(context.EditedFormattedValue), Expression);
        }
    }

    // the value must convert to RequiredType
    public class RequiredTypeValidator : CellValidator
    {
        public Type RequiredType { get; set; } = typeof(string);
        public bool NullIsValid { get; set; } = true;
        protected override bool Validate(ValidateContext context)
        {
            if (IsNull(context.EditedFormattedValue)) return NullIsValid;
            try { Convert.ChangeType(context.EditedFormattedValue, RequiredType); return true; }
            catch (Exception) { return false; }
        }
    }

    public class CompareValueValidator : CellValidator
    {
        /// <summary>
        /// In this stub RequiredType is never read, and both values are always parsed as decimal,
        /// so dates or text cannot be compared here as MultiRow compares them after converting to
        /// RequiredType.
        /// </summary>
        public Type RequiredType { get; set; } = typeof(decimal);
        public object ComparedValue { get; set; }
        public ValidateComparisonOperator ComparedOperator { get; set; }
        protected override bool Validate(ValidateContext context)
        {
            if (IsNull(context.EditedFormattedValue)) return true;
            decimal v, c;
            if (!decimal.TryParse(Convert.ToString(context.EditedFormattedValue), out v)) return false;
            c = Convert.ToDecimal(ComparedValue);
            switch (ComparedOperator)
            {
                case ValidateComparisonOperator.Equals: return v == c;
                case ValidateComparisonOperator.NotEquals: return v != c;
                case ValidateComparisonOperator.GreaterThan: return v > c;
                case ValidateComparisonOperator.GreaterOrEqual: return v >= c;
                case ValidateComparisonOperator.LessThan: return v < c;
                default: return v <= c;
            }
        }
    }

    public class RangeValidator : CellValidator
    {
        public object MaxValue { get; set; }
        public object MinValue { get; set; }
        /// <summary>
        /// As in CompareValueValidator, RequiredType is ignored in this stub: the value and both
        /// bounds are always taken as decimal, so a date range refuses every date text.
        /// </summary>
        public Type RequiredType { get; set; } = typeof(decimal);
        protected override bool Validate(ValidateContext context)
        {
            if (IsNull(context.EditedFormattedValue)) return true;
            decimal v;
            if (!decimal.TryParse(Convert.ToString(context.EditedFormattedValue), out v)) return false;
            return v >= Convert.ToDecimal(MinValue) && v <= Convert.ToDecimal(MaxValue);
        }
    }

    // the value must be one of Candidates
    public class IncludeListValidator : CellValidator
    {
        public string[] Candidates { get; set; } = new string[0];
        protected override bool Validate(ValidateContext context)
        {
            if (IsNull(context.EditedFormattedValue)) return true;
            return Candidates.Contains(Convert.ToString(context.EditedFormattedValue));
        }
    }
}
