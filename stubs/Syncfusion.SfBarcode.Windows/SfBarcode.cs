// Stand-in for Syncfusion.Windows.Forms.Barcode.SfBarcode: a control that draws its Text as the
// chosen barcode through ZXing.Net and gives it as an image.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using ZXing;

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

        // The bars come from ZXing.Net's encoder and are drawn here; for linear codes the text
        // goes below them when DisplayText is set.
        public Image ToImage()
        {
            var format = Format(symbology);
            bool linear = format != BarcodeFormat.QR_CODE && format != BarcodeFormat.DATA_MATRIX;
            int textHeight = linear && DisplayText ? Font.Height + (int)TextGapHeight : 0;
            var hints = new Dictionary<EncodeHintType, object> { [EncodeHintType.MARGIN] = 1 };
            if (format == BarcodeFormat.CODE_128)
                hints[EncodeHintType.FORCE_CODE_SET] = symbology.ToString().Substring(7);
            var matrix = new MultiFormatWriter().encode(Text ?? "", format, Math.Max(1, Width), Math.Max(1, Height - textHeight), hints);
            var image = new Bitmap(matrix.Width, matrix.Height + textHeight);
            using (var g = Graphics.FromImage(image))
            using (var dark = new SolidBrush(DarkBarColor))
            {
                g.Clear(LightBarColor);
                for (int y = 0; y < matrix.Height; y++)
                    for (int x = 0; x < matrix.Width; x++)
                    {
                        int start = x;
                        while (x < matrix.Width && matrix[x, y]) x++;
                        if (x > start) g.FillRectangle(dark, start, y, x - start, 1);
                    }
                if (textHeight > 0)
                    using (var text = new SolidBrush(TextColor))
                        g.DrawString(Text, Font, text, new RectangleF(0, matrix.Height + TextGapHeight, image.Width, Font.Height),
                            new StringFormat { Alignment = StringAlignment.Center });
            }
            return image;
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
