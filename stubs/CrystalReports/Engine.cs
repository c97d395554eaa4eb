// Stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine): no report renderer is rebuilt.
// ReportDocument checks and reads the report file, takes the DataSet the caller hands it, and prints or shows
// a plain listing of its rows (ReportListing). The report file's first line, if any, is the listing's title.
// The printer stand-in: where the printer to print on is not installed, PrintToPrinter prints the pages to PNG
// files instead (PrintToFiles).
using System;
using System.Data;
using PrintDocument = System.Drawing.Printing.PrintDocument;
using PrintRange = System.Drawing.Printing.PrintRange;
using Margins = System.Drawing.Printing.Margins;
using PrinterSettings = System.Drawing.Printing.PrinterSettings;
using InvalidPrinterException = System.Drawing.Printing.InvalidPrinterException;
using System.IO;
using System.Collections.Generic;
using System.Linq;
using System.Drawing;
using System.Drawing.Imaging;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class PrintOptions
    {
        private PageMargins margins = new PageMargins { leftMargin = 567, topMargin = 567, rightMargin = 567, bottomMargin = 567 };

        public string PrinterName { get; set; } = "";
        public PaperOrientation PaperOrientation { get; set; } = PaperOrientation.Portrait;
        public PaperSize PaperSize { get; set; } = PaperSize.PaperA4;
        public PaperSource PaperSource { get; set; } = PaperSource.Auto;
        public PrinterDuplex PrinterDuplex { get; set; } = PrinterDuplex.Default;
        public PageMargins PageMargins { get { return margins; } }

        public void ApplyPageMargins(PageMargins m) { margins = m; }

        /// <summary>The paper of PaperSize in 1/100 inch, turned for Landscape.</summary>
        internal Size Paper100()
        {
            Size paper;
            switch (PaperSize)
            {
                case PaperSize.PaperA3: paper = new Size(1169, 1654); break;
                case PaperSize.PaperA5: paper = new Size(583, 827); break;
                case PaperSize.PaperB4: paper = new Size(1012, 1433); break;
                case PaperSize.PaperB5: paper = new Size(717, 1012); break;
                default: paper = new Size(827, 1169); break;
            }
            return PaperOrientation == PaperOrientation.Landscape ? new Size(paper.Height, paper.Width) : paper;
        }
    }

    public class ReportDocument : IDisposable
    {
        private readonly PrintOptions options = new PrintOptions();
        internal ReportListing Listing { get; private set; }
        internal string Title { get; private set; } = "";

        public PrintOptions PrintOptions { get { return options; } }

        public void Load(string filename)
        {
            if (!File.Exists(filename)) throw new FileNotFoundException("レポートファイルがありません", filename);
            Title = Path.GetFileNameWithoutExtension(filename);
            using (var r = new StreamReader(filename, System.Text.Encoding.UTF8, true))
            {
                string first = r.ReadLine();
                if (!string.IsNullOrWhiteSpace(first)) Title = first.Trim();
            }
            Listing = new ReportListing(Title, null);
        }

        public void SetDataSource(object dataSet)
        {
            if (Listing == null) throw new InvalidOperationException("Load a report before SetDataSource.");
            DataSet ds = dataSet as DataSet;
            if (ds == null && dataSet is DataTable dt)
            {
                ds = new DataSet();
                ds.Tables.Add(dt.Copy());
            }
            if (ds == null) throw new ArgumentException("DataSet or DataTable expected", nameof(dataSet));
            Listing = new ReportListing(Title, ds);
        }

        /// <summary>Prints the listing on PrintOptions.PrinterName (the default printer when empty); pages 0, 0 = all.
        /// Where that printer is not installed, the pages go to PNG files (PrintToFiles).</summary>
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            if (Listing == null) throw new InvalidOperationException("No report loaded.");
            using (var doc = new PrintDocument())
            {
                // Mono fails on the name of a printer that is not installed, so the name is looked up first
                bool named = !string.IsNullOrEmpty(options.PrinterName);
                if (named ? !PrinterSettings.InstalledPrinters.Cast<string>().Contains(options.PrinterName) : !doc.PrinterSettings.IsValid)
                {
                    PrintToFiles(nCopies, collated, startPageN, endPageN);
                    return;
                }
                if (!string.IsNullOrEmpty(options.PrinterName)) doc.PrinterSettings.PrinterName = options.PrinterName;
                if (!doc.PrinterSettings.IsValid) throw new InvalidPrinterException(doc.PrinterSettings);
                doc.DocumentName = Title;
                doc.PrinterSettings.Copies = (short)Math.Max(1, nCopies);
                doc.PrinterSettings.Collate = collated;
                if (startPageN > 0)
                {
                    doc.PrinterSettings.PrintRange = PrintRange.SomePages;
                    doc.PrinterSettings.FromPage = startPageN;
                    doc.PrinterSettings.ToPage = endPageN > 0 ? endPageN : 9999;
                }
                doc.DefaultPageSettings.Landscape = options.PaperOrientation == PaperOrientation.Landscape;
                PageMargins m = options.PageMargins;
                doc.DefaultPageSettings.Margins = new Margins(Twip(m.leftMargin), Twip(m.rightMargin), Twip(m.topMargin), Twip(m.bottomMargin));
                int page = startPageN > 0 ? startPageN - 1 : 0;
                int last = endPageN > 0 ? endPageN - 1 : int.MaxValue;
                doc.PrintPage += (s, e) =>
                {
                    int count = Listing.Render(e.Graphics, e.MarginBounds, page);
                    page++;
                    e.HasMorePages = page < count && page <= last;
                };
                doc.Print();
            }
        }

        /// <summary>Folder (environment variable) under which a print with no printer installed writes its pages;
        /// the temp folder's CrystalPrint when unset.</summary>
        public const string PrintFolderSetting = "CRYSTAL_PRINT_DIR";

        // The printer stand-in: the pages the printer would get, one PNG a page at 100 dpi in printing order
        // (copies one after another when collated, else each page's copies together), in a new folder
        // "<yyyyMMdd_HHmmss_fff> <title>" under PrintFolderSetting.
        private void PrintToFiles(int nCopies, bool collated, int startPageN, int endPageN)
        {
            Size paper = options.Paper100();
            PageMargins m = options.PageMargins;
            var bounds = Rectangle.FromLTRB(Twip(m.leftMargin), Twip(m.topMargin), paper.Width - Twip(m.rightMargin), paper.Height - Twip(m.bottomMargin));
            int count;
            using (var probe = new Bitmap(1, 1))
            using (Graphics g = Graphics.FromImage(probe))
            {
                probe.SetResolution(100, 100);
                count = Listing.Render(g, bounds, -1);
            }
            int first = startPageN > 0 ? startPageN - 1 : 0;
            int last = Math.Min(count - 1, endPageN > 0 ? endPageN - 1 : int.MaxValue);
            var pages = new List<int>();
            for (int c = 0; c < Math.Max(1, nCopies); c++)
                for (int p = first; p <= last; p++) pages.Add(p);
            if (!collated) pages.Sort();

            string root = Environment.GetEnvironmentVariable(PrintFolderSetting);
            if (string.IsNullOrEmpty(root)) root = Path.Combine(Path.GetTempPath(), "CrystalPrint");
            string name = DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") + " " + string.Join("_", Title.Split(Path.GetInvalidFileNameChars()));
            string dir = Path.Combine(root, name);
            for (int n = 2; Directory.Exists(dir); n++) dir = Path.Combine(root, name + " (" + n + ")");
            Directory.CreateDirectory(dir);
            for (int i = 0; i < pages.Count; i++)
            {
                using (var page = new Bitmap(paper.Width, paper.Height))
                {
                    page.SetResolution(100, 100);
                    using (Graphics g = Graphics.FromImage(page))
                    {
                        g.Clear(Color.White);
                        Listing.Render(g, bounds, pages[i]);
                    }
                    page.Save(Path.Combine(dir, (i + 1).ToString("000") + ".png"), ImageFormat.Png);
                }
            }
        }

        // twips → 1/100 inch
        private static int Twip(int twips) { return (int)Math.Round(twips / 14.4); }

        public void Close() { Listing = null; }

        public void Dispose() { Close(); }
    }
}
