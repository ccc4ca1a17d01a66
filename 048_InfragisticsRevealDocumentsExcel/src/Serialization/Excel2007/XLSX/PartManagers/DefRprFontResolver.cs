/*
 * Fills unset properties of a workbook font from a default DrawingML text run (defRPr), then lets
 * UltimateFontDefaultsResolver supply whatever is still missing. The default font is converted
 * from defRPr once, on first use, and cached in _font. When there is no defRPr, only the ultimate
 * resolver applies.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.ExcelXmlSerializer;
using dml = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal class DefRprFontResolver : IWorkbookFontDefaultsResolver
	{
		/// <summary>
		/// defRPr may be null; the resolver then acts as a plain pass-through to
		/// UltimateFontDefaultsResolver.
		/// </summary>
		internal DefRprFontResolver(CT_TextCharacterProperties defRPr, Workbook wb)
		{
			_defRPr = defRPr;
			_workbook = wb;
		}

		private Workbook _workbook;
		private CT_TextCharacterProperties _defRPr;
		/// <summary>
		/// Cache for the font converted from _defRPr; it stays null while _defRPr is null, so
		/// CreateFont is tried again on each call.
		/// </summary>
		WorkbookFontData _font;

        void IWorkbookFontDefaultsResolver.ResolveDefaults(WorkbookFontData font)
        {
			if (font == null)
				return;

			// The default font is built lazily on the first call and reused after that. If defRPr
			// is null, CreateFont returns null and only the built-in defaults apply.
			if (_font == null)
				_font = CreateFont(_defRPr, _workbook);
			if (_font == null)
			{
				UltimateFontDefaultsResolver.Instance.ResolveDefaults(font);
				return;
			}

			// A property is copied only when the incoming font leaves it unset: a Default enum
			// value, a null color, a negative height or a null or empty name. Values the caller
			// set explicitly are kept.
			if (font.Bold == ExcelDefaultableBoolean.Default)
				font.Bold = _font.Bold;
			if (font.ColorInfo == null)
				font.ColorInfo = _font.ColorInfo;
			if (font.Height < 0)
				font.Height = _font.Height;
            if (font.Italic == ExcelDefaultableBoolean.Default)
                font.Italic = _font.Italic;
			if (string.IsNullOrEmpty(font.Name))
				font.Name = _font.Name;
			if (font.Strikeout == ExcelDefaultableBoolean.Default)
				font.Strikeout = _font.Strikeout;
			if (font.SuperscriptSubscriptStyle == FontSuperscriptSubscriptStyle.Default)
				font.SuperscriptSubscriptStyle = _font.SuperscriptSubscriptStyle;
			if (font.UnderlineStyle == FontUnderlineStyle.Default)
				font.UnderlineStyle = _font.UnderlineStyle;

            // This runs last so any property still unset after the defRPr defaults gets its final
            // default.
            UltimateFontDefaultsResolver.Instance.ResolveDefaults(font);
        }

		private static WorkbookFontData CreateFont(CT_TextCharacterProperties rPr, Workbook wb)
		{
			if (rPr == null)
				return null;

			WorkbookFontData font = new WorkbookFontData(wb);
			font.Bold = rPr.B.ToExcelDefaultableBoolean();
			font.Italic = rPr.I.ToExcelDefaultableBoolean();
			font.UnderlineStyle = rPr.U.HasValue
				? rPr.U.Value.ToFontUnderlineStyle()
				: FontUnderlineStyle.Default;
			// A missing strike maps to Default; any strike type other than noStrike, including
			// single or double, maps to True.
			if (!rPr.Strike.HasValue)
				font.Strikeout = ExcelDefaultableBoolean.Default;
			else
				font.Strikeout = rPr.Strike.Value == ST_TextStrikeType.noStrike
					? ExcelDefaultableBoolean.False
					: ExcelDefaultableBoolean.True;
			font.Name = dml.Chart.DMLChartUtils.TextCharacterPropertiesToTypeface(rPr);
			if (rPr.Fill != null)
				font.ColorInfo = rPr.Fill.ToWorkbookColorInfo(wb);
			// Without a size, Height keeps whatever the new WorkbookFontData holds, and the
			// resolver's negative-height check decides whether it counts as unset.
			if (rPr.Sz.HasValue)
				font.Height = rPr.Sz.Value.ToTwips();
			return font;
		}
    }
}
