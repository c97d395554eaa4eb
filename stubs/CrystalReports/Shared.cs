// Stand-in for Crystal Reports (CrystalDecisions.Shared): the print-option values its callers set and read.
// The numbers follow System.Drawing.Printing (PaperKind, PaperSourceKind), as the callers assign those kinds directly.
namespace CrystalDecisions.Shared
{
    public enum PaperOrientation { DefaultPaperOrientation = 0, Portrait = 1, Landscape = 2 }

    public enum PaperSize
    {
        DefaultPaperSize = 0, PaperA3 = 8, PaperA4 = 9, PaperA4Small = 10, PaperA5 = 11, PaperB4 = 12, PaperB5 = 13
    }

    public enum PaperSource
    {
        Upper = 1, Lower = 2, Middle = 3, Manual = 4, Auto = 7, Tractor = 8, LargeFmt = 10, LargeCapacity = 11, Cassette = 14
    }

    public enum PrinterDuplex { Default = 0, Simplex = 1, Vertical = 2, Horizontal = 3 }

    /// <summary>Page margins in twips (1/1440 inch).</summary>
    public struct PageMargins
    {
        public int leftMargin;
        public int topMargin;
        public int rightMargin;
        public int bottomMargin;
    }
}
