// Replacement for the barcode component AdvanceSoftware.VBBarCode4 (called members only). The symbols are drawn by
// ZXing.Net; this class maps the component's settings onto it.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using ZXing;
using ZXing.Common;

namespace AdvanceSoftware.VBBarCode4
{
    /// <summary>
    /// GetBarCodeImage writes Value as one ZXing bitmap in the symbology that Type picks. BarWidth
    /// and BarHeight become pixels, read as 1/100 cm at DpiX/DpiY when Unit is CM, and are scaled
    /// by Zoom. ShowMessage decides on the text, Quiet above zero sets the margin, and Rotate turns
    /// the result; no other setting is read.
    /// </summary>
    public enum BarCodeType { Code39 = 1, InterleavedTwoOfFive = 2, PDF417 = 3 }

    /// <summary>Unit of BarWidth / BarHeight: CM counts 1/100 cm, Dot and Pixel count pixels.</summary>
    public enum Unit { CM = 0, Dot = 2, Pixel = 3 }

    public enum Rotate { Rotate0 = 0, Rotate90 = 1, Rotate180 = 2, Rotate270 = 3 }

    public class BarCodeControl : IDisposable
    {
        public bool RePaint { get; set; } = true;
        public BarCodeType Type { get; set; } = BarCodeType.Code39;
        public Unit Unit { get; set; } = Unit.Pixel;
        public float DpiX { get; set; } = 100;
        public float DpiY { get; set; } = 100;
        /// <summary>0 = 100 %, 1 = 90 %, 2 = 75 %.</summary>
        public int Zoom { get; set; }
        public int Element { get; set; } = 1;
        public float BarHeight { get; set; } = 50;
        public float BarWidth { get; set; } = 200;
        public float CharSize { get; set; }
        public Rotate Rotate { get; set; } = Rotate.Rotate0;
        public bool ShowMessage { get; set; }
        public bool ShowBearer { get; set; }
        public bool FlatHeight { get; set; }
        public bool CheckCharMode { get; set; }
        public int BlackRatio { get; set; } = 100;
        public float BarRatio { get; set; } = 2;
        public float CharGap { get; set; }
        public float Quiet { get; set; }
        public string Value { get; set; } = "";

        public Image GetBarCodeImage(ImageFormat format)
        {
            float zoom = Zoom == 1 ? 0.9f : Zoom == 2 ? 0.75f : 1f;
            var writer = new BarcodeWriter
            {
                Format = Type == BarCodeType.PDF417 ? BarcodeFormat.PDF_417
                       : Type == BarCodeType.InterleavedTwoOfFive ? BarcodeFormat.ITF : BarcodeFormat.CODE_39,
                Options = new EncodingOptions
                {
                    Width = (int)(ToPixels(BarWidth, DpiX) * zoom),
                    Height = (int)(ToPixels(BarHeight, DpiY) * zoom),
                    PureBarcode = !ShowMessage
                }
            };
            // Quiet 0 = 既定の余白 (ZXing の既定値)
            if (Quiet > 0) writer.Options.Margin = (int)ToPixels(Quiet, DpiX);
            Bitmap bmp = writer.Write(Value ?? "");
            switch (Rotate)
            {
                case Rotate.Rotate90: bmp.RotateFlip(RotateFlipType.Rotate90FlipNone); break;
                case Rotate.Rotate180: bmp.RotateFlip(RotateFlipType.Rotate180FlipNone); break;
                case Rotate.Rotate270: bmp.RotateFlip(RotateFlipType.Rotate270FlipNone); break;
            }
            return bmp;
        }

        /// <summary>The component is a control; nothing is held here.</summary>
        public void Dispose() { }

        private float ToPixels(float v, float dpi)
        {
            return Unit == Unit.CM ? v / 100f / 2.54f * dpi : v;
        }
    }
}
