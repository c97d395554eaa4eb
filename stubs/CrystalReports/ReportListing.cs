// Stand-in for Crystal Reports: the plain listing that replaces the report layout. Each table of the DataSet
// prints as its name, a header of column names and one line per row; image columns (byte arrays) are drawn
// below their row.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Text;

namespace CrystalDecisions.CrystalReports.Engine
{
    internal class ReportListing
    {
        private readonly List<object> items = new List<object>(); // string or Image
        private static readonly Font TextFont = new Font(FontFamily.GenericMonospace, 9f);

        public ReportListing(string title, DataSet ds)
        {
            items.Add(title);
            if (ds == null) return;
            foreach (DataTable t in ds.Tables)
            {
                items.Add("");
                items.Add("[" + t.TableName + "] " + t.Rows.Count);
                var head = new StringBuilder();
                foreach (DataColumn c in t.Columns) head.Append(c.ColumnName).Append(" | ");
                items.Add(head.ToString());
                foreach (DataRow r in t.Rows)
                {
                    var line = new StringBuilder();
                    var images = new List<Image>();
                    foreach (DataColumn c in t.Columns)
                    {
                        object v = r[c];
                        if (v is byte[] bytes)
                        {
                            Image img = ToImage(bytes);
                            if (img != null) images.Add(img);
                            line.Append("<" + bytes.Length + "b>");
                        }
                        else line.Append(Convert.ToString(v));
                        line.Append(" | ");
                    }
                    items.Add(line.ToString());
                    items.AddRange(images);
                }
            }
        }

        private static Image ToImage(byte[] bytes)
        {
            try { return Image.FromStream(new MemoryStream(bytes)); }
            catch (Exception) { return null; }
        }

        /// <summary>Draws page <paramref name="page"/> (0-based) into bounds and returns the number of pages.</summary>
        public int Render(Graphics g, Rectangle bounds, int page)
        {
            float lineH = TextFont.GetHeight(g);
            int current = 0;
            float y = bounds.Top;
            foreach (object item in items)
            {
                Image img = item as Image;
                float h = img != null ? Math.Min(img.Height, bounds.Height) : lineH;
                if (y + h > bounds.Bottom && y > bounds.Top)
                {
                    current++;
                    y = bounds.Top;
                }
                if (current == page)
                {
                    if (img != null) g.DrawImage(img, bounds.Left, y, Math.Min(img.Width, bounds.Width), h);
                    else g.DrawString((string)item, TextFont, Brushes.Black, bounds.Left, y); // at a point: Mono clips a layout rectangle away on a printer
                }
                y += h;
            }
            return current + 1;
        }
    }
}
