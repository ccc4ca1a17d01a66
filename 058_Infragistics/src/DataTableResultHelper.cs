/*
 * Turns an IDataTableResult into chart- and grid-ready data. It picks label and value columns,
 * reads per-row labels and numbers, and computes min/max ranges and band lookups for conditional
 * formatting and gauges. It also reshapes tables that carry outlier or forecast columns. Most
 * methods read through data.Table, and row counts leave out the totals row when the table reports
 * one. When forecast data is skipped, GetSourceRowCount also removes the forecast periods taken
 * from the widget's first post-transformation. Statistical columns find their source column
 * through a "ReferencedColumn" attribute equal to its name, and the grid-processing paths return
 * new ClientDataTable results instead of editing the input.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.Resources.Localization;
using System;
using System.Collections.Generic;

namespace Infragistics
{
	public class DataTableResultHelper
	{
		/// <summary>
		/// Tries three choices in order: the column matched by field name, then the first
		/// non-numeric column, then the first numeric column. Every column is either Number or not,
		/// so -1 comes back only when the table has no columns.
		/// </summary>
		public static int ResolveLabelColumnIndex(IDataTableResult data, string fieldName)
		{
			int num = DataTableResultHelper.ResolveColumnIndexForFieldName(data, fieldName);
			if (num == -1)
			{
				num = DataTableResultHelper.ResolveFirstNonNumericColumn(data);
				if (num == -1)
				{
					num = DataTableResultHelper.ResolveFirstNumericColumn(data);
				}
			}
			return num;
		}

		public static object[] ResolveLabels(IDataTableResult data, int labelColumnIndex, bool formatNull)
		{
			return DataTableResultHelper.ResolveLabels(null, data, labelColumnIndex, false, formatNull);
		}

		/// <summary>
		/// Reads every row except a totals row, with no widget and without null formatting.
		/// </summary>
		public static object[] ResolveLabels(IDataTableResult data, int labelColumnIndex)
		{
			return DataTableResultHelper.ResolveLabels(null, data, labelColumnIndex, false, false);
		}

		public static object[] ResolveLabels(Widget widget, IDataTableResult data, int labelColumnIndex, bool skipForecastData)
		{
			return DataTableResultHelper.ResolveLabels(widget, data, labelColumnIndex, skipForecastData, false);
		}

		/// <summary>
		/// Builds one label per row from the formatted cell text of labelColumnIndex.
		/// </summary>
		public static object[] ResolveLabels(Widget widget, IDataTableResult data, int labelColumnIndex, bool skipForecastData, bool formatNull)
		{
			bool flag = DataTableResultHelper.HasTotalsRow(data);
			// GetSourceRowCount already subtracts the totals row, so the decrement below applies
			// only on the plain path. For example, 10 rows with a totals row give 9 labels; with 3
			// forecast periods skipped they give 6.
			int num = skipForecastData ? DataTableResultHelper.GetSourceRowCount(widget, data.Table) : DataTableResultHelper.GetRowCount(data);
			if (!skipForecastData && flag)
			{
				num--;
			}
			object[] array = new object[num];
			for (int i = 0; i < num; i++)
			{
				string cellFormattedValue = DataTableResultHelper.GetCellFormattedValue(data, i, labelColumnIndex, formatNull);
				// With formatNull false, a null formatted value becomes an empty string. With it
				// true, the text from GetCellFormattedValue is kept as it is, since that call has
				// already turned null or empty into "" or "<null>".
				array[i] = ((formatNull || cellFormattedValue != null) ? cellFormattedValue : "");
			}
			return array;
		}

		/// <summary>
		/// Strings go through NativeStringUtility.ConvertToDouble and boxed doubles are unboxed.
		/// Anything else, null included, gives 0.
		/// </summary>
		private static double GetValueFromLabelValue(object labelValue)
		{
			if (labelValue is string)
			{
				return NativeStringUtility.ConvertToDouble((string)labelValue);
			}
			if (labelValue is double)
			{
				return (double)labelValue;
			}
			return 0.0;
		}

		public static double[] ResolveValues(IDataTableResult data, int columnIndex)
		{
			return DataTableResultHelper.ResolveValues(null, data, columnIndex, false);
		}

		/// <summary>
		/// Uses the column's numeric values array when it exists, otherwise converts the label at
		/// that row. rowIndex is not range-checked here.
		/// </summary>
		public static double ResolveValue(IDataTableResult data, int rowIndex, int columnIndex)
		{
			DataColumn dataColumnForIndex = DataTableResultHelper.GetDataColumnForIndex(data, columnIndex);
			object[] labels = dataColumnForIndex.labels;
			if (dataColumnForIndex.values == null)
			{
				return DataTableResultHelper.GetValueFromLabelValue(labels[rowIndex]);
			}
			return dataColumnForIndex.values[rowIndex];
		}

		/// <summary>
		/// Uses the same row-count rule as the five-argument ResolveLabels, so labels and values
		/// from one result line up index for index.
		/// </summary>
		public static double[] ResolveValues(Widget widget, IDataTableResult data, int columnIndex, bool skipForecastData)
		{
			DataColumn dataColumnForIndex = DataTableResultHelper.GetDataColumnForIndex(data, columnIndex);
			object[] labels = dataColumnForIndex.labels;
			int num = skipForecastData ? DataTableResultHelper.GetSourceRowCount(widget, data.Table) : DataTableResultHelper.GetRowCount(data);
			if (!skipForecastData && DataTableResultHelper.HasTotalsRow(data))
			{
				num--;
			}
			double[] array = new double[num];
			// A data column without a numeric array has its labels converted one by one, so a text
			// column yields parsed numbers or 0.
			if (dataColumnForIndex.values == null)
			{
				for (int i = 0; i < num; i++)
				{
					array[i] = DataTableResultHelper.GetValueFromLabelValue(labels[i]);
				}
			}
			else
			{
				for (int j = 0; j < num; j++)
				{
					array[j] = dataColumnForIndex.values[j];
				}
			}
			return array;
		}

		/// <summary>
		/// Returns the first column, in index order, that matches fieldName. A column matches by
		/// exact name, by its source measure's unique name for XMLA measure columns, or by its
		/// source field's name for pivot measure columns. A null fieldName gives -1.
		/// </summary>
		public static int ResolveColumnIndexForFieldName(IDataTableResult data, string fieldName, bool onlyGetTotalColumn)
		{
			if (fieldName != null)
			{
				int count = data.Table.Columns.Count;
				for (int i = 0; i < count; i++)
				{
					TableColumn columnAtIndex = DataTableResultHelper.GetColumnAtIndex(data, i);
					// In total-only mode, non-total measure columns are skipped. A total XMLA
					// column is returned at once if it is named "Grand Total" or its name ends
					// with fieldName. Columns of other kinds still fall through to the normal name
					// checks.
					if (onlyGetTotalColumn)
					{
						if (columnAtIndex is PivotMeasureColumn && !((PivotMeasureColumn)columnAtIndex).IsTotalColumn)
						{
							continue;
						}
						if (columnAtIndex is XmlaMeasureColumn)
						{
							XmlaMeasureColumn xmlaMeasureColumn2 = (XmlaMeasureColumn)columnAtIndex;
							if (!xmlaMeasureColumn2.IsTotalColumn)
							{
								continue;
							}
							if (xmlaMeasureColumn2.Name.Equals("Grand Total"))
							{
								return i;
							}
							if (NativeStringUtility.EndsWith(xmlaMeasureColumn2.Name, fieldName))
							{
								return i;
							}
						}
					}
					if (columnAtIndex.Name.Equals(fieldName))
					{
						return i;
					}
					if (columnAtIndex is XmlaMeasureColumn)
					{
						XmlaMeasureColumn xmlaMeasureColumn = (XmlaMeasureColumn)columnAtIndex;
						// A measure without a source gives null here, and fieldName.Equals(null)
						// is false, so such a column can only match by name.
						string b = (xmlaMeasureColumn.SourceMeasure == null) ? null : xmlaMeasureColumn.SourceMeasure.UniqueName;
						if (fieldName.Equals(b))
						{
							return i;
						}
					}
					else if (columnAtIndex is PivotMeasureColumn)
					{
						PivotMeasureColumn pivotMeasureColumn = (PivotMeasureColumn)columnAtIndex;
						string text = (pivotMeasureColumn.SourceField == null) ? null : pivotMeasureColumn.SourceField.FieldName;
						if (fieldName.Equals(text))
						{
							return i;
						}
					}
				}
			}
			return -1;
		}

		/// <summary>
		/// Scans from the last column backwards, so the rightmost total measure column of either
		/// kind wins.
		/// </summary>
		public static int ResolveTotalColumnIndex(IDataTableResult data)
		{
			for (int num = data.Table.Columns.Count - 1; num >= 0; num--)
			{
				TableColumn columnAtIndex = DataTableResultHelper.GetColumnAtIndex(data, num);
				if ((columnAtIndex is PivotMeasureColumn && ((PivotMeasureColumn)columnAtIndex).IsTotalColumn) || (columnAtIndex is XmlaMeasureColumn && ((XmlaMeasureColumn)columnAtIndex).IsTotalColumn))
				{
					return num;
				}
			}
			return -1;
		}

		/// <summary>
		/// Collects the TableColumn objects themselves, not their indexes, in column order.
		/// </summary>
		public static CPList ResolveNumericColumns(IDataTableResult data)
		{
			CPList cPList = new CPList();
			int count = data.Table.Columns.Count;
			for (int i = 0; i < count; i++)
			{
				TableColumn tableColumn = data.Table.Columns[i];
				if (tableColumn.Type == DashboardDataType.Number)
				{
					cPList.Add(tableColumn);
				}
			}
			return cPList;
		}

		/// <summary>
		/// Every column except pivot measure columns counts as a possible label, numeric
		/// non-measure columns and XMLA measure columns included.
		/// </summary>
		public static CPList ResolvePossibleLabelColumns(IDataTableResult data)
		{
			CPList cPList = new CPList();
			int count = data.Table.Columns.Count;
			for (int i = 0; i < count; i++)
			{
				TableColumn tableColumn = data.Table.Columns[i];
				if (!(tableColumn is PivotMeasureColumn))
				{
					cPList.Add(tableColumn);
				}
			}
			return cPList;
		}

		public static int ResolveColumnIndexForFieldName(IDataTableResult data, string fieldName)
		{
			return DataTableResultHelper.ResolveColumnIndexForFieldName(data, fieldName, false);
		}

		/// <summary>
		/// An exact match comes first. Failing that, the first column whose lower-cased name
		/// contains the lower-cased field name is used; for example, "sales" finds "Total Sales".
		/// </summary>
		public static int ResolveColumnIndexForDashboardLinking(IDataTableResult data, string fieldName)
		{
			if (fieldName == null)
			{
				return -1;
			}
			int num = DataTableResultHelper.ResolveColumnIndexForFieldName(data, fieldName, false);
			if (num < 0)
			{
				int count = data.Table.Columns.Count;
				for (int i = 0; i < count; i++)
				{
					if (DataTableResultHelper.GetColumnAtIndex(data, i).Name.ToLower().Contains(fieldName.ToLower()))
					{
						num = i;
						break;
					}
				}
			}
			return num;
		}

		public static int ResolveFirstNonNumericColumn(IDataTableResult data)
		{
			int count = data.Table.Columns.Count;
			for (int i = 0; i < count; i++)
			{
				if (data.Table.Columns[i].Type != DashboardDataType.Number)
				{
					return i;
				}
			}
			return -1;
		}

		public static int ResolveFirstNumericColumn(IDataTableResult data)
		{
			int count = data.Table.Columns.Count;
			for (int i = 0; i < count; i++)
			{
				if (data.Table.Columns[i].Type == DashboardDataType.Number)
				{
					return i;
				}
			}
			return -1;
		}

		public static int ResolveNextNumericColumn(IDataTableResult data, int startingIndex)
		{
			return DataTableResultHelper.ResolveNextNumericColumn(data, startingIndex, false);
		}

		/// <summary>
		/// startingIndex itself is checked, so callers wanting the column after index k pass k + 1.
		/// Forecast columns are passed over only when skipForecastColumns is set.
		/// </summary>
		public static int ResolveNextNumericColumn(IDataTableResult data, int startingIndex, bool skipForecastColumns)
		{
			List<TableColumn> columns = data.Table.Columns;
			int count = columns.Count;
			for (int i = startingIndex; i < count; i++)
			{
				TableColumn tableColumn = columns[i];
				if (!skipForecastColumns || !DataTableResultHelper.IsForecastColumn(tableColumn))
				{
					if (tableColumn.Type == DashboardDataType.Number)
					{
						return i;
					}
				}
			}
			return -1;
		}

		/// <summary>
		/// Returns null for an out-of-range or non-numeric column. The scan starts with min at
		/// double.MaxValue and max at double.MinValue and skips NaN values. With no rows, or only
		/// NaN values, the returned range keeps those starting values.
		/// </summary>
		public static MinMaxRange FindMinMax(IDataTableResult data, int colIndex, bool excludeLastRow)
		{
			if (DataTableResultHelper.GetColumnCount(data) > colIndex)
			{
				if (data.Table.Columns[colIndex].Type != DashboardDataType.Number)
				{
					return null;
				}
				double num = double.MinValue;
				double num2 = double.MaxValue;
				int rowCount = data.Table.RowCount;
				for (int i = 0; i < rowCount; i++)
				{
					// excludeLastRow leaves out the final row; FindMinMaxWithBounds passes the
					// table's totals-row flag here.
					if (!excludeLastRow || i != rowCount - 1)
					{
						double num3 = 0.0;
						object value = data.Table.GetValue(i, colIndex);
						num3 = ((!(value is double)) ? NativeDataLayerUtility.ToDouble(value) : ((double)value));
						if (!double.IsNaN(num3))
						{
							num2 = Math.Min(num3, num2);
							num = Math.Max(num3, num);
						}
					}
				}
				// When all values are equal and positive, min drops to 0 so the range has width;
				// all 5s give (0, 5). Equal values at or below zero keep a zero-width range.
				if (num2 == num && num2 > 0.0)
				{
					num2 = 0.0;
				}
				return new MinMaxRange(num2, num);
			}
			return null;
		}

		/// <summary>
		/// A missing or null bound counts as absent. If both bounds are present, absolute and
		/// different, they are returned without scanning the data. Otherwise the data range is
		/// scanned, leaving out a totals row, and each absolute bound replaces its end.
		/// </summary>
		public static MinMaxRange FindMinMaxWithBounds(IDataTableResult data, Bound min, Bound max, int colIndex)
		{
			if (DataTableResultHelper.GetColumnCount(data) > colIndex)
			{
				if (DataTableResultHelper.GetColumnTypeAtIndex(data, colIndex) != DashboardDataType.Number)
				{
					return null;
				}
				bool flag = max == null || NativeDataLayerUtility.IsNullDouble(max.Value);
				bool flag2 = min == null || NativeDataLayerUtility.IsNullDouble(min.Value);
				double num = flag2 ? 0.0 : NativeDataLayerUtility.UnwrapDouble(min.Value);
				double num2 = flag ? 0.0 : NativeDataLayerUtility.UnwrapDouble(max.Value);
				// Both bounds absent, or both present with the same value, means the scanned range
				// is returned untouched. For example, min = max = 50 ignores both.
				bool flag3 = (flag2 && flag) || (!flag2 && !flag && num == num2);
				if (flag2 || min.ValueType != DashboardBoundValueType.Absolute || flag || max.ValueType != DashboardBoundValueType.Absolute || flag3)
				{
					MinMaxRange minMaxRange = DataTableResultHelper.FindMinMax(data, colIndex, data.Table.HasTotalsRow());
					if (flag3)
					{
						return minMaxRange;
					}
					// For example, an absolute min of 10 with a percentage max gives the scanned
					// max with Min forced to 10.
					if (!flag2 && min.ValueType == DashboardBoundValueType.Absolute)
					{
						minMaxRange.Min = num;
					}
					if (!flag && max.ValueType == DashboardBoundValueType.Absolute)
					{
						minMaxRange.Max = num2;
					}
					return minMaxRange;
				}
				return new MinMaxRange(num, num2);
			}
			return null;
		}

		/// <summary>
		/// Uses the column's own formatting only for numeric columns that have one. Every other
		/// case, a null column included, gets the default number spec from DashboardModelUtils.
		/// </summary>
		public static NumberFormattingSpec ResolveNumberSpec(TableColumn col)
		{
			NumberFormattingSpec numberFormattingSpec = null;
			if (col != null && col.Formatting != null && col.Type == DashboardDataType.Number)
			{
				numberFormattingSpec = (NumberFormattingSpec)col.Formatting;
			}
			if (numberFormattingSpec == null)
			{
				numberFormattingSpec = (NumberFormattingSpec)DashboardModelUtils.GetDefaultFormattingSpec(DashboardDataType.Number);
			}
			return numberFormattingSpec;
		}

		/// <summary>
		/// Copies the bands in order into a CPList so FindBandInList can treat conditional and
		/// gauge bands alike through BandBase.
		/// </summary>
		public static CPList GetConditionalBandList(List<ConditionalFormattingBand> bands)
		{
			CPList cPList = new CPList();
			for (int i = 0; i < bands.Count; i++)
			{
				cPList.Add(bands[i]);
			}
			return cPList;
		}

		public static CPList GetGaugeBandList(List<GaugeBand> bands)
		{
			CPList cPList = new CPList();
			for (int i = 0; i < bands.Count; i++)
			{
				cPList.Add(bands[i]);
			}
			return cPList;
		}

		public static BandBase FindBandInNativeBandList(List<GaugeBand> bands, double val, MinMaxRange range)
		{
			return DataTableResultHelper.FindBandInList(DataTableResultHelper.GetGaugeBandList(bands), val, range);
		}

		/// <summary>
		/// Needs at least three bands and uses only the first three. Band 0 is the top band, band 1
		/// the middle and band 2 the bottom. For example, with range 0..200, band 0 at 70% starts
		/// at 140 and band 1 at 40% starts at 80. Then 50 gives band 2, 100 gives band 1 and 150
		/// gives band 0.
		/// </summary>
		public static BandBase FindBandInList(CPList bands, double val, MinMaxRange range)
		{
			if (bands == null || range == null || bands.Count < 3)
			{
				return null;
			}
			double min = range.Min;
			BandBase band = (BandBase)bands[0];
			BandBase band2 = (BandBase)bands[1];
			MinMaxRange minMaxRange = DataTableResultHelper.ResolveRangeForBand(band, range, range);
			// Band 1 is resolved inside [min, start of band 0], but ResolveRangeForBand measures
			// percentages against the width of the full range.
			MinMaxRange minMaxRange2 = DataTableResultHelper.ResolveRangeForBand(band2, new MinMaxRange(min, minMaxRange.Min), range);
			MinMaxRange minMaxRange3 = new MinMaxRange(min, minMaxRange2.Min);
			if (val < minMaxRange3.Max)
			{
				return (BandBase)bands[2];
			}
			if (val < minMaxRange2.Max)
			{
				return (BandBase)bands[1];
			}
			return (BandBase)bands[0];
		}

		/// <summary>
		/// The returned upper end is always bandRange.Max. A null band value keeps bandRange as it
		/// is. A percentage value starts at bandRange.Min plus that share of the full width, and an
		/// absolute value is used as the start directly.
		/// </summary>
		public static MinMaxRange ResolveRangeForBand(BandBase band, MinMaxRange bandRange, MinMaxRange fullRange)
		{
			double min = bandRange.Min;
			double max = bandRange.Max;
			double num = fullRange.Max - fullRange.Min;
			if (NativeDataLayerUtility.IsNullDouble(band.Value))
			{
				return new MinMaxRange(min, max);
			}
			if (band.Type == DashboardBandType.Percentage)
			{
				return new MinMaxRange(NativeDataLayerUtility.UnwrapDouble(band.Value) * num / 100.0 + min, max);
			}
			return new MinMaxRange(NativeDataLayerUtility.UnwrapDouble(band.Value), max);
		}

		private static DataColumn GetDataColumnForIndex(IDataTableResult data, int index)
		{
			return data.Table.GetDataColumn(index);
		}

		public static string GetLabelForColumnAtIndex(IDataTableResult data, int index)
		{
			return DataTableResultHelper.GetColumnAtIndex(data, index).Label;
		}

		/// <summary>
		/// The cells array is read only after EnsureDataColumnCells has run for this column. The
		/// labels, name and values accessors below read the data column as it stands.
		/// </summary>
		public static object[] GetCellsForColumnAtIndex(IDataTableResult data, int index)
		{
			DashboardModelUtils.EnsureDataColumnCells(data.Table, index);
			return DataTableResultHelper.GetDataColumnForIndex(data, index).cells;
		}

		public static object[] GetLabelsForColumnAtIndex(IDataTableResult data, int index)
		{
			return DataTableResultHelper.GetDataColumnForIndex(data, index).labels;
		}

		public static string GetNameForColumnAtIndex(IDataTableResult data, int index)
		{
			return DataTableResultHelper.GetDataColumnForIndex(data, index).name;
		}

		/// <summary>
		/// Counts total measure columns of the pivot or XMLA kind anywhere in the table.
		/// </summary>
		public static int GetGrandTotalsColumnCount(IDataTableResult data)
		{
			IDataTable table = data.Table;
			int columnCount = table.ColumnCount;
			int num = 0;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if ((column is PivotMeasureColumn && ((PivotMeasureColumn)column).IsTotalColumn) || (column is XmlaMeasureColumn && ((XmlaMeasureColumn)column).IsTotalColumn))
				{
					num++;
				}
			}
			return num;
		}

		public static double[] GetValuesForColumnAtIndex(IDataTableResult data, int index)
		{
			return DataTableResultHelper.GetDataColumnForIndex(data, index).values;
		}

		public static string GetCellFormattedValue(IDataTableResult data, int row, int column)
		{
			return data.Table.GetFormattedValue(row, column);
		}

		/// <summary>
		/// When the formatted text is null or empty and formatNull is set, a null underlying value
		/// shows as "&lt;null&gt;" and a non-null one as an empty string.
		/// </summary>
		public static string GetCellFormattedValue(IDataTableResult data, int row, int column, bool formatNull)
		{
			string text = data.Table.GetFormattedValue(row, column);
			if (formatNull && ChartsUtility.StringIsNullOrEmpty(text))
			{
				text = ((DataTableResultHelper.GetCellValue(data, row, column) != null) ? "" : "<null>");
			}
			return text;
		}

		/// <summary>
		/// A dimension or hierarchy cell counts as a repeat only when every column from 0 through
		/// this one has the same hierarchy unique name as the row above. Row 0, other column kinds,
		/// a missing cell and a cell without a unique name all give false.
		/// </summary>
		public static bool IsDuplicatedCell(IDataTableResult data, int row, int column)
		{
			if (row == 0)
			{
				return false;
			}
			IDataTable table = data.Table;
			TableColumn column2 = table.GetColumn(column);
			if (column2 is XmlaHierarchyColumn || column2 is PivotDimensionColumn)
			{
				int num = row - 1;
				for (int i = 0; i <= column; i++)
				{
					TableCell cell = table.GetCell(num, i);
					TableCell cell2 = table.GetCell(row, i);
					if (cell == null || cell2 == null)
					{
						return false;
					}
					string cellUniqueName = DataTableResultHelper.GetCellUniqueName(cell);
					string cellUniqueName2 = DataTableResultHelper.GetCellUniqueName(cell2);
					if (cellUniqueName == null || cellUniqueName2 == null || !cellUniqueName.Equals(cellUniqueName2))
					{
						return false;
					}
				}
				return true;
			}
			return false;
		}

		/// <summary>
		/// Only HierarchyCell carries a unique name. Other cells give null, so IsDuplicatedCell
		/// never treats them as equal.
		/// </summary>
		private static string GetCellUniqueName(TableCell cell)
		{
			if (cell is HierarchyCell)
			{
				return ((HierarchyCell)cell).UniqueName;
			}
			return null;
		}

		public static object GetCellValue(IDataTableResult data, int row, int column)
		{
			return data.Table.GetCell(row, column).Value;
		}

		/// <summary>
		/// Null cells are skipped, and the first highlighted cell ends the scan.
		/// </summary>
		public static bool IsHighlightedCellInRow(IDataTableResult data, int row)
		{
			int columnCount = data.Table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableCell cell = data.Table.GetCell(row, i);
				if (cell != null && cell.IsHighlighted)
				{
					return true;
				}
			}
			return false;
		}

		public static bool IsHighlightedCell(IDataTableResult data, int row, int column)
		{
			TableCell cell = data.Table.GetCell(row, column);
			return cell != null && cell.IsHighlighted;
		}

		/// <summary>
		/// Out-of-range indexes give false instead of reaching GetColumn.
		/// </summary>
		public static bool IsOutliersColumn(IDataTableResult data, int column)
		{
			IDataTable table = data.Table;
			int columnCount = table.ColumnCount;
			if (column < 0 || column >= columnCount)
			{
				return false;
			}
			return table.GetColumn(column).HasFeature("FeatureOutliers");
		}

		/// <summary>
		/// Any one of the three forecast features (value, lower or upper) marks the column.
		/// </summary>
		public static bool IsForecastColumn(TableColumn column)
		{
			return column.HasFeature("FeatureForecastValue") || column.HasFeature("FeatureForecastLower") || column.HasFeature("FeatureForecastUpper");
		}

		public static double[] GetForecastValues(IDataTableResult data, int columnIndex)
		{
			return DataTableResultHelper.GetStatisticalFunctionValues(data, columnIndex, "FeatureForecastValue");
		}

		public static double[] GetOutliersValues(IDataTableResult data, int columnIndex)
		{
			return DataTableResultHelper.GetStatisticalFunctionValues(data, columnIndex, "FeatureOutliers");
		}

		/// <summary>
		/// Finds the first column having the feature whose "ReferencedColumn" attribute equals the
		/// name of the column at columnIndex, and returns its numeric values array. The result is
		/// null when no column matches or the matched column has no numbers.
		/// </summary>
		private static double[] GetStatisticalFunctionValues(IDataTableResult data, int columnIndex, string feature)
		{
			IDataTable table = data.Table;
			string name = table.GetColumn(columnIndex).Name;
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (column.HasFeature(feature))
				{
					string text = (string)column.Attributes.GetObjectValue("ReferencedColumn");
					if (text != null && text.Equals(name))
					{
						return table.GetDataColumn(i).values;
					}
				}
			}
			return null;
		}

		private static bool IsStatisticalFunctionColumn(TableColumn column)
		{
			return DataTableResultHelper.IsForecastColumn(column) || column.HasFeature("FeatureOutliers");
		}

		/// <summary>
		/// True only when the widget enables outliers or forecasting through DataSpevelviDex and
		/// the table also has at least one forecast or outliers column.
		/// </summary>
		public static bool IsResultWithStatisticalFunctions(Widget widget, IDataTableResult data)
		{
			if (data == null)
			{
				return false;
			}
			if (DataSpevelviDex.IsOutliersEnabled(widget) || DataSpevelviDex.IsForecastingEnabled(widget) || DataSpevelviDex.IsLinearRegressionWithForecastEnabled(widget))
			{
				IDataTable table = data.Table;
				int columnCount = table.ColumnCount;
				for (int i = 0; i < columnCount; i++)
				{
					if (DataTableResultHelper.IsStatisticalFunctionColumn(table.GetColumn(i)))
					{
						return true;
					}
				}
			}
			return false;
		}

		/// <summary>
		/// Needs a forecasting setting on the widget and at least one statistical column in the
		/// table.
		/// </summary>
		public static bool IsResultWithForecast(Widget widget, IDataTableResult data)
		{
			if (data == null)
			{
				return false;
			}
			if (DataSpevelviDex.IsForecastingEnabled(widget) || DataSpevelviDex.IsLinearRegressionWithForecastEnabled(widget))
			{
				IDataTable table = data.Table;
				int columnCount = table.ColumnCount;
				for (int i = 0; i < columnCount; i++)
				{
					if (DataTableResultHelper.IsStatisticalFunctionColumn(table.GetColumn(i)))
					{
						return true;
					}
				}
			}
			return false;
		}

		/// <summary>
		/// Takes the rows, removes a totals row, then removes the periods to forecast read from the
		/// widget's first post-transformation; the result is never below 0. For example, 15 rows
		/// with totals and 4 periods give 10. The cast assumes PostTransformations[0] is the
		/// matching transformation whenever its check passes.
		/// </summary>
		public static int GetSourceRowCount(Widget widget, IDataTable table)
		{
			if (table == null)
			{
				return 0;
			}
			int num = table.RowCount;
			if (table.HasTotalsRow())
			{
				num--;
			}
			int num2 = 0;
			if (DataSpevelviDex.IsForecastingEnabled(widget))
			{
				num2 = ((ForecastingTransformation)widget.PostTransformations[0]).PeriodsToForecast;
			}
			else if (DataSpevelviDex.IsLinearRegressionWithForecastEnabled(widget))
			{
				num2 = ((LinearRegressionTransformation)widget.PostTransformations[0]).PeriodsToForecast;
			}
			return Math.Max(0, num - num2);
		}

		/// <summary>
		/// Outliers are checked before forecast. When the initial visualization supports the
		/// option, the statistical column is folded into its source column as highlighting;
		/// otherwise it is dropped. A result with neither is returned as it is.
		/// </summary>
		public static IDataTableResult ProcessStatisticalResultForGrid(Widget widget, IDataTableResult data, VisualizationSettings initialVizSettings, VisualizationType initialVisualizationType)
		{
			IDataTable table = data.Table;
			if (DataTableResultHelper.IsResultWithOutliers(table))
			{
				if (VisualizationHelper.IsOutliersOptionAvailableForVisualizationType(initialVisualizationType, initialVisualizationType))
				{
					return DataTableResultHelper.ProcessOutliersResultForGrid(data);
				}
				return DataTableResultHelper.RemoveOutliersColumn(data);
			}
			if (DataTableResultHelper.IsResultWithForecast(table))
			{
				if (VisualizationHelper.IsForecastingOptionAvailableForVisualizationType(initialVisualizationType, initialVisualizationType) || VisualizationHelper.IsLinearRegressionOptionAvailableForVisualizationType(initialVisualizationType, initialVisualizationType))
				{
					return DataTableResultHelper.ProcessForecastResultForGrid(widget, data, initialVizSettings);
				}
				return DataTableResultHelper.RemoveForecastData(widget, data);
			}
			return data;
		}

		/// <summary>
		/// RawData accepts any result. Otherwise a statistical result is supported only when its
		/// kind of option is available for vizType.
		/// </summary>
		public static bool IsResultSupportedByVisualization(IDataTableResult data, VisualizationType vizType)
		{
			if (vizType == VisualizationType.RawData)
			{
				return true;
			}
			IDataTable table = data.Table;
			if (DataTableResultHelper.IsResultWithOutliers(table))
			{
				return VisualizationHelper.IsOutliersOptionAvailableForVisualizationType(vizType, vizType);
			}
			if (DataTableResultHelper.IsResultWithForecast(table))
			{
				if (!VisualizationHelper.IsForecastingOptionAvailableForVisualizationType(vizType, vizType))
				{
					return VisualizationHelper.IsLinearRegressionOptionAvailableForVisualizationType(vizType, vizType);
				}
				return true;
			}
			return true;
		}

		/// <summary>
		/// Decides by the first statistical column in column order: a forecast column seen first
		/// ends the scan with false. IsResultWithForecast does the reverse, so at most one of the
		/// two is true for a table.
		/// </summary>
		private static bool IsResultWithOutliers(IDataTable table)
		{
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (column.HasFeature("FeatureOutliers"))
				{
					return true;
				}
				if (DataTableResultHelper.IsForecastColumn(column))
				{
					return false;
				}
			}
			return false;
		}

		private static bool IsResultWithForecast(IDataTable table)
		{
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (column.HasFeature("FeatureOutliers"))
				{
					return false;
				}
				if (DataTableResultHelper.IsForecastColumn(column))
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Drops outliers columns. Each remaining column referenced by an outliers column becomes a
		/// highlighted copy, while the others keep their data column. The row count and totals flag
		/// carry over, and the widget id and MaxCells are reused.
		/// </summary>
		private static IDataTableResult ProcessOutliersResultForGrid(IDataTableResult result)
		{
			IDataTable table = result.Table;
			List<TableColumn> list = new List<TableColumn>();
			List<object> list2 = new List<object>();
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (!column.HasFeature("FeatureOutliers"))
				{
					list.Add(column);
					int columnWithOutliersForColumn = DataTableResultHelper.GetColumnWithOutliersForColumn(table, column.Name);
					if (columnWithOutliersForColumn < 0)
					{
						list2.Add(table.GetDataColumn(i));
					}
					else
					{
						list2.Add(DataTableResultHelper.GetDataColumnWithOutliersHighlighted(table, i, columnWithOutliersForColumn, table.RowCount));
					}
				}
			}
			ClientDataTable table2 = new ClientDataTable(list, list2, table.RowCount, table.HasTotalsRow());
			return new DataTableResult(result.WidgetId, table2, result.MaxCells);
		}

		/// <summary>
		/// Builds a table with no columns, no rows and no totals row.
		/// </summary>
		public static IDataTable CreateEmptyDataTable()
		{
			return new ClientDataTable(new List<TableColumn>(), new List<object>(), 0, false);
		}

		/// <summary>
		/// Keeps the original data column objects of every non-outliers column, with the same row
		/// count and totals flag.
		/// </summary>
		private static IDataTableResult RemoveOutliersColumn(IDataTableResult result)
		{
			IDataTable table = result.Table;
			List<TableColumn> list = new List<TableColumn>();
			List<object> list2 = new List<object>();
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (!column.HasFeature("FeatureOutliers"))
				{
					list.Add(column);
					list2.Add(table.GetDataColumn(i));
				}
			}
			ClientDataTable table2 = new ClientDataTable(list, list2, table.RowCount, table.HasTotalsRow());
			return new DataTableResult(result.WidgetId, table2, result.MaxCells);
		}

		/// <summary>
		/// Drops every forecast column. The new table reports GetSourceRowCount rows and no totals
		/// row while reusing the original data columns.
		/// </summary>
		private static IDataTableResult RemoveForecastData(Widget widget, IDataTableResult result)
		{
			IDataTable table = result.Table;
			List<TableColumn> list = new List<TableColumn>();
			List<object> list2 = new List<object>();
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (!DataTableResultHelper.IsForecastColumn(column))
				{
					list.Add(column);
					list2.Add(table.GetDataColumn(i));
				}
			}
			ClientDataTable table2 = new ClientDataTable(list, list2, DataTableResultHelper.GetSourceRowCount(widget, table), false);
			return new DataTableResult(result.WidgetId, table2, result.MaxCells);
		}

		/// <summary>
		/// Returns the first outliers column whose "ReferencedColumn" attribute equals
		/// srcColumnName, or -1.
		/// </summary>
		private static int GetColumnWithOutliersForColumn(IDataTable table, string srcColumnName)
		{
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (column.HasFeature("FeatureOutliers"))
				{
					string text = (string)column.Attributes.GetObjectValue("ReferencedColumn");
					if (text != null && text == srcColumnName)
					{
						return i;
					}
				}
			}
			return -1;
		}

		/// <summary>
		/// Returns the source column unchanged if either column lacks a numeric array. Otherwise
		/// each source cell is cloned, so setting the highlight leaves the original table's cells
		/// alone. A cell is highlighted where the outliers value is not NaN, and the values array
		/// is shared with the source column.
		/// </summary>
		private static DataColumn GetDataColumnWithOutliersHighlighted(IDataTable table, int srcColumnIndex, int outliersColumnIndex, int rowCount)
		{
			DataColumn dataColumn = table.GetDataColumn(srcColumnIndex);
			DataColumn dataColumn2 = table.GetDataColumn(outliersColumnIndex);
			double[] values = dataColumn.values;
			double[] values2 = dataColumn2.values;
			if (values != null && values2 != null)
			{
				object[] array = new object[rowCount];
				for (int i = 0; i < rowCount; i++)
				{
					TableCell tableCell = DataTableResultHelper.CloneCell(table.GetCell(i, srcColumnIndex));
					tableCell.IsHighlighted = !double.IsNaN(values2[i]);
					array[i] = tableCell;
				}
				return new DataColumn(dataColumn.name, dataColumn.label, dataColumn.type)
				{
					values = values,
					cells = array
				};
			}
			return dataColumn;
		}

		/// <summary>
		/// Round-trips the cell through its ToJson dictionary. The HierarchyCell subtype is kept;
		/// any other subclass comes back as a plain TableCell.
		/// </summary>
		private static TableCell CloneCell(TableCell src)
		{
			Dictionary<string, object> dictionary = src.ToJson();
			if (src is HierarchyCell)
			{
				return new HierarchyCell((IReadOnlyDictionary<string, object>)dictionary);
			}
			return new TableCell((IReadOnlyDictionary<string, object>)dictionary);
		}

		/// <summary>
		/// The number of forecast rows comes from DataSpevelviDex.GetForecastedPeriods with the
		/// initial visualization settings. Every forecast column is dropped, and each source column
		/// linked to a forecast-value column is merged with it.
		/// </summary>
		private static IDataTableResult ProcessForecastResultForGrid(Widget widget, IDataTableResult result, VisualizationSettings initialVizSettings)
		{
			int forecastedPeriods = DataSpevelviDex.GetForecastedPeriods(widget, initialVizSettings);
			IDataTable table = result.Table;
			List<TableColumn> list = new List<TableColumn>();
			List<object> list2 = new List<object>();
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (!DataTableResultHelper.IsForecastColumn(column))
				{
					list.Add(column);
					int columnWithForecastForColumn = DataTableResultHelper.GetColumnWithForecastForColumn(table, column.Name);
					if (columnWithForecastForColumn < 0)
					{
						list2.Add(table.GetDataColumn(i));
					}
					else
					{
						list2.Add(DataTableResultHelper.GetDataColumnWithForecastHighlighted(table, i, columnWithForecastForColumn, table.RowCount, forecastedPeriods));
					}
				}
			}
			ClientDataTable table2 = new ClientDataTable(list, list2, table.RowCount, table.HasTotalsRow());
			return new DataTableResult(result.WidgetId, table2, result.MaxCells);
		}

		/// <summary>
		/// Only FeatureForecastValue columns are paired, so lower and upper bound columns are never
		/// merged into a source column.
		/// </summary>
		private static int GetColumnWithForecastForColumn(IDataTable table, string srcColumnName)
		{
			int columnCount = table.ColumnCount;
			for (int i = 0; i < columnCount; i++)
			{
				TableColumn column = table.GetColumn(i);
				if (column.HasFeature("FeatureForecastValue"))
				{
					string text = (string)column.Attributes.GetObjectValue("ReferencedColumn");
					if (text != null && text == srcColumnName)
					{
						return i;
					}
				}
			}
			return -1;
		}

		/// <summary>
		/// Rows from rowCount - forecastedPeriods onward take the forecast value, are highlighted
		/// and get a new formatted text; earlier rows keep the source value. For example, 12 rows
		/// with 3 periods replace rows 9, 10 and 11.
		/// </summary>
		private static DataColumn GetDataColumnWithForecastHighlighted(IDataTable table, int srcColumnIndex, int forecastColumnIndex, int rowCount, int forecastedPeriods)
		{
			DataColumn dataColumn = table.GetDataColumn(srcColumnIndex);
			DataColumn dataColumn2 = table.GetDataColumn(forecastColumnIndex);
			double[] values = dataColumn.values;
			double[] values2 = dataColumn2.values;
			if (values != null && values2 != null)
			{
				double[] array = new double[rowCount];
				int num = rowCount - forecastedPeriods;
				object[] array2 = new object[rowCount];
				for (int i = 0; i < rowCount; i++)
				{
					TableCell tableCell = DataTableResultHelper.CloneCell(table.GetCell(i, srcColumnIndex));
					if (i >= num)
					{
						tableCell.IsHighlighted = true;
						array[i] = values2[i];
						tableCell.Value = values2[i];
						TableCell cell = table.GetCell(i, forecastColumnIndex);
						// The forecast cell's own formatted text is used when it exists; otherwise
						// the value is formatted with NativeDataLayerUtility.FormatDecimal.
						tableCell.FormattedValue = ((cell == null) ? NativeDataLayerUtility.FormatDecimal(values2[i], 0, 2) : cell.FormattedValue);
					}
					else
					{
						array[i] = values[i];
					}
					array2[i] = tableCell;
				}
				// Note that values is the merged array, matching the cells.
				return new DataColumn(dataColumn.name, dataColumn.label, dataColumn.type)
				{
					values = array,
					cells = array2
				};
			}
			return dataColumn;
		}

		/// <summary>
		/// Returns null when the cell is not a HierarchyCell.
		/// </summary>
		public static HierarchyCell GetHierarchyCell(IDataTableResult data, int row, int column)
		{
			TableCell cell = data.Table.GetCell(row, column);
			if (cell is HierarchyCell)
			{
				return (HierarchyCell)cell;
			}
			return null;
		}

		public static TableColumn GetColumnAtIndex(IDataTableResult data, int index)
		{
			return data.Table.Columns[index];
		}

		/// <summary>
		/// Returns null for columns of any other kind.
		/// </summary>
		public static XmlaHierarchyColumn GetHierarchyColumnAtIndex(IDataTableResult data, int index)
		{
			TableColumn column = data.Table.GetColumn(index);
			if (column is XmlaHierarchyColumn)
			{
				return (XmlaHierarchyColumn)column;
			}
			return null;
		}

		public static DashboardDataType GetColumnTypeAtIndex(IDataTableResult data, int index)
		{
			return DataTableResultHelper.GetColumnAtIndex(data, index).Type;
		}

		/// <summary>
		/// No conditional formatting spec gives null. Otherwise the column range is found with the
		/// spec's bounds and the band is picked from the cell's double value. Non-double values
		/// give null, and so do fewer than three bands, inside FindBandInList.
		/// </summary>
		public static ConditionalFormattingBand GetConditionalFormattingBand(IDataTableResult data, int row, int column)
		{
			ConditionalFormattingSpec conditionalFormatting = data.Table.Columns[column].ConditionalFormatting;
			if (conditionalFormatting == null)
			{
				return null;
			}
			MinMaxRange minMax = DataTableResultHelper.FindMinMaxWithBounds(data, conditionalFormatting.Minimum, conditionalFormatting.Maximum, column);
			CPList conditionalBandList = DataTableResultHelper.GetConditionalBandList(conditionalFormatting.Bands);
			object value = data.Table.GetCell(row, column).Value;
			if (value != null && value is double)
			{
				return (ConditionalFormattingBand)DataTableResultHelper.FindBandInList(conditionalBandList, (double)value, minMax);
			}
			return null;
		}

		public static int GetRowCount(IDataTableResult data)
		{
			return data.Table.RowCount;
		}

		public static int GetColumnCount(IDataTableResult data)
		{
			return data.Table.ColumnCount;
		}

		public static bool HasTotalsRow(IDataTableResult data)
		{
			return data.Table.HasTotalsRow();
		}

		public static int GetDimensionColumnCount(IDataTableResult data)
		{
			return data.Table.GetDimensionColumnCount();
		}

		/// <summary>
		/// Returns a localized error message, or null when the transformation passes. Only
		/// forecasting and outliers transformations are checked; any other type returns null.
		/// </summary>
		public static string ValidatePostTransformation(Widget widget, IDataTable dataTable, PostTransformation transformation)
		{
			if (transformation is ForecastingTransformation)
			{
				return DataTableResultHelper.ValidateForecasting(widget, dataTable, (ForecastingTransformation)transformation);
			}
			if (transformation is OutliersTransformation)
			{
				return DataTableResultHelper.ValidateOutliers(widget, dataTable, (OutliersTransformation)transformation);
			}
			return null;
		}

		/// <summary>
		/// The single-measure check runs first. Then the season length must be at least 4, and the
		/// rows other than a totals row must cover two full seasons; a season of 6 needs 12 rows.
		/// </summary>
		private static string ValidateForecasting(Widget widget, IDataTable table, ForecastingTransformation transformation)
		{
			string text = DataTableResultHelper.ValidateSingleMeasureTransformation(widget, table);
			if (text != null)
			{
				return text;
			}
			int seasonLength = transformation.SeasonLength;
			if (seasonLength < 4)
			{
				return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastingMinSeasonLength), "%@", "3");
			}
			int rowCount = table.RowCount;
			if (table.HasTotalsRow())
			{
				rowCount--;
			}
			if (rowCount < seasonLength * 2)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastingNotEnoughValues);
			}
			return null;
		}

		private static string ValidateOutliers(Widget widget, IDataTable table, OutliersTransformation transformation)
		{
			string text = DataTableResultHelper.ValidateSingleMeasureTransformation(widget, table);
			if (text != null)
			{
				return text;
			}
			return null;
		}

		/// <summary>
		/// Checks run in order: a null or empty table, then a missing visualization data spec, then
		/// a measure count other than exactly one. Each failure has its own localized message.
		/// </summary>
		private static string ValidateSingleMeasureTransformation(Widget widget, IDataTable table)
		{
			if (table != null && table.RowCount != 0)
			{
				VisualizationDataSpec visualizationDataSpec = widget.VisualizationDataSpec;
				if (visualizationDataSpec != null)
				{
					CPList allMeasureColumns = visualizationDataSpec.GetAllMeasureColumns();
					if (allMeasureColumns == null || allMeasureColumns.Count != 1)
					{
						return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PostTransformationSingleMeasureRequired);
					}
					return null;
				}
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PostTransformationInvalidVisualization);
			}
			return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PostTransformationEmptyResult);
		}

		/// <summary>
		/// When the column counts differ, rebuilds table2 in table1's column layout. It keeps
		/// table2's column 0, then for each later table1 column takes the table2 data column with
		/// the same name, or a zero array when there is none. The new table uses table1's columns
		/// and table2's row count and is flagged as having a totals row. Equal counts return table2
		/// unchanged.
		/// </summary>
		private static IDataTable AddMissingColumns(IDataTable table1, IDataTable table2)
		{
			if (table1 != null && table2 != null && table1.Columns.Count != table2.ColumnCount)
			{
				List<object> list = new List<object>();
				int num = table1.ColumnCount - 1;
				table1.GetDataColumn(0);
				list.Add(table2.GetDataColumn(0));
				int rowCount = table2.RowCount;
				DataColumn dataColumn2 = null;
				DataColumn dataColumn3 = null;
				for (int i = 1; i <= num; i++)
				{
					dataColumn3 = table1.GetDataColumn(i);
					for (int j = 1; j < table2.ColumnCount; j++)
					{
						DataColumn dataColumn4 = table2.GetDataColumn(j);
						if (dataColumn4.name == dataColumn3.name)
						{
							dataColumn2 = dataColumn4;
							break;
						}
					}
					DataColumn item = null;
					item = ((dataColumn2 == null) ? DataColumn.CreateWithValues(dataColumn3.name, dataColumn3.label, dataColumn3.type, DataTableResultHelper.CreateCeroArray(rowCount)) : DataColumn.CreateWithValues(dataColumn2.name, dataColumn2.label, dataColumn2.type, dataColumn2.values));
					list.Add(item);
					// Reset so a match from one column is not reused for the next column when no
					// match is found.
					dataColumn2 = null;
				}
				return new ClientDataTable(table1.Columns, list, table2.RowCount, true);
			}
			return table2;
		}

		/// <summary>
		/// Produces table1-shaped data columns that hold table2's numbers at rows with the same
		/// category in column 0 and 0 elsewhere. For example, table1 categories A, B, C, D and
		/// table2 categories A, C give table2's values at A and C and zeros at B and D.
		/// </summary>
		public static List<object> MergeHighlightedDataColumns(IDataTable table1, IDataTable table2)
		{
			bool flag = DataTableResultHelper.HasColumnSortedByValue(table1);
			table2 = DataTableResultHelper.AddMissingColumns(table1, table2);
			List<object> list = new List<object>();
			// With only the category column there is nothing to merge, so table2's first column is
			// returned alone.
			if (table1.ColumnCount == 1)
			{
				list.Add(table2.GetDataColumn(0));
				return list;
			}
			DataColumn dataColumn = table1.GetDataColumn(0);
			DataColumn dataColumn2 = table2.GetDataColumn(0);
			int rowCount = table1.RowCount;
			int rowCount2 = table2.RowCount;
			int num = table1.ColumnCount - 1;
			object[] array = new object[num];
			for (int i = 0; i < num; i++)
			{
				array[i] = new double[rowCount];
			}
			int num2 = 0;
			// A value-sorted table1 searches table2 row by row for each category. Otherwise the
			// table2 cursor moves only on a match, which relies on table2's categories appearing
			// in table1's order.
			for (int j = 0; j < rowCount; j++)
			{
				object category = dataColumn.GetObjectValue(j);
				if (flag)
				{
					num2 = DataTableResultHelper.FindRowIndex(category, dataColumn2, rowCount2);
					DataTableResultHelper.FillTableRowValues(table2, num, array, j, num2, num2 >= 0);
				}
				else
				{
					bool copyValues = false;
					if (num2 < rowCount2)
					{
						object obj = dataColumn2.GetObjectValue(num2);
						if (DataTableResultHelper.CompareObjects(category, obj, dataColumn.type) == 0)
						{
							copyValues = true;
						}
					}
					DataTableResultHelper.FillTableRowValues(table2, num, array, j, num2, copyValues);
					if (copyValues)
					{
						num2++;
					}
				}
			}
			DataColumn dataColumn3 = table1.GetDataColumn(0);
			list.Add(dataColumn3);
			int num3 = array.Length;
			for (int k = 0; k < num3; k++)
			{
				DataColumn dataColumn4 = table1.GetDataColumn(1 + k);
				list.Add(DataColumn.CreateWithValues(dataColumn4.name, dataColumn4.label, dataColumn4.type, (double[])array[k]));
			}
			return list;
		}

		/// <summary>
		/// Writes row r1 of each output array from table row r2. Columns past the table's column
		/// count, and every column when copyValues is false, get 0.
		/// </summary>
		private static void FillTableRowValues(IDataTable table, int columnsCount, object[] numericLists, int r1, int r2, bool copyValues)
		{
			double num = 0.0;
			if (copyValues)
			{
				for (int i = 0; i < columnsCount; i++)
				{
					if (1 + i < table.Columns.Count)
					{
						((double[])numericLists[i])[r1] = table.GetDataColumn(1 + i).values[r2];
					}
					else
					{
						((double[])numericLists[i])[r1] = num;
					}
				}
			}
			else
			{
				for (int j = 0; j < columnsCount; j++)
				{
					((double[])numericLists[j])[r1] = num;
				}
			}
		}

		/// <summary>
		/// Linear scan that returns the first row comparing equal under the column's type, or -1.
		/// </summary>
		private static int FindRowIndex(object category, DataColumn column, int totalRows)
		{
			int result = -1;
			for (int i = 0; i < totalRows; i++)
			{
				object obj = column.GetObjectValue(i);
				if (DataTableResultHelper.CompareObjects(category, obj, column.type) == 0)
				{
					result = i;
					break;
				}
			}
			return result;
		}

		/// <summary>
		/// Column 0 is skipped. Any later column whose Sorting is not 0 counts.
		/// </summary>
		private static bool HasColumnSortedByValue(IDataTable table)
		{
			bool result = false;
			for (int i = 1; i < table.ColumnCount; i++)
			{
				if (table.GetColumn(i).Sorting != 0)
				{
					result = true;
					break;
				}
			}
			return result;
		}

		/// <summary>
		/// Supplies the zero-filled values for columns missing from the second table in
		/// AddMissingColumns.
		/// </summary>
		public static double[] CreateCeroArray(int count)
		{
			double[] array = new double[count];
			for (int i = 0; i < count; i++)
			{
				array[i] = 0.0;
			}
			return array;
		}

		/// <summary>
		/// Callers treat a result of 0 as equal categories.
		/// </summary>
		private static int CompareObjects(object obj1, object obj2, DashboardDataType type)
		{
			return EngineUtility.CompareObjects(obj1, obj2, type);
		}
	}
}
