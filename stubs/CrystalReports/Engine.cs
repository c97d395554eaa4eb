// Stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine): no report renderer is rebuilt.
// ReportDocument checks and reads the report file, takes the DataSet the caller hands it, and prints or shows
// a plain listing of its rows (ReportListing). The report file's first line, if any, is the listing's title.
using System;
using System.Data;
using PrintDocument = System.Drawing.Printing.PrintDocument;
using PrintRange = System.Drawing.Printing.PrintRange;
using Margins = System.Drawing.Printing.Margins;
using InvalidPrinterException = System.Drawing.Printing.InvalidPrinterException;
using System.IO;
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

        /// <summary>Prints the listing on PrintOptions.PrinterName (the default printer when empty); pages 0, 0 = all.</summary>
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            if (Listing == null) throw new InvalidOperationException("No report loaded.");
            using (var doc = new PrintDocument())
            {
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

        // twips → 1/100 inch
        private static int Twip(int twips) { return (int)Math.Round(twips / 14.4); }

        public void Close() { Listing = null; }

        public void Dispose() { Close(); }
    }
}
