/*
 * Converts textual region references and file-level records into the workbook's model. R1C1 and A1
 * addresses become inclusive row and column bounds. Region formulas are parsed, checked and
 * sometimes evaluated into a list of worksheet regions, which SplitRegions then cuts into single
 * rows or columns, passing each slice and its destination cell to callbacks. Other helpers resolve
 * BIFF8 color, tint and gradient records, and read and synchronize the border values that
 * neighboring cells share. They also convert colors to CIELAB, save images through an encoder
 * where one is found, and set or test bits and flag values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal.Documents.Excel.Serialization;
using Infragistics.Reveal.Documents.Excel.Serialization.BIFF8;
using Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.EscherRecords;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using sm = System.Diagnostics;
using System.IO;
using System.Drawing;
using System.Drawing.Imaging;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents;
using FSR = Infragistics.Reveal.Documents.Excel.FormulaUtilities.FormulaStringResolver;
using Utilities = Infragistics.Reveal.Documents.Excel.Utilities;

namespace Infragistics.Reveal.Documents.Excel
{
	static internal partial class Utilities
	{
		#region Methods

		#region Public Methods

		/// <summary>
		/// Parses an R1C1 address into inclusive zero-based bounds. Every out value starts at -1
		/// and stays -1 when parsing fails or when an origin row is needed but null, so callers
		/// test for -1. The accepted forms are a single cell, two cells joined by a colon, a
		/// column-only or row-only reference, and a pair of column-only or row-only references.
		/// Column-only forms span every row of the format, and row-only forms span every column.
		/// </summary>
		public static void ParseR1C1RegionAddress(string address, WorkbookFormat format, WorksheetRow originCellRow, short originCellColumnIndex, out int firstRowIndex, out short firstColumnIndex, out int lastRowIndex, out short lastColumnIndex)
		{
			firstRowIndex = -1;
			firstColumnIndex = -1;
			lastRowIndex = -1;
			lastColumnIndex = -1;

			// Only trailing spaces are removed here, so each part must parse from its index 0.
			address = address.TrimEnd();

			// The first colon splits the text: "R1C1:R3C2" gives the parts "R1C1" and "R3C2".
			int index = address.IndexOf(':');

			// we're looking for a "region" separated by a colon character
			if (index >= 0)
			{
				string firstPart;
				string secondPart;

				firstPart = address.Substring(0, index);

				firstPart = firstPart.TrimEnd();

				secondPart = address.Substring(index + 1);

				// shoudn't have to do this, but if we've got a space i.e. R1C1: R2C1 we need to trim it
				secondPart = secondPart.TrimStart();

				bool success = false;

				short columnIndex = 0;
				bool isColumnAbsolute = false;
				int rowIndex = 0;
				bool isRowAbsolute = false;

				short columnIndex2 = 0;
				bool isColumnAbsolute2 = false;
				int rowIndex2 = 0;
				bool isRowAbsolute2 = false;

				// Both halves must be full cell references for this case. Otherwise the
				// column-only form and then the row-only form are tried on the same two parts.
				if (ParseR1C1CellAddress(firstPart, format, out columnIndex, out isColumnAbsolute, out rowIndex, out isRowAbsolute) &&
					ParseR1C1CellAddress(secondPart, format, out columnIndex2, out isColumnAbsolute2, out rowIndex2, out isRowAbsolute2))
				{
					success = true;
				}

				int endIndex;

				// the single portion might be in the form of just the column portion or just the row portion
				if (!success && FormulaParser.ParseColumnAddressR1C1(firstPart, 0, format, ref columnIndex, ref isColumnAbsolute, out endIndex))
				{
					// Text left after the column reference (endIndex short of the length) means
					// the part is not a pure column reference. The method then returns with -1
					// outputs and does not try the row form.
					if (endIndex != firstPart.Length)
						return;

					if (FormulaParser.ParseColumnAddressR1C1(secondPart, 0, format, ref columnIndex2, ref isColumnAbsolute2, out endIndex))
					{
						if (endIndex != secondPart.Length)
							return;

						// if both column references are relative then we should copy the row portion as well
						rowIndex = 0; 
						isRowAbsolute = false;

						// Two whole columns cover rows 0 through the format's maximum row count
						// minus one, with both row flags cleared.
						rowIndex2 = Workbook.GetMaxRowCount(format) - 1;

						isRowAbsolute2 = false;

						success = true;
					}
				}

				// the single portion might be in the form of just the row portion
				if (!success && FormulaParser.ParseRowAddressR1C1(firstPart, 0, format, ref rowIndex, ref isRowAbsolute, out endIndex))
				{
					// A row-only part must also be consumed completely, or the method returns with
					// -1 outputs.
					if (endIndex != firstPart.Length)
						return;

					if (FormulaParser.ParseRowAddressR1C1(secondPart, 0, format, ref rowIndex2, ref isRowAbsolute2, out endIndex))
					{
						if (endIndex != secondPart.Length)
							return;

						// if both row references are relative then we should copy the column portion as well
						columnIndex = 0; 
						isColumnAbsolute = false;
						// Whole rows span columns 0 through GetMaxColumnCount for the format minus
						// one.
						columnIndex2 = (short)(Workbook.GetMaxColumnCount(format) - 1);

						isColumnAbsolute2 = false;

						success = true;
					}
				}

				// if we didn't find anything then exit with the invalid values
				if (!success)
					return;

				// if we've got at  one absolute reference then we need to expand any relative references
				// based on the specified location cell
				if (isColumnAbsolute2 || isRowAbsolute2 || isColumnAbsolute || isRowAbsolute)
				{
					// When any of the four flags is set, all four indexes go through
					// GetColumnNumber and GetRowNumber with the origin cell. An origin row is
					// therefore required, and without one the outputs stay -1.
					if (originCellRow == null)
						return;

					columnIndex = (short)GetColumnNumber(columnIndex, isColumnAbsolute, originCellRow, originCellColumnIndex);
					rowIndex = GetRowNumber(rowIndex, isRowAbsolute, originCellRow);

					columnIndex2 = (short)GetColumnNumber(columnIndex2, isColumnAbsolute2, originCellRow, originCellColumnIndex);
					rowIndex2 = GetRowNumber(rowIndex2, isRowAbsolute2, originCellRow);
				}

				// make sure the references are properly ordered
				if (columnIndex2 < columnIndex)
					SwapValues(ref columnIndex, ref columnIndex2);

				if (rowIndex2 < rowIndex)
					SwapValues(ref rowIndex, ref rowIndex2);

				// Columns and rows were each swapped into ascending order above, so first <= last
				// holds on both axes on success. A region written bottom-right to top-left gives
				// the same bounds as its reverse.
				firstRowIndex = rowIndex;
				firstColumnIndex = columnIndex;
				lastRowIndex = rowIndex2;
				lastColumnIndex = columnIndex2;
            }
			else
			{
				// see if we're dealing with a single cell reference
				short columnIndex;
				bool isColumnAbsolute;
				int rowIndex;
				bool isRowAbsolute;

				// A lone address is tried first as a full cell. A match becomes a one-cell region
				// whose first and last bounds coincide.
				if (ParseR1C1CellAddress(address, format, out columnIndex, out isColumnAbsolute, out rowIndex, out isRowAbsolute))
				{

					if (isColumnAbsolute || isRowAbsolute)
					{
						if (originCellRow == null)
							return;

						columnIndex = (short)GetColumnNumber(columnIndex, isColumnAbsolute, originCellRow, originCellColumnIndex);
						rowIndex = GetRowNumber(rowIndex, isRowAbsolute, originCellRow);
					}

					firstRowIndex = lastRowIndex = rowIndex;
					firstColumnIndex = lastColumnIndex = columnIndex;
				}
				else
				{
					int endIndex;

					// maybe it's a column only specification
					if (FormulaParser.ParseColumnAddressR1C1(address, 0, format, ref columnIndex, ref isColumnAbsolute, out endIndex))
					{
						// A column-only address must use the whole string, or the method returns
						// with -1 outputs.
						if (endIndex != address.Length)
							return;

						if (isColumnAbsolute)
						{
							if (originCellRow == null)
								return;

							columnIndex = (short)GetColumnNumber(columnIndex, isColumnAbsolute, originCellRow, originCellColumnIndex);
						}

						// A whole column runs from row 0 to the format's last row, and the column
						// is both bounds.
						firstRowIndex = 0;
						firstColumnIndex = columnIndex;
						lastRowIndex = Workbook.GetMaxRowCount(format) - 1;
                        lastColumnIndex = columnIndex;
                    }

					// The row form is checked even after a column match, so if both parsers accept
					// the text, the row result replaces the column result.
					if (FormulaParser.ParseRowAddressR1C1(address, 0, format, ref rowIndex, ref isRowAbsolute, out endIndex))
					{
						if (endIndex != address.Length)
							return;

						if (isRowAbsolute)
						{
							if (originCellRow == null)
								return;

							rowIndex = GetRowNumber(rowIndex, isRowAbsolute, originCellRow);
						}

						firstRowIndex = rowIndex;
						firstColumnIndex = 0;
						lastRowIndex = rowIndex;
						// The last column here comes from GetMaxColumnCountInternal for the
						// format.
						lastColumnIndex = (short)(Workbook.GetMaxColumnCountInternal(format) - 1);
						
					}

				}
			}
		}

		/// <summary>
		/// Dispatches on the reference mode. A1 text goes to ParseA1RegionAddress with the culture
		/// and ignores the origin cell. Any other mode uses the R1C1 parser, which uses the origin
		/// cell to place flagged references and ignores the culture.
		/// </summary>
		public static void ParseRegionAddress(string address, WorkbookFormat format, CellReferenceMode cellReferenceMode, System.Globalization.CultureInfo culture, WorksheetRow originCellRow, short originCellColumnIndex,
			out int firstRowIndex, out short firstColumnIndex, out int lastRowIndex, out short lastColumnIndex)
		{
            if (cellReferenceMode == CellReferenceMode.A1)
            {
                ParseA1RegionAddress(address, format, culture, out firstRowIndex, out firstColumnIndex, out lastRowIndex, out lastColumnIndex);
            }
            else
            {
                ParseR1C1RegionAddress(
                    address, format, originCellRow, originCellColumnIndex,
                        out firstRowIndex, out firstColumnIndex, out lastRowIndex, out lastColumnIndex);
            }
		}

		/// <summary>
		/// Parses a region expression into a formula and appends each worksheet region it denotes
		/// to regions, which is added to but never cleared here. Any of these becomes an
		/// ArgumentException carrying the exceptionResource text for paramName: a failure during
		/// parsing or reconnecting, an empty token list, or a multi-token formula with a token
		/// other than an area or union operator. A single name token returns the formula without
		/// evaluation and without adding regions.
		/// </summary>
		public static Formula ParseRegionAddressAsFormula(string address,
			Sheet sheet, int locationCellRow, short locationCellColumn,
			CellReferenceMode cellReferenceMode,
			string paramName, string exceptionResource, List<Tuple<Worksheet, WorksheetRegionAddress, string>> regions,
            List<WorkbookReferenceBase> indexedReferencesDuringLoad = null, FormulaType formulaType = FormulaType.Formula)
		{
			Workbook workbook = sheet.Workbook;
            SingleTargetFormula formula = null;

            try
            {
				// Formula.Parse is given formula text, so a bare address such as A1:B2 becomes
				// =A1:B2. A null or empty string is passed on unchanged and fails in parsing or in
				// the token check below.
				if (address != null && address.Length > 0 && address[0] != '=')
					address = "=" + address;

                formula = Formula.Parse(address, cellReferenceMode, formulaType,
                    workbook.CurrentFormat, workbook.CultureResolved, indexedReferencesDuringLoad) as SingleTargetFormula;

                // Reconnecting binds the parsed references to this workbook. The sheet is the
                // context worksheet only when it is a Worksheet.
                if (formula != null)
                    formula.ReconnectReferences(new FormulaContext(
                        workbook,
                        sheet.Type == SheetType.Worksheet ? (Worksheet)sheet : null,
                        null, -1, formula));
            }
            catch (Exception e)
            {
                throw new ArgumentException(GetString(exceptionResource), paramName, e);
            }

            // if we were unable to parse the address 
            if (null == formula || formula.PostfixTokenList.Length == 0)
                throw new ArgumentException(GetString(exceptionResource), paramName);

			// if we've got more than one token then we should be just area tokens and union operators
			if (formula.PostfixTokenList.Length > 1)
			{
				// In a postfix list of areas and union operators, each area is recorded in list
				// order, and any other token kind rejects the whole input.
				foreach (FormulaToken token in formula.PostfixTokenList)
				{
					AreaToken area = token as AreaToken;

					if (area != null)
					{
						ProcessAreaToken(sheet as Worksheet, regions, workbook, area);
					}
					else
					{
						if (!(token is UnionOperator))
							throw new ArgumentException(GetString(exceptionResource), paramName);
					}
				}

				return formula;
			}

			// otherwise ensure it's one of the certain tokens that are allowed to be 
			// resolved into a region
			var singleToken = formula.PostfixTokenList[0];

			// if it's a name token then we can't evaluate it
			var name = singleToken as NameToken;
			if (name != null)
				return formula;

			try 
			{
				// The temporary reference at the location cell stands for the formula's own cell,
				// so the formula evaluates as if it sat at that row and column.
				RefBase encloseRef =
					new TempCellCalcReference(true, sheet, new WorksheetCellAddress(locationCellRow, locationCellColumn));

				// This is what the formula uses to reference itself - it MUST be wrapped properly like this.
				formula.SetTargetReference(encloseRef, workbook, false);

				// Only a result that converts to a RefBase adds regions. A formula that evaluates
				// to a plain value returns without adding any.
				ExcelCalcValue result = formula.EvaluateHelper(workbook, encloseRef, false);

				RefBase resultRef = result.ToReference() as RefBase;

				if (resultRef != null)
				{
					// Each region in the group is added with a reference string built from its
					// worksheet's name.
					var regionGroup = resultRef.GetRegionGroup();
					if (regionGroup != null)
					{
						foreach (var wsr in regionGroup)
						{
							regions.Add(new Tuple<Worksheet, WorksheetRegionAddress, string>(wsr.Worksheet, wsr.Address, CreateReferenceString(null, wsr.Worksheet.Name)));
						}
					}
                    // Indirect and ranges with calculations to other names can get us here.
                    // In those cases, let's see if we got an area.
                    else if (singleToken is AreaToken)
                    {
                        ProcessAreaToken(sheet as Worksheet, regions, workbook, singleToken as AreaToken);
                    }
				}

				return formula;
			}
			catch (Exception e)
			{
				throw new ArgumentException(GetString(exceptionResource), paramName, e);
			}
		}

		/// <summary>
		/// Adds one area token's bounds to regions. An unqualified area belongs to worksheet and is
		/// dropped when worksheet is null, as happens when the sheet is not a Worksheet. A
		/// qualified area is added only if it points into this same workbook through a
		/// WorksheetReferenceSingle, using that reference's scope as the worksheet and its
		/// ReferenceName as the string. Other qualified areas add nothing.
		/// </summary>
		private static void ProcessAreaToken(Worksheet worksheet, List<Tuple<Worksheet, WorksheetRegionAddress, string>> regions, Workbook workbook, AreaToken area)
		{
			CellAddressRange range = area.CellAddressRange;
			// The corners are split by axis, because WorksheetRegionAddress takes first row, last
			// row, first column, last column.
			WorksheetRegionAddress addr = new WorksheetRegionAddress(range.TopLeftCellAddress.Row, range.BottomRightCellAddress.Row,
				range.TopLeftCellAddress.Column, range.BottomRightCellAddress.Column);

			if (area.WorksheetReference == null)
			{
				if (worksheet != null)
					regions.Add(new Tuple<Worksheet, WorksheetRegionAddress, string>(worksheet, addr, CreateReferenceString(null, worksheet.Name)));
			}
			else if (area.WorksheetReference.WorkbookReference != null)
			{
				var wb = area.WorksheetReference.WorkbookReference.TargetWorkbook;

				if (wb == workbook)
				{
					object scope = area.WorksheetReference.NamedReferenceScope;
					var single = area.WorksheetReference as WorksheetReferenceSingle;

					if (single != null)
						regions.Add(new Tuple<Worksheet, WorksheetRegionAddress, string>(
							scope as Worksheet, addr, single.ReferenceName));
				}
			}
		}

		/// <summary>
		/// Sets every element of an array to the specified value.
		/// </summary>
		/// <param name="array">The array whose elements are set.</param>
		/// <param name="value">The value to copy.</param>
		public static void PopulateArray(Array array, object value)
		{
			// A null or zero-length array returns without doing anything.
			if (array == null || array.Length == 0)
				return;

			for (int i = 0; i < array.Length; i++)
				array.SetValue(value, i);
		}

		/// <summary>
		/// Divides out common factors taken from Primes in order, repeating each prime while it
		/// divides both parts. Equal parts short-circuit to 1/1 and negated equal parts to 1/-1, so
		/// 7/7 becomes 1/1 and 7/-7 becomes 1/-1. The scan stops once a prime exceeds the numerator
		/// and returns once it exceeds the denominator, since a prime larger than a positive value
		/// cannot divide it.
		/// </summary>
		public static void ReduceFraction(ref int numerator, ref int denominator)
		{
			if (numerator == denominator)
			{
				numerator = 1;
				denominator = 1;
				return;
			}

			if (numerator == -denominator)
			{
				numerator = 1;
				denominator = -1;
				return;
			}

			for (int i = 0; i < Primes.Length; i++)
			{
				int prime = Primes[i];
				if (numerator < prime)
					break;
				
				if(denominator < prime)
					return;

				// The while loop removes repeated factors: with prime 2, 12/8 goes to 6/4 and then
				// 3/2.
				while (numerator % prime == 0 && denominator % prime == 0)
				{
					numerator = numerator / prime;
					denominator = denominator / prime;
				}
			}
		}

		/// <summary>
		/// Returns a copy of the color with full alpha and the same RGB channels. Empty colors, and
		/// colors whose alpha already equals RGBMAX, come back unchanged.
		/// </summary>
		public static System.Windows.Media.Color RemoveAlphaChannel(System.Windows.Media.Color color)
		{
			if (ColorIsEmpty(color) || color.A == RGBMAX)
				return color;

			return System.Windows.Media.Color.FromArgb(RGBMAX, color.R, color.G, color.B);
		}

		/// <summary>
		/// Turns Windows line breaks into line feeds, so "a\r\nb" becomes "a\nb". A lone carriage
		/// return is left as it is, and null stays null.
		/// </summary>
		public static string RemoveCarriageReturns(string promptBoxMessage)
		{
			if (promptBoxMessage == null)
				return null;

			return promptBoxMessage.Replace( "\r\n","\n" );
		}

		/// <summary>
		/// Scanning from the end, removes the first cell whose row and column match, and returns
		/// whether one was removed. List order is not kept, because the last element fills the
		/// hole: removing A from [A, B, C] gives [C, B]. A null list or row returns false.
		/// </summary>
		internal static bool RemoveCell(List<WorksheetCell> cells, WorksheetRow row, short columnIndex)
		{
			if (cells != null && 
				row != null)
			{
				int originalCount = cells.Count;

				for (int i = originalCount - 1; i >= 0; i--)
				{
					WorksheetCell cell = cells[i];

					if (cell.Row == row && cell.ColumnIndexInternal == columnIndex)
					{
						// we can avoid a shift of all of the items in the range by simply
						// putting the last item in this position and then removing the last item
						cells[i] = cells[originalCount - 1];

						cells.RemoveAt(originalCount - 1);
						return true;
					}
				}
			}

			return false;
		}

		public static void RemoveDiagonalDownBit(ref DiagonalBorders diagonalBorders)
		{
			// Clears only the DiagonalDown flag and leaves every other bit as it was.
			diagonalBorders = diagonalBorders & (~DiagonalBorders.DiagonalDown);
		}

		public static void RemoveDiagonalUpBit(ref DiagonalBorders diagonalBorders)
		{
			// Clears only the DiagonalUp flag and leaves every other bit as it was.
			diagonalBorders = diagonalBorders & (~DiagonalBorders.DiagonalUp);
		}

		/// <summary>
		/// Drops every cell whose Worksheet is null in one pass, without keeping order. Walking
		/// backward, each disconnected slot is refilled from the tail element at originalCount -
		/// removeCount - 1, which was already checked and kept. The tail block is then removed once
		/// at the end. For [A*, B, C*] with * marking disconnected cells, C* is counted in place,
		/// A* takes B, and RemoveRange(1, 2) leaves [B].
		/// </summary>
		internal static void RemoveDisconnectedCells(List<WorksheetCell> cells)
		{
			if (cells != null)
			{
				int originalCount = cells.Count;
				int removeCount = 0;

				for (int i = originalCount - 1; i >= 0; i--)
				{
					WorksheetCell cell = cells[i];
					if (cell.Worksheet == null)
					{
						cells[i] = cells[originalCount - removeCount - 1];
						removeCount++;
					}
				}

				if (removeCount > 0)
					cells.RemoveRange(originalCount - removeCount, removeCount);
			}
		}

		/// <summary>
		/// Reads a border property for a cell. If the cell leaves it at its default, the adjacent
		/// cell's opposite-side property is used instead, because neighboring cells share one edge.
		/// A negative adjacentColumnIndex means there is no neighbor to consult, so the cell's own
		/// value is returned whether it is default or not.
		/// </summary>
		public static object ResolveCellBorderValue(Worksheet worksheet,
			WorksheetRow row, short columnIndex,
			WorksheetRow adjacentRow, short adjacentColumnIndex,
			CellFormatValue value)
		{
			WorksheetCell cell = worksheet.GetCellFormatElementReadOnly( row, columnIndex );
			object v = cell.GetValue(value);
			if (adjacentColumnIndex >= 0 && WorksheetCellFormatData.IsValueDefault(value, v))
			{
				CellFormatValue opValue = GetOppositeBorderValue(value);
				WorksheetCell adjacentCell = worksheet.GetCellFormatElementReadOnly(adjacentRow, adjacentColumnIndex);
				v = adjacentCell.GetValue(opValue);
			}

			return v;
		}

		/// <summary>
		/// Applies the same rule to row or column owners. It starts from the property's default,
		/// uses the owner's own format when it has one, and falls back to the adjacent owner's
		/// opposite-side value only while the result is still default. Null owners and owners
		/// without a cell format contribute nothing.
		/// </summary>
		public static object ResolveCellOwnerBorderValue(RowColumnBase cellOwner, RowColumnBase adjacentCellOwner, CellFormatValue value)
		{            
			object v = WorksheetCellFormatData.GetDefaultValue(value);

			if (cellOwner != null)
			{
				if (cellOwner.HasCellFormat)
				{
					v = cellOwner.CellFormatInternal.GetValue(value);
				}
			}

			if (WorksheetCellFormatData.IsValueDefault(value, v))
			{
				if (adjacentCellOwner != null)
				{
					if (adjacentCellOwner.HasCellFormat)
					{
						v = adjacentCellOwner.CellFormatInternal.GetValue(GetOppositeBorderValue(value));
					}
				}
			}

			return v;
		}

		/// <summary>
		/// Converts the signed tint/shade field to a fraction of Int16.MaxValue: 32767 gives 1.0
		/// and -16384 gives about -0.5. A zero field leaves tint null, so the color is built
		/// without a tint rather than with a tint of 0.
		/// </summary>
		public static WorkbookColorInfo ResolveFullColorExt(Workbook workbook, Serialization.BIFF8.FullColorExtInfo info)
		{
			double? tint = null;
			if (info.nTintShade != 0)
				tint = (double)(info.nTintShade) / Int16.MaxValue;

			return GetColorInfoFromRawValues(workbook, info.colorType, info.xClrValue, tint);
		}

		/// <summary>
		/// numTint is used as it is, with no scaling, and zero still means no tint. The stop's
		/// position is passed through unchanged.
		/// </summary>
		public static CellFillGradientStop ResolveGradStop(Workbook workbook, Serialization.BIFF8.GradStopInfo info)
		{
			double? tint = null;
			if (info.numTint != 0)
				tint = info.numTint;

			WorkbookColorInfo color = GetColorInfoFromRawValues(workbook, info.xclrType, info.xClrValue, tint);
			return new CellFillGradientStop(color, info.numPosition);
		}

		/// <summary>
		/// Builds each gradient stop in array order, then picks the shape. Type 1 gives a
		/// rectangular gradient bounded by the four fill-to edges, and any other type value gives a
		/// linear gradient at numDegree.
		/// </summary>
		public static CellFillGradient ResolveXFExtGradient(Workbook workbook, XFExtGradientInfo info)
		{
			CellFillGradientStop[] stops = new CellFillGradientStop[info.rgGradStops.Length];
			for (int i = 0; i < stops.Length; i++)
			{
				stops[i] = ResolveGradStop(workbook, info.rgGradStops[i]);
			}

			if (info.type == 1)
				return new CellFillRectangularGradient(info.numFillToLeft, info.numFillToTop, info.numFillToRight, info.numFillToBottom, stops);

			return new CellFillLinearGradient(info.numDegree, stops);
		}

		/// <summary>
		/// Decodes a packed color property. Bit 0 of temp8 is tested separately, and the color type
		/// is extracted by GetBits starting at bit 1. Indexed and themed colors take their value
		/// from icv, RGB colors take it from dwRgba, and every other type uses 0. A null info
		/// returns null.
		/// </summary>
		public static WorkbookColorInfo ResolveXFPropColor(Workbook workbook, XFPropColorInfo info)
		{
			if (info == null)
				return null;

			bool fAuto = TestBit((UInt16)info.temp8, 0);
			XColorType xColorType = (XColorType)(UInt16)GetBits(info.temp8, 1, 7);
			double? tint = null;
			// Tint uses the same Int16.MaxValue scaling as ResolveFullColorExt, and zero means no
			// tint.
			if (info.nTintShade != 0)
				tint = (double)(info.nTintShade) / Int16.MaxValue;
			uint xclrValue;
			if (xColorType == XColorType.Indexed || xColorType == XColorType.Themed)
			{
				xclrValue = info.icv;
			}
			else if (xColorType == XColorType.RGB)
			{
				xclrValue = info.dwRgba;
			}
			else
			{
				xclrValue = 0;
			}

			return GetColorInfoFromRawValues(workbook, xColorType, xclrValue, tint);
		}

		/// <summary>
		/// Converts an RGB color to CIE L*a*b*. The channels are scaled to 0..1, a fixed matrix
		/// gives XYZ, each component is divided by the D65 white point, and the helper maps it
		/// before the L, a and b formulas. White (255, 255, 255) gives XYZ of about (0.9505, 1.0,
		/// 1.0888), so all three ratios are about 1, L is about 100, and a and b are about 0. Black
		/// gives ratios of 0, each helper result is 16/116, and L, a and b are all 0.
		/// </summary>
		public static void RGBToCIELAB(System.Windows.Media.Color color, out double l, out double a, out double b)
		{
			//RGB to XYZ
			double r = (double)color.R / System.Byte.MaxValue;
			double g = (double)color.G / System.Byte.MaxValue;
			double blue = (double)color.B / System.Byte.MaxValue;

			double x = r * .412453 + g * .357580 + blue * .180423;
			double y = r * .212671 + g * .715160 + blue * .072169;
			double z = r * .019334 + g * .119193 + blue * .950227;

			//XYZ to LAB
			double xD65 = .95047;
			double yD65 = 1.0;
			double zD65 = 1.08883;

			//.008856 is used for e
			double fx = RGBToCIELABHelper(x / xD65);
			double fy = RGBToCIELABHelper(y / yD65);
			double fz = RGBToCIELABHelper(z / zD65);

			l = 116d * fy - 16d;
			a = 500d * (fx - fy);
			b = 200d * (fy - fz);
		}

		/// <summary>
		/// Takes the cube root above the 0.008856 threshold and otherwise uses the linear segment.
		/// The two branches meet at the threshold, where both give about 0.2069.
		/// </summary>
		private static double RGBToCIELABHelper(double value)
		{
			if (value > .008856)
			{
				return Math.Pow(value, 1.0 / 3);
			}
			else
			{
				return 7.787 * value + (16d / 116);
			}
		}

		/// <summary>
		/// Rounds a positive value up to the next multiple of multipleBase and leaves exact
		/// multiples alone. With base 4, 10 gives 10 + 3 - (9 % 4) = 12, 8 gives 8 + 3 - 3 = 8, and
		/// 1 gives 4.
		/// </summary>
		public static int RoundUpToMultiple(int value, int multipleBase)
		{
			return value + (multipleBase - 1) - ((value - 1) % multipleBase);
		}
		#region SaveImage

		/// <summary>
		/// Writes the image to stream, first through an encoder for preferredFormat at quality 100.
		/// If no encoder is found, a metafile requested as EMF or WMF goes through
		/// BLIP.TrySaveEmfFile, and if that fails the format falls back to PNG. Anything else is
		/// saved with Image.Save in the requested format. The stream is flushed after each
		/// successful path.
		/// </summary>
		public static void SaveImage(Image image, ImageFormat preferredFormat, Stream stream)
		{
			bool isSaved = false;
			SaveImageHelper(image, preferredFormat, stream, ref isSaved);

			if (!isSaved)
			{
				if (image is Metafile)
				{
					if (ImageFormat.Emf.Equals(preferredFormat) ||
						ImageFormat.Wmf.Equals(preferredFormat))
					{
						Metafile m = (Metafile)image;
						if (BLIP.TrySaveEmfFile(m, stream))
						{
							stream.Flush();
							return;
						}

						// After a failed metafile save, PNG is used so the image is still written.
						preferredFormat = ImageFormat.Png;							
					}
				}

				image.Save(stream, preferredFormat);

				stream.Flush();
			}
		}

		/// <summary>
		/// Sets isSaved only when GetEncoderInfo returns an encoder. The single Quality parameter
		/// of 100 asks the codec for its highest quality, which matters for lossy formats such as
		/// JPEG.
		/// </summary>
		private static void SaveImageHelper(Image image, ImageFormat preferredFormat, Stream stream, ref bool isSaved)
		{
			ImageCodecInfo encoder = GetEncoderInfo(preferredFormat);
			if (encoder != null)
			{
				System.Drawing.Imaging.Encoder qualityEncoder = System.Drawing.Imaging.Encoder.Quality;
				EncoderParameters encoderParameters = new EncoderParameters(1);
				encoderParameters.Param[0] = new EncoderParameter(qualityEncoder, 100L);

				image.Save(stream, encoder, encoderParameters);
				stream.Flush();
				isSaved = true;
			}
		}
		#endregion

		/// <summary>
		/// The ExcelDefaultableBoolean overloads set the bit only for True, so both False and
		/// Default clear it.
		/// </summary>
		public static void SetBit(ref byte value, ExcelDefaultableBoolean testValue, int bitIndex)
		{
			SetBit(ref value, testValue == ExcelDefaultableBoolean.True, bitIndex);
		}

		/// <summary>
		/// Sets or clears one bit: 0x05 with false at bit 0 becomes 0x04, and 0x04 with true at bit
		/// 1 becomes 0x06.
		/// </summary>
		public static void SetBit(ref byte value, bool testValue, int bitIndex)
		{
			byte bit = (byte)(1 << bitIndex);
			if (testValue)
			{
				value = (byte)(value | bit);
			}
			else
			{
				value = (byte)(value & ~bit);
			}
		}

		public static void SetBit(ref ushort value, ExcelDefaultableBoolean testValue, int bitIndex)
		{
			SetBit(ref value, testValue == ExcelDefaultableBoolean.True, bitIndex);
		}

		public static void SetBit(ref ushort value, bool testValue, int bitIndex)
		{
			ushort bit = (ushort)(1 << bitIndex);
			if (testValue)
			{
				value = (ushort)(value | bit);
			}
			else
			{
				value = (ushort)(value & ~bit);
			}
		}

		/// <summary>
		/// The mask is an int shift cast to uint, so bit 31 gives 0x80000000.
		/// </summary>
		public static void SetBit(ref uint value, bool testValue, int bitIndex)
		{
			uint bit = (uint)(1 << bitIndex);
			if (testValue)
			{
				value = value | bit;
			}
			else
			{
				value = value & ~bit;
			}
		}

		/// <summary>
		/// Treats a size as empty when Size.IsEmpty reports it or when either dimension is zero, so
		/// a 0 x 10 size counts as empty.
		/// </summary>
		public static bool SizeFIsEmpty(System.Windows.Size value)
		{
			return value.IsEmpty ||
				value.Height == 0 ||
				value.Width == 0;
		}

		/// <summary>
		/// Parses dataRange into regions and splits each one into single rows or single columns,
		/// reporting each slice with the single destination cell it maps to. isVertical means each
		/// region is cut into rows placed down a column. A non-null location overrides it (width 1
		/// means vertical) and must match the regions' size along that axis. onInitialize fires
		/// first, then onZeroRegions if no region was found, or onSplit once per slice.
		/// Inconsistent shapes raise InvalidOperationException.
		/// </summary>
		internal static void SplitRegions(Sheet sheet, string dataRange, bool isVertical, bool enforceSingleColumnOrRow,
			WorksheetRegion location, CellReferenceMode mode, Action<int> onInitialize, Action onZeroRegions,
			Action<Worksheet, WorksheetRegionAddress, WorksheetRegionAddress, string> onSplit)
		{
			// The work list comes from Worksheet.TempRegionAddressWorkList rather than a new list.
			// It is cleared before parsing and again in the finally block, so regions found here
			// never reach the list's next user.
			var dataRegions = Worksheet.TempRegionAddressWorkList;
			dataRegions.Clear();

			// A location, when given, must have positive width and height, and this flag then
			// collects every later shape check.
			bool areLocationConstraintsSatisfied = location == null || (location.Width > 0 && location.Height > 0);
			if (location != null)
				isVertical = location.Width == 1;

			// isVertical1xN marks a one-cell location, which the line above has already made
			// vertical because its width is 1.
			var isVertical1xN = isVertical && location != null && location.Height == 1;

			try
			{
				// The region text is parsed relative to the location's top-left cell, or to cell
				// (0, 0) without a location, and each resolved region is appended to dataRegions.
				Formula dataFormula = ParseRegionAddressAsFormula(dataRange, sheet,
					location != null ? location.FirstRow : 0,
					location != null ? location.FirstColumnInternal : (short)0,
					mode, "dataRange", "LE_InvalidRegion", dataRegions);

				if (dataFormula == null)
					throw new ArgumentException(GetString("LE_InvalidRegion"), "dataRange");

				int totalColumnCount = 0;
				int totalRowCount = 0;
				int maxColumnCount = 0;
				int maxRowCount = 0;
				int minColumnCount = 0;
				int minRowCount = 0;
				// Gathers the smallest and largest width and height over the regions. The first
				// region seeds the minimums, since starting them at 0 would make every minimum 0.
				for (int i = 0; i < dataRegions.Count; i++)
				{
					WorksheetRegionAddress regionAddress = dataRegions[i].Item2;

					int columnCount = regionAddress.Width;
					int rowCount = regionAddress.Height;

					if (i == 0)
					{
						minColumnCount = columnCount;
						minRowCount = rowCount;
					}
					else
					{
						minColumnCount = Math.Min(minColumnCount, columnCount);
						minRowCount = Math.Min(minRowCount, rowCount);
					}

					maxColumnCount = Math.Max(maxColumnCount, columnCount);
					maxRowCount = Math.Max(maxRowCount, rowCount);

					totalColumnCount += columnCount;
					totalRowCount += rowCount;
				}

				if (dataRegions.Count > 0)
				{
					if (location != null && areLocationConstraintsSatisfied)
					{
						// If we are splitting along a 1xN line, but the previous call ended up setting isVertical to false,
						// reset it. This happens in cases where the data range only has one item in it, but it is spread out
						// horizontally when there are many report filters.
						if (isVertical1xN && maxColumnCount == 1)
							isVertical = false;

						// With a location, its length along the split axis must equal the largest
						// region: a vertical location of height 3 needs a tallest region of
						// exactly 3 rows.
						if (isVertical)
							areLocationConstraintsSatisfied = location.Height == maxRowCount;
						else
							areLocationConstraintsSatisfied = location.Width == maxColumnCount;
					}

					if (areLocationConstraintsSatisfied)
					{
						// if enforcing single direction then ignore any location info that 
						// doesn't conform to it
						if (enforceSingleColumnOrRow)
						{
							// Under enforceSingleColumnOrRow, regions that are all one column wide
							// are split horizontally, each into one column slice. Otherwise the
							// split is vertical and every region must be exactly one row tall.
							if (minColumnCount == maxColumnCount && minColumnCount == 1)
								isVertical = false;
							else
							{
								isVertical = true;
								areLocationConstraintsSatisfied = minRowCount == maxRowCount && minRowCount == 1;
							}
						}

						// All regions must agree on the dimension kept whole in each slice: equal
						// widths for row slices, equal heights for column slices.
						if (isVertical)
							areLocationConstraintsSatisfied = areLocationConstraintsSatisfied && minColumnCount == maxColumnCount;
						else
							areLocationConstraintsSatisfied = minRowCount == maxRowCount;
					}
				}
				else if (areLocationConstraintsSatisfied)
				{
					// With no regions, a location is still accepted only if it is a single row or
					// a single column.
					if (location != null &&
						location.Width != 1 &&
						location.Height != 1)
						throw new ArgumentException(GetString("LE_LocationNotSingleRowOrColumn"), "locationRange");
				}

				if (!areLocationConstraintsSatisfied)
					throw new InvalidOperationException(GetString("LE_LocationOrDataAreaInvalid"));

				// onInitialize runs before any onSplit, even when no regions were found, in which
				// case it receives 0. Otherwise it gets the largest row-slice width or
				// column-slice height.
				if (onInitialize != null)
					onInitialize(isVertical ? maxColumnCount : maxRowCount);

				int regionCount = dataRegions.Count;
				if (regionCount == 0)
				{
					if (null != onZeroRegions)
						onZeroRegions();

					return;
				}

				// outerCount is the number of slices to take per region: the location's length
				// along the split axis, or else the tallest or widest region. Regions shorter than
				// that skip the extra indexes.
				int outerCount = isVertical
					? (location != null ? location.Height : maxRowCount)
					: (location != null ? location.Width : maxColumnCount);

				for (int r = 0; r < regionCount; r++)
				{
					for (int i = 0; i < outerCount; i++)
					{
						Tuple<Worksheet, WorksheetRegionAddress, string> dataRegion = dataRegions[r];
						WorksheetRegionAddress dataRegionAddress = dataRegion.Item2;

						if (isVertical)
						{
							if (i >= dataRegionAddress.Height)
								continue;
						}
						else
						{
							if (i >= dataRegionAddress.Width)
								continue;
						}

						Worksheet dataWorksheet = dataRegion.Item1;

						// Destination cells form a grid with region r along one axis and slice i
						// along the other. Vertical puts slice i at row FirstRow + i in column
						// FirstColumn + r, and horizontal swaps the axes. Without a location, the
						// destination is row i, column r in either orientation.
						int destRow = i;
						short destColumn = (short)r;
						if (location != null)
						{
							if (isVertical)
							{
								destRow = location.FirstRow + i;
								destColumn = (short)(location.FirstColumnInternal + r);
							}
							else
							{
								destRow = location.FirstRow + r;
								destColumn = (short)(location.FirstColumnInternal + i);
							}
						}

						WorksheetRegionAddress destRegionAddress = new WorksheetRegionAddress(destRow, destRow, destColumn, destColumn);
						// Example: location C1:C3 with data A1:B3 gives one vertical region 2
						// columns wide and 3 rows tall. Slice i = 0..2 is row i of A1:B3 and lands
						// in row i of column C, so C1 receives A1:B1.
						WorksheetRegionAddress srcRegionAddress =
							isVertical ?
								(new WorksheetRegionAddress(
								  dataRegionAddress.FirstRowIndex + i, dataRegionAddress.FirstRowIndex + i,
								  dataRegionAddress.FirstColumnIndex, dataRegionAddress.LastColumnIndex
								)) :
								new WorksheetRegionAddress(
								  dataRegionAddress.FirstRowIndex, dataRegionAddress.LastRowIndex,
								  (short)(dataRegionAddress.FirstColumnIndex + i), (short)(dataRegionAddress.FirstColumnIndex + i)
								);

						if (onSplit != null)
							onSplit(dataWorksheet, destRegionAddress, srcRegionAddress, dataRegion.Item3);
					}
				}
			}
			finally
			{
				dataRegions.Clear();
			}
		}

		/// <summary>
		/// Joins the enum names of the chart types with delimiter, so two types give "A, B" with
		/// the default delimiter. A null or empty array gives null rather than an empty string.
		/// </summary>
		public static string StringifyChartTypes(ChartType[] chartTypes, string delimiter = ", ")
        {
			if (chartTypes == null || chartTypes.Length == 0)
				return null;

			StringBuilder sb = new StringBuilder();

            for (int i = 0; i < chartTypes.Length; i++)
            {
                if (i > 0)
                    sb.Append(delimiter);

                sb.Append(chartTypes[i].ToString());
            }

            return sb.ToString();
        }

		/// <summary>
		/// Keeps the edge shared by a cell and its neighbor consistent after borderValue on format
		/// is set to formatValue. The neighbor's opposite-side property, and the associated
		/// property GetAssociatedBorderValue returns for it, describe the same edge from the other
		/// cell.
		/// </summary>
		public static void SynchronizeOverlappingBorderProperties(WorksheetCellFormatProxy format,
			WorksheetCellFormatProxy adjacentFormat,
			CellFormatValue borderValue, object formatValue,
			CellFormatValueChangedOptions options)
		{
			CellFormatValue associatedValue = GetAssociatedBorderValue(borderValue);
			CellFormatValue adjacentValue = GetOppositeBorderValue(borderValue);

			CellFormatValue adjacentAssociatedValue = GetAssociatedBorderValue(adjacentValue);

			object adjacentAssociatedButtedFormatValue = adjacentFormat.GetValue(adjacentAssociatedValue);

			// If the neighbor has a non-default associated property for that edge and this format
			// has none, the value is copied here with the caller's options, so it survives the
			// neighbor's reset below.
			if (!WorksheetCellFormatData.IsValueDefault(adjacentAssociatedValue, adjacentAssociatedButtedFormatValue) &&
				format.IsValueDefault(associatedValue))
			{
				format.SetValue(associatedValue, adjacentAssociatedButtedFormatValue, true, options);
			}

			// When the neighbor's opposite-side value differs from the new value, both of its edge
			// properties are reset rather than overwritten. The resets pass
			// PreventAdjacentBorderSyncronization instead of the caller's options.
			if (!object.Equals(adjacentFormat.GetValue(adjacentValue), formatValue))
			{
				adjacentFormat.ResetValue(adjacentValue, CellFormatValueChangedOptions.PreventAdjacentBorderSyncronization);
				adjacentFormat.ResetValue(adjacentAssociatedValue, CellFormatValueChangedOptions.PreventAdjacentBorderSyncronization);
			}
		}

		public static void SwapValues<T>(ref T value1, ref T value2)
		{
			T tempValue = value1;

			value1 = value2;
			value2 = tempValue;
		}

		/// <summary>
		/// Tests one bit: 5 (binary 101) has bit 2 set, so TestBit(5, 2) is true and TestBit(5, 1)
		/// is false.
		/// </summary>
		public static bool TestBit(ushort value, int bitIndex)
		{
			ushort bit = (ushort)(1 << bitIndex);
			return (value & bit) == bit;
		}

		public static bool TestBit(uint value, int bitIndex)
		{
			uint bit = (uint)(1 << bitIndex);
			return (value & bit) == bit;
		}

		/// <summary>
		/// Each TestFlag overload is true only when every bit of flag is present in value. A flag
		/// with several bits needs all of them, and a zero flag is always true.
		/// </summary>
		public static bool TestFlag( Infragistics.Reveal.Documents.Excel.DiagonalBorders value, Infragistics.Reveal.Documents.Excel.DiagonalBorders flag )
		{
			return ( value & flag ) == flag;
		}

		public static bool TestFlag(PreventTextFormattingTypes value, PreventTextFormattingTypes flag)
		{
			return (value & flag) == flag;
		}

		public static bool TestFlag(WorksheetCellFormatOptions value, WorksheetCellFormatOptions flag)
		{
			return (value & flag) == flag;
		}

		/// <summary>
		/// An empty color maps to null rather than to a WorkbookColorInfo.
		/// </summary>
		public static WorkbookColorInfo ToColorInfo(System.Windows.Media.Color color)
		{
			if (ColorIsEmpty(color))
				return null;

			return new WorkbookColorInfo(color);
		}

		public static ExcelDefaultableBoolean ToDefaultableBoolean(bool value)
		{
			if (value == false)
				return ExcelDefaultableBoolean.False;

			return ExcelDefaultableBoolean.True;
		}

		/// <summary>
		/// Null becomes Default, false becomes False and true becomes True.
		/// </summary>
		internal static ExcelDefaultableBoolean ToDefaultableBoolean(bool? value)
		{
			if (value == null)
				return ExcelDefaultableBoolean.Default;

			if (value.Value == false)
				return ExcelDefaultableBoolean.False;

			return ExcelDefaultableBoolean.True;
		}

		/// <summary>
		/// Packs a value as 16.16 fixed point. The truncated integer part fills the high 16 bits,
		/// and the absolute fraction times 65536, rounded half away from zero, fills the low 16
		/// bits. For 1.5 the parts are 1 and 32768, giving 0x00018000. For -1.5 they are -1 and
		/// 32768, and (-1 &lt;&lt; 16) + 32768 gives 0xFFFF8000.
		/// </summary>
		public static uint ToFixedPoint16_16Value(double value)
		{
			sm.Debug.Assert(double.MaxValue >= value && value >= (double)short.MinValue);
			double non32Bit = MathUtilities.Truncate(value);

			Int16 _32bit = (Int16)non32Bit;

			non32Bit = Math.Abs((value % 1) * 65536);
			UInt16 _16bit = (UInt16)MathUtilities.MidpointRoundingAwayFromZero(non32Bit);

			int fixedPoint = (_32bit << 16) + _16bit;
			return (uint)fixedPoint;
		}

		/// <summary>
		/// The value 20 maps to IconSetNoIcon, and every other value n maps to n + 1 through a byte
		/// cast. FromFormatConditionIconSet applies the reverse shift.
		/// </summary>
		public static FormatConditionIconSet ToFormatConditionIconSet(ST_IconSetType value)
		{
			if ((int)value == 20)
				return FormatConditionIconSet.IconSetNoIcon;

			return (FormatConditionIconSet)((byte)((int)value + 1));
		}

		public static ST_IconSetType FromFormatConditionIconSet(FormatConditionIconSet value)
		{
			if (FormatConditionIconSet.IconSetNoIcon == value)
				return (ST_IconSetType)20;

			return (ST_IconSetType)((byte)((int)value - 1));
		}

		/// <summary>
		/// Only colors whose ThemeColorType is set are resolved with the workbook. Other colors, a
		/// null colorInfo and a null workbook pass through unchanged.
		/// </summary>
		internal static WorkbookColorInfo ToResolved(WorkbookColorInfo colorInfo, Workbook workbook)
		{
			if (colorInfo != null && workbook != null)
			{
				if (colorInfo.ThemeColorType != Utilities.NullThemeColorType)
					colorInfo = colorInfo.ToResolved(workbook, true);
			}

			return colorInfo;
		}

		/// <summary>
		/// Fills are resolved except for the NoColor instance and pattern fills whose style is
		/// None. Any fill that is not a CellFillPattern is resolved, and a null fill or null
		/// workbook returns the input unchanged.
		/// </summary>
		internal static CellFill ToResolved(CellFill fill, Workbook workbook)
		{
			if (fill != null && workbook != null && fill != CellFill.NoColor)
			{
				CellFillPattern pattern = fill as CellFillPattern;
				if (null == pattern || pattern.PatternStyle != FillPatternStyle.None)
					fill = fill.ToResolvedColorFill(workbook);
			}

			return fill;
		}
		#endregion Public Methods

		#endregion Methods
	}
}
