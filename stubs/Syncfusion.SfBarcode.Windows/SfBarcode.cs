// Stand-in for Syncfusion.Windows.Forms.Barcode.SfBarcode: a control that draws its Text as the
// chosen barcode through ZXing.Net and gives it as an image.
using System;
using System.Drawing;
using System.Windows.Forms;
using ZXing;
using ZXing.Common;
using ZXing.Rendering;

namespace Syncfusion.Windows.Forms.Barcode
{
    public enum BarcodeSymbolType
    {
        Code39, Code39Extended, Code11, Codabar, Code32, Code93, Code93Extended,
        Code128A, Code128B, Code128C, DataMatrix, QRBarcode, UpcBarcode
    }

    public enum BarcodeTextAlignment { Center }

    public enum DataMatrixEncoding { ASCII }

    public enum DataMatrixSize { Auto }

    public class DataMatrixSetting
    {
        public int XDimension { get; set; }
        public DataMatrixEncoding Encoding { get; set; }
        public DataMatrixSize Size { get; set; }
    }

    public class SfBarcode : Control
    {
        private BarcodeSymbolType symbology;
        private BorderStyle borderStyle;

        public SfBarcode()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        public BarcodeSymbolType Symbology
        {
            get => symbology;
            set { symbology = value; Invalidate(); }
        }

        public object SymbologySettings { get; set; }
        public Color DarkBarColor { get; set; } = Color.Black;
        public Color LightBarColor { get; set; } = Color.White;
        public Color TextColor { get; set; } = Color.Black;
        public bool DisplayText { get; set; } = true;
        public BarcodeTextAlignment TextAlignment { get; set; } = BarcodeTextAlignment.Center;
        public float TextGapHeight { get; set; }

        public BorderStyle BorderStyle
        {
            get => borderStyle;
            set { borderStyle = value; Invalidate(); }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            Invalidate();
            base.OnTextChanged(e);
        }

        public Image ToImage()
        {
            var format = Format(symbology);
            bool twoDimensional = format == BarcodeFormat.QR_CODE || format == BarcodeFormat.DATA_MATRIX;
            var writer = new BarcodeWriter
            {
                Format = format,
                Options = new EncodingOptions
                {
                    Width = Math.Max(1, Width),
                    Height = Math.Max(1, Height),
                    Margin = 1,
                    PureBarcode = twoDimensional || !DisplayText
                },
                Renderer = new BitmapRenderer { Foreground = DarkBarColor, Background = LightBarColor, TextFont = Font }
            };
            if (format == BarcodeFormat.CODE_128)
                writer.Options.Hints[EncodeHintType.FORCE_CODE_SET] = symbology.ToString().Substring(7);
            return writer.Write(Text ?? "");
        }

        private static BarcodeFormat Format(BarcodeSymbolType type)
        {
            switch (type)
            {
                case BarcodeSymbolType.Code39:
                case BarcodeSymbolType.Code39Extended: return BarcodeFormat.CODE_39;
                case BarcodeSymbolType.Codabar: return BarcodeFormat.CODABAR;
                case BarcodeSymbolType.Code93:
                case BarcodeSymbolType.Code93Extended: return BarcodeFormat.CODE_93;
                case BarcodeSymbolType.Code128A:
                case BarcodeSymbolType.Code128B:
                case BarcodeSymbolType.Code128C: return BarcodeFormat.CODE_128;
                case BarcodeSymbolType.DataMatrix: return BarcodeFormat.DATA_MATRIX;
                case BarcodeSymbolType.QRBarcode: return BarcodeFormat.QR_CODE;
                case BarcodeSymbolType.UpcBarcode: return BarcodeFormat.UPC_A;
                default: throw new NotSupportedException("The " + type + " barcode can't be drawn here.");
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!string.IsNullOrEmpty(Text))
            {
                try
                {
                    using (var image = ToImage()) e.Graphics.DrawImage(image, ClientRectangle);
                }
                catch (Exception ex)
                {
                    TextRenderer.DrawText(e.Graphics, ex.Message, Font, ClientRectangle, TextColor, TextFormatFlags.WordBreak);
                }
            }
            if (borderStyle != BorderStyle.None)
                ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.WindowFrame, ButtonBorderStyle.Solid);
        }
    }
}
