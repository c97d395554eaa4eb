// Stand-in for GrapeCity MultiRow (not the vendor's code): cell styles, borders and the enums the callers name.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace GrapeCity.Win.MultiRow
{
    public enum MultiRowContentAlignment
    {
        TopLeft = 1, TopCenter = 2, TopRight = 4, MiddleLeft = 16, MiddleCenter = 32, MiddleRight = 64,
        BottomLeft = 256, BottomCenter = 512, BottomRight = 1024
    }
    public enum MultiRowComboBoxStyle { DropDown = 0, DropDownList = 1 }
    public enum MultiRowTriState { NotSet = 0, True = 1, False = 2 }
    // 9 and 17 are the numbers the screen controller casts: 9 "not equal" (always true beside its sentinel), 17 regex match.
    public enum ConditionalCellStyleOperator { Equals = 8, NotEquals = 9, IsMatch = 17 }
    public enum LineStyle { None = 0, Thin = 1, Medium = 2, Thick = 3, Double = 4, Dotted = 5, Dashed = 6 }

    public class CellStyle
    {
        public Color BackColor { get; set; } = Color.Empty;
        public Color ForeColor { get; set; } = Color.Empty;
        public Color SelectionBackColor { get; set; } = Color.Empty;
        public Color SelectionForeColor { get; set; } = Color.Empty;
        public Color DisabledForeColor { get; set; } = Color.Empty;
        public Color PatternColor { get; set; } = Color.Empty;
        public Font Font { get; set; }
        public MultiRowContentAlignment TextAlign { get; set; }
        public ImeMode ImeMode { get; set; } = ImeMode.NoControl;
        public string Format { get; set; } = "";
        public MultiRowTriState UseCompatibleTextRendering { get; set; }

        public virtual CellStyle Clone() { return (CellStyle)MemberwiseClone(); }

        // the style in force for a value (a plain style is itself)
        internal virtual CellStyle Resolve(object value) { return this; }
    }

    public class ConditionalCellStyle : CellStyle
    {
        public ConditionalCellStyleItemCollection Items { get; private set; } = new ConditionalCellStyleItemCollection();

        public override CellStyle Clone()
        {
            var c = (ConditionalCellStyle)base.Clone();
            c.Items = new ConditionalCellStyleItemCollection();
            foreach (var i in Items) c.Items.Add(i.Style.Clone(), i.Operator, i.Value);
            return c;
        }

        internal override CellStyle Resolve(object value)
        {
            foreach (var i in Items)
                if (i.Matches(value)) return i.Style.Resolve(value);
            return this;
        }
    }

    public class ConditionalCellStyleItem
    {
        public CellStyle Style { get; set; }
        public ConditionalCellStyleOperator Operator { get; set; }
        public object Value { get; set; }

        internal bool Matches(object v)
        {
            string s = v == null || v is DBNull ? "" : Convert.ToString(v);
            string c = Value == null ? "" : Convert.ToString(Value);
            switch (Operator)
            {
                case ConditionalCellStyleOperator.Equals: return s == c;
                case ConditionalCellStyleOperator.NotEquals: return s != c;
                case ConditionalCellStyleOperator.IsMatch: return s.Length > 0 && Regex.IsMatch(s, c);
                // Any operator other than these three never matches in this stub, so a value cast
                // outside them always gives false, unlike MultiRow, which also evaluates
                // comparisons such as greater-than, less-than and between.
                default: return false;
            }
        }
    }

    public class ConditionalCellStyleItemCollection : List<ConditionalCellStyleItem>
    {
        public void Add(CellStyle style, ConditionalCellStyleOperator op, object value)
        {
            Add(new ConditionalCellStyleItem { Style = style, Operator = op, Value = value });
        }
    }

    public class Line
    {
        public Line() { }
        public Line(LineStyle style, Color color) { Style = style; Color = color; }
        public LineStyle Style { get; set; }
        public Color Color { get; set; }
    }

    public class Border
    {
        public Line Top { get; set; }
        public Line Bottom { get; set; }
        public Line Left { get; set; }
        public Line Right { get; set; }
    }
}

// namespaces the callers import and use no type from
namespace GrapeCity.Win.MultiRow.InputMan { internal static class NamespaceHolder { } }
namespace GrapeCity.Win.MultiRow.Serialization { internal static class NamespaceHolder { } }
