// Stand-in for Infragistics.Documents.Excel.IWorksheetCellFormat, IWorkbookFont and the format enums: cell, row and column formats kept as ClosedXML styles.
using System;
using System.Drawing;
using ClosedXML.Excel;

namespace Infragistics.Documents.Excel
{
    public enum ExcelDefaultableBoolean
    {
        Default,
        True,
        False
    }

    public enum HorizontalCellAlignment
    {
        Default,
        General,
        Left,
        Center,
        Right,
        Fill,
        Justify,
        CenterAcrossSelection,
        Distributed
    }

    public enum CellBorderLineStyle
    {
        Default,
        None,
        Thin,
        Medium,
        Dashed,
        Dotted,
        Thick,
        Double,
        Hair,
        MediumDashed,
        DashDot,
        MediumDashDot,
        DashDotDot,
        MediumDashDotDot,
        SlantDashDot
    }

    public enum FontUnderlineStyle
    {
        Default,
        None,
        Single,
        Double,
        SingleAccounting,
        DoubleAccounting
    }

    public enum FillPatternStyle
    {
        Default,
        None,
        Solid
    }

    public interface IWorkbookFont
    {
        ExcelDefaultableBoolean Bold { get; set; }
        FontUnderlineStyle UnderlineStyle { get; set; }
        // In twentieths of a point.
        int Height { get; set; }
        string Name { get; set; }
    }

    public interface IWorksheetCellFormat
    {
        IWorkbookFont Font { get; }
        HorizontalCellAlignment Alignment { get; set; }
        int Indent { get; set; }
        string FormatString { get; set; }
        CellBorderLineStyle TopBorderStyle { get; set; }
        CellBorderLineStyle BottomBorderStyle { get; set; }
        CellBorderLineStyle LeftBorderStyle { get; set; }
        CellBorderLineStyle RightBorderStyle { get; set; }
    }

    internal class WorksheetCellFormat : IWorksheetCellFormat
    {
        private readonly Func<IXLStyle> _style;

        internal WorksheetCellFormat(Func<IXLStyle> style)
        {
            _style = style;
            Font = new WorkbookFont(style);
        }

        public IWorkbookFont Font { get; }

        public HorizontalCellAlignment Alignment
        {
            get
            {
                var value = _style().Alignment.Horizontal;
                return value == XLAlignmentHorizontalValues.CenterContinuous ? HorizontalCellAlignment.CenterAcrossSelection : (HorizontalCellAlignment)Enum.Parse(typeof(HorizontalCellAlignment), value.ToString());
            }
            set
            {
                _style().Alignment.Horizontal = value == HorizontalCellAlignment.Default ? XLAlignmentHorizontalValues.General
                    : value == HorizontalCellAlignment.CenterAcrossSelection ? XLAlignmentHorizontalValues.CenterContinuous
                    : (XLAlignmentHorizontalValues)Enum.Parse(typeof(XLAlignmentHorizontalValues), value.ToString());
            }
        }

        public int Indent
        {
            get => _style().Alignment.Indent;
            set => _style().Alignment.Indent = value;
        }

        public string FormatString
        {
            get => _style().NumberFormat.Format;
            set => _style().NumberFormat.Format = value ?? "";
        }

        public CellBorderLineStyle TopBorderStyle
        {
            get => FromBorder(_style().Border.TopBorder);
            set => _style().Border.TopBorder = ToBorder(value);
        }

        public CellBorderLineStyle BottomBorderStyle
        {
            get => FromBorder(_style().Border.BottomBorder);
            set => _style().Border.BottomBorder = ToBorder(value);
        }

        public CellBorderLineStyle LeftBorderStyle
        {
            get => FromBorder(_style().Border.LeftBorder);
            set => _style().Border.LeftBorder = ToBorder(value);
        }

        public CellBorderLineStyle RightBorderStyle
        {
            get => FromBorder(_style().Border.RightBorder);
            set => _style().Border.RightBorder = ToBorder(value);
        }

        private static CellBorderLineStyle FromBorder(XLBorderStyleValues value) => (CellBorderLineStyle)Enum.Parse(typeof(CellBorderLineStyle), value.ToString());

        private static XLBorderStyleValues ToBorder(CellBorderLineStyle value) =>
            value == CellBorderLineStyle.Default ? XLBorderStyleValues.None : (XLBorderStyleValues)Enum.Parse(typeof(XLBorderStyleValues), value.ToString());
    }

    internal class WorkbookFont : IWorkbookFont
    {
        private readonly Func<IXLStyle> _style;

        internal WorkbookFont(Func<IXLStyle> style)
        {
            _style = style;
        }

        public ExcelDefaultableBoolean Bold
        {
            get => _style().Font.Bold ? ExcelDefaultableBoolean.True : ExcelDefaultableBoolean.False;
            set => _style().Font.Bold = value == ExcelDefaultableBoolean.True;
        }

        public FontUnderlineStyle UnderlineStyle
        {
            get => (FontUnderlineStyle)Enum.Parse(typeof(FontUnderlineStyle), _style().Font.Underline.ToString());
            set => _style().Font.Underline = value == FontUnderlineStyle.Default ? XLFontUnderlineValues.None
                : (XLFontUnderlineValues)Enum.Parse(typeof(XLFontUnderlineValues), value.ToString());
        }

        public int Height
        {
            get => (int)Math.Round(_style().Font.FontSize * 20);
            set => _style().Font.FontSize = value / 20.0;
        }

        public string Name
        {
            get => _style().Font.FontName;
            set => _style().Font.FontName = value;
        }
    }
}
