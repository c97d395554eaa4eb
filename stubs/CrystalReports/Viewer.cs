// Stand-in for Crystal Reports (CrystalDecisions.Windows.Forms.CrystalReportViewer): a plain WinForms control
// that shows one page of the ReportSource's listing at a time, with paging and zoom.
using System;
using System.Drawing;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : UserControl
    {
        private object source;
        private int page;
        private int zoom = 100;

        public CrystalReportViewer()
        {
            DoubleBuffered = true;
            AutoScroll = true;
        }

        public object ReportSource
        {
            get { return source; }
            set { source = value; page = 0; RefreshReport(); }
        }

        // 設計時の表示設定 (この代替では見た目を変えない)
        public int ActiveViewIndex { get; set; }
        public bool DisplayBackgroundEdge { get; set; }
        public bool DisplayGroupTree { get; set; }
        public bool DisplayToolbar { get; set; }
        public bool EnableDrillDown { get; set; }
        public bool EnableToolTips { get; set; }
        /// <summary>
        /// Stored but never applied to the listing in this stub, unlike Crystal Reports, where a
        /// selection formula filters the records the report shows.
        /// </summary>
        public string SelectionFormula { get; set; } = "";
        public string ViewTimeSelectionFormula { get; set; } = "";
        public bool ShowCloseButton { get; set; }
        public bool ShowExportButton { get; set; }
        public bool ShowGotoPageButton { get; set; }
        public bool ShowGroupTreeButton { get; set; }
        public bool ShowPageNavigateButtons { get; set; }
        public bool ShowPrintButton { get; set; }
        public bool ShowRefreshButton { get; set; }
        public bool ShowTextSearchButton { get; set; }
        public bool ShowZoomButton { get; set; }

        public void ShowFirstPage() { page = 0; RefreshReport(); }
        public void ShowPreviousPage() { if (page > 0) page--; RefreshReport(); }
        public void ShowNextPage() { if (page < CountPages() - 1) page++; RefreshReport(); }
        public void ShowLastPage() { page = CountPages() - 1; RefreshReport(); }

        private int CountPages()
        {
            ReportDocument doc = source as ReportDocument;
            if (doc?.Listing == null) return 1;
            using (var bmp = new Bitmap(1, 1))
            using (Graphics g = Graphics.FromImage(bmp))
                return doc.Listing.Render(g, Bounds100(doc), -1);
        }

        private Rectangle Bounds100(ReportDocument doc)
        {
            PageMargins m = doc.PrintOptions.PageMargins;
            Size p = PageSize100();
            int l = m.leftMargin / 15, t = m.topMargin / 15;
            return new Rectangle(l, t, Math.Max(p.Width - l - m.rightMargin / 15, 50), Math.Max(p.Height - t - m.bottomMargin / 15, 50));
        }

        /// <summary>1 = page width, 2 = whole page, otherwise percent.</summary>
        public void Zoom(int zoomLevel) { zoom = zoomLevel; RefreshReport(); }

        /// <summary>
        /// Here it only resizes the scroll area and repaints, unlike Crystal Reports, whose
        /// RefreshReport also reloads the report's data.
        /// </summary>
        public void RefreshReport()
        {
            Size s = PageSize();
            AutoScrollMinSize = new Size(s.Width + 20, s.Height + 20);
            Invalidate();
        }

        private Size PageSize()
        {
            PrintOptions o = (source as ReportDocument)?.PrintOptions;
            // 1/100 inch at 100 dpi
            Size paper = o != null ? o.Paper100() : new Size(827, 1169);
            float scale = zoom == 1 ? Math.Max(ClientSize.Width - 20, 1) / (float)paper.Width
                        : zoom == 2 ? Math.Max(ClientSize.Height - 20, 1) / (float)paper.Height
                        : zoom / 100f;
            return new Size((int)(paper.Width * scale), (int)(paper.Height * scale));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            ReportDocument doc = source as ReportDocument;
            if (doc?.Listing == null) return;
            Size s = PageSize();
            var pageRect = new Rectangle(10 + AutoScrollPosition.X, 10 + AutoScrollPosition.Y, s.Width, s.Height);
            e.Graphics.FillRectangle(Brushes.White, pageRect);
            e.Graphics.DrawRectangle(Pens.Gray, pageRect);
            float scale = s.Width / (float)PageSize100().Width;
            var state = e.Graphics.Save();
            e.Graphics.TranslateTransform(pageRect.X, pageRect.Y);
            e.Graphics.ScaleTransform(scale, scale);
            doc.Listing.Render(e.Graphics, Bounds100(doc), page);
            e.Graphics.Restore(state);
        }

        private Size PageSize100()
        {
            int z = zoom;
            zoom = 100;
            Size s = PageSize();
            zoom = z;
            return s;
        }
    }
}
