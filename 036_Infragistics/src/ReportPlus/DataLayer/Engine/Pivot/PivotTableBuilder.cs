/*
 * Builds an in-memory pivot table from a stream of data rows. Configure resolves the
 * summarization's row, column and value fields to indexes in the incoming schema and prepares one
 * aggregator per value field, along with the total containers. During loading, AddRow sends each
 * row down two PivotAxisNode trees, one per axis, and stores its measure values in the column
 * leaf's data container under the row leaf's id, and also in the totals. Once the dataset has been
 * copied, GetResultTable walks both trees to lay out the columns, and then optional
 * post-calculation, value post-processing and column removal run. Configure must succeed before
 * BuildPivotTable, because it allocates every mapping array and both roots.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Text;

namespace Infragistics.ReportPlus.DataLayer.Engine.Pivot
{
	/// <summary>
	/// An instance keeps the axis trees, leaf ids and totals for one build. Configure replaces the
	/// roots and totals, but it never resets nextNodeId.
	/// </summary>
	public class PivotTableBuilder
	{
		/// <summary>
		/// Columns of the incoming rows. Every mapping array below holds indexes into this list.
		/// </summary>
		private List<TableSchemaColumn> schema;
		private int fieldCount;
		private TabularDataSpec dataSpec;
		private SummarizationSpec summarization;

		private List<object> nonAggregatableMeasures;

		private PivotAxisNode rowsRoot;
		private PivotAxisNode columnsRoot;

		/// <summary>
		/// For each row dimension level, the schema index of its field. The matching sort mapping
		/// holds -1 when the level sorts by its own value.
		/// </summary>
		private int[] rowsMapping;
		private int[] rowsSortMapping;
		private int[] colsMapping;
		private int[] colsSortMapping;
		private int[] measuresMapping;
		/// <summary>
		/// Date aggregation per level. Non-date dimensions get Day, so any DateTime values they
		/// contain are still snapped by ProcessRow.
		/// </summary>
		private DashboardDateAggregationType[] rowsDateAggregation;
		private DashboardDateAggregationType[] colsDateAggregation;
		private DashboardDataType[] colsFieldType;
		private List<object> colsFieldFormatting;
		/// <summary>
		/// Fiscal year start month per level. It stays 0 unless the level is a date field whose
		/// spec field has DateTimeFieldSettings.
		/// </summary>
		private int[] rowsFiscalYear;
		private int[] colsFiscalYear;
		private int rowFieldCount;
		private int colFieldCount;
		private int measureFieldCount;
		private bool[] ascendingRows;
		private bool[] ascendingColumns;

		/// <summary>
		/// Ids go to leaf nodes in the order they are first reached, and the counter is shared by
		/// both axes. Data containers use these ids as keys.
		/// </summary>
		private int nextNodeId = 0;

		/// <summary>
		/// For row/col based pivots, this has one aggregator per value field in the same order. 
		/// For already aggregated data, it's always a sum aggregator.
		/// </summary>
		private List<object> aggregators;
		/// <summary>
		/// totalRow is keyed by column leaf id (each column summed over all rows), totalColumn by
		/// row leaf id (each row summed over all columns), and grandTotal always uses key 0.
		/// </summary>
		private PivotDataContainer totalRow;
		private PivotDataContainer totalColumn;
		private PivotDataContainer grandTotal;

		/// <summary>
		/// When true, a total column is still accumulated even if hidden, so the post-processor can
		/// use it. BuildPivotTable removes it afterwards.
		/// </summary>
		private bool needsValuesPostProcessing;
		/// <summary>
		/// Set for pre-aggregated input. Totals then come from the database results passed to
		/// GetResultTable rather than from the containers.
		/// </summary>
		private bool processDbTotals;
		/// <summary>
		/// Null or 0 means no cell limit, because GetResultTable unwraps it with a default of 0 and
		/// only checks values above zero.
		/// </summary>
		private long? maxCells;

		/// <summary>
		/// False for value indexes listed in nonAggregatableMeasures. Database totals for those
		/// measures are written as NaN.
		/// </summary>
		private bool[] measureGrandTotalEnabled;

		public PivotTableBuilder()
		{
		}

		/// <summary>
		/// Returns false right after calling errorHandler when a dimension field or its sort field
		/// is missing from the schema. The builder is then left partly set up and must not be used
		/// to build.
		/// </summary>
		public bool Configure(IDataLayerContext context, IDataLayerUserContext userContext, TabularDataSpec spec, List<TableSchemaColumn> columns, bool alreadyAggregated, List<object> nonAggregatableMeasures, DataLayerErrorBlock errorHandler)
		{
			if (context.UserSettingsService != null)
			{
				UserSettings settings = context.UserSettingsService.GetUserSettings(userContext);
				if (settings != null)
				{
					this.maxCells = settings.MaxInMemoryCells;
				}
			}

			this.dataSpec = spec;
			this.summarization = spec.SummarizationSpec;
			this.schema = columns;
			this.nonAggregatableMeasures = nonAggregatableMeasures;
			// Contains is called on a list of objects, so it matches value indexes stored as boxed
			// ints. Example: a list holding 1 disables totals for the second value field only.
			this.measureGrandTotalEnabled = new bool[this.summarization.Values.Count];
			for (int i = 0; i < this.summarization.Values.Count; i++)
			{
				this.measureGrandTotalEnabled[i] = nonAggregatableMeasures == null || !nonAggregatableMeasures.Contains(i);
			}

			this.fieldCount = schema.Count;
			// Field metadata (sorting, settings, formatting) is looked up by name in this list,
			// while data positions come from the schema.
			List<Field> fields = spec.IsTransposed ? spec.TransposedFields : spec.Fields;

			this.rowFieldCount = summarization.Rows.Count;
			this.colFieldCount = summarization.Columns.Count;
			this.measureFieldCount = summarization.Values.Count;

			this.rowsMapping = new int[rowFieldCount];
			this.rowsSortMapping = new int[rowFieldCount];
			this.rowsDateAggregation = new DashboardDateAggregationType[rowFieldCount];
			this.rowsFiscalYear = new int[rowFieldCount];
			this.ascendingRows = new bool[rowFieldCount];

			this.colsMapping = new int[colFieldCount];
			this.colsSortMapping = new int[colFieldCount];
			this.colsDateAggregation = new DashboardDateAggregationType[colFieldCount];
			this.colsFiscalYear = new int[colFieldCount];
			this.colsFieldType = new DashboardDataType[colFieldCount];
			this.colsFieldFormatting = new List<object>();
			this.ascendingColumns = new bool[colFieldCount];
			this.measuresMapping = new int[measureFieldCount];

			for (int i = 0; i < rowFieldCount; i++)
			{
				SummarizationDimensionField sdf = summarization.Rows[i];

				int index = GetIndexForField(sdf.FieldName);
				if (index < 0)
				{
					errorHandler(new ReportPlusError("Field not found: " + sdf.FieldName));
					return false;
				}

				rowsMapping[i] = index;

				// -1 is the sentinel that ProcessRow checks for "sort by the dimension value
				// itself".
				int sortIndex = -1;
				if (sdf.SortByField != null)
				{
					sortIndex = GetIndexForField(sdf.SortByField);
					if (sortIndex < 0)
					{
						errorHandler(new ReportPlusError("Sort Field not found: " + sdf.SortByField));
						return false;
					}
				}

				rowsSortMapping[i] = sortIndex;

				if (sdf is SummarizationDateField)
				{
					rowsDateAggregation[i] = ((SummarizationDateField)sdf).DateAggregationType;
				}
				else
				{
					rowsDateAggregation[i] = DashboardDateAggregationType.Day;
				}

				// A dimension with no matching spec field sorts ascending and keeps fiscal year 0.
				Field field = DashboardModelUtils.GetField(fields, sdf.FieldName);
				if (field != null)
				{
					ascendingRows[i] = field.Sorting != DashboardSortingType.Desc;

					if (sdf is SummarizationDateField && field.Settings is DateTimeFieldSettings)
					{
						rowsFiscalYear[i] = ((DateTimeFieldSettings)field.Settings).DateFiscalYearStartMonth;
					}
				}
				else
				{
					ascendingRows[i] = true;
				}
			}

			for (int i = 0; i < colFieldCount; i++)
			{
				SummarizationDimensionField sdf = summarization.Columns[i];

				int index = GetIndexForField(sdf.FieldName);
				if (index < 0)
				{
					errorHandler(new ReportPlusError("Field not found: " + sdf.FieldName));
					return false;
				}

				colsMapping[i] = index;

				int sortIndex = -1;
				if (sdf.SortByField != null)
				{
					sortIndex = GetIndexForField(sdf.SortByField);
					if (sortIndex < 0)
					{
						errorHandler(new ReportPlusError("Sort Field not found: " + sdf.SortByField));
						return false;
					}
				}
				colsSortMapping[i] = sortIndex;

				FormattingSpec formatting = null;
				if (sdf is SummarizationDateField)
				{
					colsDateAggregation[i] = ((SummarizationDateField)sdf).DateAggregationType;
					formatting = ((SummarizationDateField)sdf).DateFormatting;
				}
				else
				{
					// Non-date column dimensions default to Day aggregation for any DateTime
					// values they contain.
					colsDateAggregation[i] = DashboardDateAggregationType.Day;
				}

				Field field = DashboardModelUtils.GetField(fields, sdf.FieldName);
				if (field != null)
				{
					ascendingColumns[i] = field.Sorting != DashboardSortingType.Desc;

					if (sdf is SummarizationDateField && field.Settings is DateTimeFieldSettings)
					{
						colsFiscalYear[i] = ((DateTimeFieldSettings)field.Settings).DateFiscalYearStartMonth;
					}
					colsFieldType[i] = field.FieldType;
				}
				else
				{
					ascendingColumns[i] = true;
				}

				// Formatting precedence: the date field's own DateFormatting, then the spec
				// field's Formatting, then the context default for the type (and aggregation, for
				// dates).
				if (formatting == null && field != null)
				{
					formatting = field.Formatting;
				}
				if (formatting == null)
				{
					if (sdf is SummarizationDateField)
					{
						formatting = context.Formatting.GetDefaultDateAggregationFormattingSpec(field == null ? DashboardDataType.DateTime : field.FieldType, ((SummarizationDateField)sdf).DateAggregationType);
					}
					else
					{
						formatting = context.Formatting.GetDefaultFormattingSpec(field == null ? DashboardDataType.String : field.FieldType);
					}
				}

				// Stored wrapped so a missing spec can sit in the list. CreateNodeTuple unwraps it
				// by column index.
				colsFieldFormatting.Add(NativeDataLayerUtility.WrapNull(formatting));
			}

			this.aggregators = new List<object>();
			for (int i = 0; i < measureFieldCount; i++)
			{
				SummarizationValueField vf = summarization.Values[i];
				int measureIndex;
				// Calculated values have no source column. AddRow skips index -1, and
				// CalculateFields fills these cells later.
				if (vf.IsCalculated)
				{
					measureIndex = -1;
				}
				else
				{
					// Pre-aggregated data names its columns with the aggregation label, unless
					// KeepOriginalNameForAggregatedFields keeps the plain field name.
					string fieldName = alreadyAggregated && !summarization.KeepOriginalNameForAggregatedFields ? FilterUtility.GetAggregationLabel(vf.FieldName, vf.AggregationType, false) : vf.FieldName;
					measureIndex = GetIndexForField(fieldName);
				}
				measuresMapping[i] = measureIndex;

				// One aggregator per value field, calculated ones included, so aggregator
				// positions line up with value field indexes.
				aggregators.Add(CreateAggregator(vf, alreadyAggregated));
			}

			// Sorting, filtering or hiding by value all require the finished table to go through
			// PivotTablePostProcessor.
			this.needsValuesPostProcessing = summarization.HasSortingInValues() || summarization.HasFilteringInValues() || DashboardModelUtils.HasHiddenValueFields(summarization.Values);

			this.rowsRoot = new PivotAxisNode(null, null, null);
			this.columnsRoot = new PivotAxisNode(null, null, null);
			// Total containers are only filled from raw rows. For pre-aggregated input they stay
			// null and the database totals are used.
			if (!alreadyAggregated)
			{
				// A total column is kept when column fields exist and it is either shown or needed
				// by post-processing.
				if (colFieldCount > 0 && (!summarization.HideGrandTotalCol || needsValuesPostProcessing))
				{
					totalColumn = new PivotDataContainer(this.aggregators);
				}
				// With no row fields but some measures, a total row is still created even though
				// HideGrandTotalRow is not consulted.
				if ((rowFieldCount > 0 && !summarization.HideGrandTotalRow) || (rowFieldCount == 0 && measureFieldCount > 0))
				{
					totalRow = new PivotDataContainer(this.aggregators);
				}
				// The grand total cell only exists when both the total row and total column exist.
				if (totalRow != null && totalColumn != null)
				{
					grandTotal = new PivotDataContainer(this.aggregators);
				}
			}
			this.processDbTotals = alreadyAggregated;
			return true;
		}

		/// <summary>
		/// Copies the dataset into a loader over this builder, then, in the completion callback,
		/// builds the table, runs post-calculation and post-processing, and passes the result to
		/// handler. Any failed step returns without calling handler, after the error has already
		/// gone to errorHandler.
		/// </summary>
		public void BuildPivotTable(IDataLayerContext context, IDataLayerRequestContext requestContext, PivotTableDbResults results, DataLayerInMemoryTableSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			PivotTableLoader loader = new PivotTableLoader(this, summarization);
			results.Dataset.CopyToLoader(context, requestContext, loader, delegate
			{
				// Database totals are passed only for pre-aggregated input. Otherwise
				// GetResultTable reads the total containers.
				InMemoryDataTable table = GetResultTable(context, processDbTotals ? results : null, errorHandler);
				if (table == null)
				{
					return;
				}

				// Calculated fields run before post-processing, so value sorting and filtering see
				// the computed values.
				if (DashboardModelUtils.HasPostCalculatedFields(summarization))
				{
					if (!CalculateFields(context, table, errorHandler))
					{
						return;
					}
				}

				if (needsValuesPostProcessing)
				{
					PivotTablePostProcessor processor = new PivotTablePostProcessor(summarization);
					table = processor.Process(table);
					// Hidden value columns are always dropped here, and total columns only when
					// HideGrandTotalCol is set.
					if (summarization.HideGrandTotalCol || DashboardModelUtils.HasHiddenValueFields(summarization.Values))
					{
						table = RemoveColumns(summarization, table, summarization.HideGrandTotalCol);
					}
				}

				handler(table);
			}, errorHandler);
		}

		/// <summary>
		/// Pre-aggregated input is always summed, whatever the field's aggregation type. Any type
		/// not listed also falls back to Sum.
		/// </summary>
		private IPivotAggregator CreateAggregator(SummarizationValueField valueField, bool alreadyAggregated)
		{
			if (alreadyAggregated)
			{
				return new PivotAggregatorSum();
			}
			switch (valueField.AggregationType)
			{
				case DashboardAggregationType.Avg: return new PivotAggregatorAvg();
				case DashboardAggregationType.CountRows: return new PivotAggregatorCount();
				case DashboardAggregationType.CountNonEmpty: return new PivotAggregatorCountNonEmpty();
				case DashboardAggregationType.CountDistinct: return new PivotAggregatorCountDistinct();
				case DashboardAggregationType.Min: return new PivotAggregatorMin();
				case DashboardAggregationType.Max: return new PivotAggregatorMax();
				case DashboardAggregationType.Variance: return new PivotAggregatorVariance();
				case DashboardAggregationType.StDev: return new PivotAggregatorStdDev();
				default: return new PivotAggregatorSum();
			}
		}

		/// <summary>
		/// Linear scan by exact name that returns the first match, or -1 when the name is absent.
		/// </summary>
		private int GetIndexForField(string fieldName)
		{
			for (int i = 0; i < fieldCount; i++)
			{
				if (schema[i].Name == fieldName)
				{
					return i;
				}
			}

			return -1;
		}

		/// <summary>
		/// When either axis path ends at a null node the row contributes nothing. With no row
		/// fields, ProcessRow returns the rows root itself, so all rows share one row id per column
		/// leaf.
		/// </summary>
		internal void AddRow(PivotDataRow row)
		{
			PivotAxisNode rowNode = ProcessRow(row, rowsRoot, rowFieldCount, rowsMapping, rowsSortMapping, rowsDateAggregation, rowsFiscalYear, ascendingRows);
			PivotAxisNode colNode = ProcessRow(row, columnsRoot, colFieldCount, colsMapping, colsSortMapping, colsDateAggregation, colsFiscalYear, ascendingColumns);
			if (colNode != null && rowNode != null)
			{
				// Containers are created lazily, only for column leaves that receive data.
				if (colNode.dataContainer == null)
				{
					colNode.dataContainer = new PivotDataContainer(aggregators);
				}
				// Position of this row leaf's slot inside the column leaf's container. The totals
				// look up their own slots by the opposite axis id.
				int pos = colNode.dataContainer.GetPositionForItem(rowNode.identifier);
				int totalColumnPos = totalColumn == null ? -1 : totalColumn.GetPositionForItem(rowNode.identifier);
				int totalRowPos = totalRow == null ? -1 : totalRow.GetPositionForItem(colNode.identifier);
				int grandTotalPos = grandTotal == null ? -1 : grandTotal.GetPositionForItem(0);

				// Each measure value feeds the cell, the total column, the total row and the grand
				// total, whichever of these exist.
				for (int measureIndex = 0; measureIndex < measureFieldCount; measureIndex++)
				{
					int fieldIndex = measuresMapping[measureIndex];
					// Calculated measures have index -1 and are skipped here.
					if (fieldIndex >= 0)
					{
						// Number columns go through the double path, with null mapped to NaN.
						// Other types are passed as objects, or null, to AddValueObject.
						if (schema[fieldIndex].Type == DashboardDataType.Number)
						{
							double d = row.IsNull(fieldIndex) ? double.NaN : row.GetNumeric(fieldIndex);
							colNode.dataContainer.AddValue(pos, d, measureIndex);
							if (totalColumn != null) totalColumn.AddValue(totalColumnPos, d, measureIndex);
							if (totalRow != null) totalRow.AddValue(totalRowPos, d, measureIndex);
							if (grandTotal != null) grandTotal.AddValue(grandTotalPos, d, measureIndex);
						}
						else
						{
							object o = row.IsNull(fieldIndex) ? null : row.GetObject(fieldIndex);
							colNode.dataContainer.AddValueObject(pos, o, measureIndex);
							if (totalColumn != null) totalColumn.AddValueObject(totalColumnPos, o, measureIndex);
							if (totalRow != null) totalRow.AddValueObject(totalRowPos, o, measureIndex);
							if (grandTotal != null) grandTotal.AddValueObject(grandTotalPos, o, measureIndex);
						}
					}
				}
			}
		}

		/// <summary>
		/// Lays out the columns: the row dimension columns first, then measureCount value columns
		/// per column leaf in iterator order, then an optional total group. Each column has one
		/// entry per row leaf, plus a final totals row when hasTotalRow. Returns null after
		/// reporting an error when the cell limit is exceeded.
		/// </summary>
		private InMemoryDataTable GetResultTable(IDataLayerContext context, PivotTableDbResults dbResults, DataLayerErrorBlock errorHandler)
		{
			// With no row fields but at least one value field, the table still has one
			// data row holding the overall aggregates; otherwise the row count is the number of
			// leaf nodes on the row axis.
			int totalRowCount = (rowFieldCount == 0 && aggregators.Count > 0) ? 1 : rowsRoot.LeafCount;
			int totalColCount = columnsRoot.LeafCount;

			int measureCount = this.aggregators.Count;
			long maxCells = NativeNullableUtility.UnwrapLong(this.maxCells, 0);
			// Example: 1,000 rows × 50 column leaves × 2 measures = 100,000 cells. With a limit of
			// 50,000 this reports DataSizeLimitReached_PivotCellCount and returns null.
			if (maxCells > 0 && (long)totalRowCount * (long)totalColCount * measureCount > maxCells)
			{
				errorHandler(new ReportPlusError(ReportPlusErrorCode.DataSizeLimitReached_PivotCellCount, "Exceeded limit of rows/cols when building pivot table. Contact support in order to increase this limit.", null));
				return null;
			}

			bool hasColumns = totalColCount > 0;

			List<object> dimensionColumnLists = new List<object>();
			for (int i = 0; i < rowFieldCount; i++)
			{
				ObjectArrayBackedList field = new ObjectArrayBackedList(totalRowCount);
				dimensionColumnLists.Add(field);
			}

			// Dimension values only need collecting once, so only the first column pass fills
			// them.
			bool loadRows = true;

			List<Field> fields = dataSpec.IsTransposed ? dataSpec.TransposedFields : dataSpec.Fields;

			PivotAxisIterator columnIterator = new PivotAxisIterator(columnsRoot, colFieldCount);
			PivotAxisIterator rowIterator = new PivotAxisIterator(rowsRoot, rowFieldCount);

			List<object> columns = new List<object>();
			// A totals row exists if there is a total container or the database returned any total
			// row or grand total cells.
			bool hasTotalRow = totalRow != null || (dbResults != null && (dbResults.TotalRowResult != null || dbResults.GrandTotalCellsResult != null));

			// Database total lists leave out calculated fields. Example: values [A, Calc, B] give
			// the mapping [0, -1, 1], so Calc reads NaN.
			int[] valuesMapping = new int[measureCount];
			int mappingIndex = 0;
			for (int j = 0; j < measureCount; ++j)
			{
				if (summarization.Values[j].IsCalculated)
				{
					valuesMapping[j] = -1;
				}
				else
				{
					valuesMapping[j] = mappingIndex++;
				}
			}

			while (columnIterator.MoveNext())
			{
				List<object> doubleLists = new List<object>();

				for (int i = 0; i < measureCount; i++)
				{
					DoubleArrayBackedList doubList = new DoubleArrayBackedList(totalRowCount);
					doubleLists.Add(doubList);
				}

				PivotAxisNode colNode = columnIterator.CurrentNode();

				// Appends one value per row leaf for every measure. The row iterator is reset
				// afterwards, so it can be reused for the next column.
				LoadDataForRows(rowIterator, loadRows, dimensionColumnLists, doubleLists, measureCount, colNode.dataContainer);

				if (loadRows)
				{
					loadRows = false;

					// The totals row's dimension values go after all row leaves, which puts the
					// totals row last.
					if (hasTotalRow)
					{
						AddDimensionValuesForTotalRow(dimensionColumnLists);
					}

					for (int i = 0; i < rowFieldCount; i++)
					{
						SummarizationDimensionField sdf = summarization.Rows[i];
						Field field = DashboardModelUtils.GetField(fields, sdf.FieldName);
						DataColumn dc = new DataColumn(
							new TableSchemaColumn
							{
								Type = field.FieldType,
								Name = field.FieldName,
								Label = DashboardModelUtils.GetFieldDisplayName(field)
							},
							((ObjectArrayBackedList)dimensionColumnLists[i]).GetBackingArray());
						columns.Add(dc);
					}
				}

				// The total-row cell for this column is appended after the row cells, at position
				// totalRowCount.
				if (hasTotalRow)
				{
					// Load total data for this column

					if (totalRow != null)
					{
						int totalRowPos = totalRow.GetPositionForItemIfPresent(colNode.identifier);
						if (totalRowPos >= 0)
						{
							for (int i = 0; i < measureCount; i++)
							{
								((DoubleArrayBackedList)doubleLists[i]).Add(totalRow.EndAggregation(totalRowPos, i));
							}
						}
					}
					else
					{
						// Database total rows are keyed by the bracketed path of the column leaf.
						// A missing key, a calculated field or a disabled total gives NaN.
						if (dbResults.TotalRowResult != null)
						{
							List<object> totalRowValues = GetValueListFromDbTotals(colNode, dbResults.TotalRowResult);
							for (int j = 0; j < measureCount; j++)
							{
								int index = valuesMapping[j];
								((DoubleArrayBackedList)doubleLists[j]).Add(totalRowValues == null || index < 0 || !measureGrandTotalEnabled[index] ? double.NaN : NativeDataLayerUtility.ToDouble(totalRowValues[index]));
							}
						}
						// When the database has grand total cells but no total-column result,
						// those cells fill this column's totals row.
						if (dbResults.GrandTotalCellsResult != null && dbResults.TotalColumnResult == null)
						{
							for (int j = 0; j < measureCount; j++)
							{
								int index = valuesMapping[j];
								((DoubleArrayBackedList)doubleLists[j]).Add(index < 0 || !measureGrandTotalEnabled[index] ? double.NaN : NativeDataLayerUtility.ToDouble(dbResults.GrandTotalCellsResult[index]));
							}
						}
					}
				}

				AddSchemaColumns(context, columns, measureCount, colNode, doubleLists, hasColumns);
			}

			// Adds the total column group after all column leaves, built from the container or
			// from database totals.
			if (totalColumn != null || (dbResults != null && dbResults.TotalColumnResult != null))
			{
				// Total column values

				List<object> doubleLists = new List<object>();
				for (int i = 0; i < measureCount; i++)
				{
					DoubleArrayBackedList doubList = new DoubleArrayBackedList(totalRowCount);
					doubleLists.Add(doubList);
				}

				if (totalColumn != null)
				{
					// loadRows is false because dimension values were already collected during the
					// first column pass.
					LoadDataForRows(rowIterator, false, null, doubleLists, measureCount, totalColumn);
				}
				else
				{
					LoadTotalDataForRows(rowIterator, doubleLists, measureCount, valuesMapping, dbResults.TotalColumnResult);
				}

				// The grand total becomes the totals-row cell of the total column, appended after
				// the per-row totals.
				if (grandTotal != null)
				{
					int grandTotalRowPos = grandTotal.GetPositionForItemIfPresent(0);
					if (grandTotalRowPos >= 0)
					{
						// We expect this to succeed if the totalColumn above succeeded.
						for (int i = 0; i < measureCount; i++)
						{
							((DoubleArrayBackedList)doubleLists[i]).Add(grandTotal.EndAggregation(grandTotalRowPos, i));
						}
					}
				}
				else if (dbResults != null && dbResults.TotalRowResult != null)
				{
					// Without grand total cells every measure here gets NaN, but the totals row
					// still receives a value.
					bool gotTot = dbResults.GrandTotalCellsResult != null;
					for (int j = 0; j < measureCount; j++)
					{
						int index = valuesMapping[j];
						((DoubleArrayBackedList)doubleLists[j]).Add(index < 0 || !gotTot || !measureGrandTotalEnabled[index] ? double.NaN : NativeDataLayerUtility.ToDouble(dbResults.GrandTotalCellsResult[index]));
					}
				}

				// A null column node marks these columns as totals in AddSchemaColumns.
				AddSchemaColumns(context, columns, measureCount, null, doubleLists, hasColumns);
			}

			int count = hasTotalRow ? totalRowCount + 1 : totalRowCount;
			return new InMemoryDataTable(columns, count, hasTotalRow, false);
		}

		/// <summary>
		/// Walks every row leaf and appends one value per measure. Leaves with no slot in the
		/// container get NaN. Resets the iterator at the end so the next caller starts from the
		/// first leaf.
		/// </summary>
		private void LoadDataForRows(PivotAxisIterator rowIterator, bool loadRows, List<object> dimensionColumnLists, List<object> doubleLists, int aggCount, PivotDataContainer dataContainer)
		{
			while (rowIterator.MoveNext())
			{
				if (dataContainer != null)
				{
					PivotAxisNode rowNode = rowIterator.CurrentNode();
					if (loadRows)
					{
						AddDimensionValuesForNode(dimensionColumnLists, rowNode);
					}
					int key = rowNode.identifier;
					int pos = dataContainer.GetPositionForItemIfPresent(key);
					for (int i = 0; i < aggCount; i++)
					{
						double d;
						if (pos < 0)
						{
							d = double.NaN;
						}
						else
						{
							d = dataContainer.EndAggregation(pos, i);
						}
						((DoubleArrayBackedList)doubleLists[i]).Add(d);
					}
				}
			}
			rowIterator.Reset();
		}

		/// <summary>
		/// Creates one numeric schema column per measure, naming it from the column leaf's tuple,
		/// or with a "Total" name when colNode is null.
		/// </summary>
		private void AddSchemaColumns(IDataLayerContext context, List<object> dataColumns, int aggCount, PivotAxisNode colNode, List<object> doubleLists, bool hasColumnFields)
		{
			for (int i = 0; i < aggCount; i++)
			{
				// aggCount equals measureFieldCount at every call shown, so the modulo just yields
				// i.
				SummarizationValueField sf = summarization.Values[i % measureFieldCount];
				string label = DashboardModelUtils.GetSummarizationValueFieldDisplayCaption(sf);

				TableSchemaColumn tsc = new TableSchemaColumn();
				tsc.Type = DashboardDataType.Number;

				if (colNode != null)
				{
					tsc.Tuple = CreateNodeTuple(context, colFieldCount, colNode, sf);
				}

				if (colNode != null)
				{
					if (hasColumnFields)
					{
						// Name joins the tuple with newlines. Label does the same but puts the
						// measure's display caption in place of the measure entry when there are
						// several measures.
						tsc.Name = GetNameFromTuple(tsc.Tuple, measureFieldCount, null);
						tsc.Label = GetNameFromTuple(tsc.Tuple, measureFieldCount, label);
					}
					else
					{
						// Without column fields, names match the measure naming that
						// CreateNodeTuple and CalculateFields use.
						tsc.Name = sf.IsCalculated || this.summarization.KeepOriginalNameForAggregatedFields ? sf.FieldName : FilterUtility.GetAggregationLabel(sf.FieldName, sf.AggregationType, false);
						tsc.Label = label;
					}
				}
				else
				{
					tsc.Name = sf.FieldName + " Total";
					tsc.Label = NativeDataLayerLocalizeUtil.Localize("Total_" + DashboardEnumSerialization.WriteAggregationType(sf.AggregationType), label);
					tsc.IsTotalColumn = true;
				}

				DataColumn dc = new DataColumn(tsc, ((DoubleArrayBackedList)doubleLists[i]).GetBackingArray());
				dc.IsTotalColumn = tsc.IsTotalColumn;
				dataColumns.Add(dc);
			}
		}

		/// <summary>
		/// Evaluates calculated value fields over the finished table and writes each result into
		/// its own cell. Columns come in blocks of measureFieldCount after the dimension columns,
		/// one block per column leaf and total group. Returns false after reporting a
		/// dependency-ordering or parse error.
		/// </summary>
		private bool CalculateFields(IDataLayerContext dlContext, InMemoryDataTable table, DataLayerErrorBlock errorHandler)
		{
			// Prepare calculation evaluators
			List<object> dataColumns = table.DataColumns;
			List<Field> dataSpecFields = dataSpec.IsTransposed ? dataSpec.TransposedFields : dataSpec.Fields;
			int rowCount = table.RowCount;
			int columnCount = table.ColumnCount;

			PivotPostCalculator postCalc = new PivotPostCalculator(summarization, dataSpecFields, dataColumns, rowCount, table.HasTotalsRow);

			List<object> calculationEvaluators = new List<object>();
			// Gives the value field indexes in an order where each calculation comes after the
			// fields it depends on. Null means an error has already been reported.
			int[] fieldSortOrder = PivotPostCalculator.SortPostCalculatedFields(summarization.Values, errorHandler);
			if (fieldSortOrder == null)
			{
				// The errorHandler has already been invoked.
				return false;
			}
			int calculatedFieldCount = fieldSortOrder.Length;
			for (int i = 0; i < calculatedFieldCount; i++)
			{
				int fieldIndex = fieldSortOrder[i];
				SummarizationValueField vf = summarization.Values[fieldIndex];
				ExprParsedExpression parsedExpr = ExpressionParser.Parse(vf.Expression);
				if (parsedExpr.Error != null)
				{
					errorHandler(parsedExpr.Error);
					return false;
				}

				ExprEvaluator evaluator = new ExprEvaluator(new ExprEvaluationContext(postCalc, dlContext) { CalculatedFieldName = vf.IsCalculated || summarization.KeepOriginalNameForAggregatedFields ? vf.FieldName : FilterUtility.GetAggregationLabel(vf.FieldName, vf.AggregationType, false) }, parsedExpr.Nodes);
				calculationEvaluators.Add(evaluator);
			}

			List<object> unwrappedScopeRows = null;
			// Scratch list with one entry per outer row level, passed to GetLastScopeRow.
			if (rowFieldCount > 1)
			{
				unwrappedScopeRows = new List<object>();
				for (int i = 0; i < rowFieldCount - 1; ++i)
				{
					unwrappedScopeRows.Add(NativeDataLayerUtility.WrapNull(null));
				}
			}
			// Index of the last data row, so any row beyond it is the totals row. Example: 10 rows
			// with totals gives 8, and row 9 is the total.
			int totalRow = table.HasTotalsRow ? rowCount - 2 : rowCount - 1;
			// Steps one column block at a time. tableColumn is the block's first measure column,
			// and valueFieldIndex selects the cell within the block.
			for (int tableColumn = rowFieldCount; tableColumn < columnCount; tableColumn += this.measureFieldCount)
			{
				// At the first cell of each column, mark all expression evaluators as needing a reset.
				bool needsExprReset = true;
				// With at most one row field, the whole data area is a single scope. With more,
				// scopes are groups bounded by GetLastScopeRow.
				int lastScopeRow = rowFieldCount > 1 ? -1 : totalRow;
				for (int tableRow = 0; tableRow < rowCount; tableRow++)
				{
					bool isTotalCell = tableRow > totalRow;
					// Entering a new group moves lastScopeRow forward and treats the row as a
					// scope start, which resets evaluator state.
					if (rowFieldCount > 1 && tableRow > lastScopeRow)
					{
						lastScopeRow = EngineUtility.GetLastScopeRow(dataColumns, tableRow, rowFieldCount, totalRow, unwrappedScopeRows);
						isTotalCell = true;
					}
					for (int i = 0; i < calculatedFieldCount; ++i)
					{
						ExprEvaluator evaluator = (ExprEvaluator)NativeDataLayerUtility.UnwrapNull(calculationEvaluators[i]);
						if (evaluator != null)
						{
							int valueFieldIndex = fieldSortOrder[i];
							// The calculator needs the position before Evaluate, because
							// expressions read neighbouring cells through it.
							postCalc.SetCurrentPosition(tableRow, tableColumn, isTotalCell || needsExprReset, lastScopeRow);

							if (isTotalCell || needsExprReset)
							{
								evaluator.ResetEvaluationContextScope();
								needsExprReset = false;
							}

							object r = evaluator.Evaluate(true);
							// Replace the measure with the calculation result, in the appropriate cell.
							var numericValue = NativeDataLayerUtility.IsNumber(r) || NativeDataLayerUtility.IsBool(r);
							((DataColumn)dataColumns[tableColumn + valueFieldIndex]).values[tableRow] = numericValue ? NativeDataLayerUtility.ToDouble(r) : double.NaN;
						}
					}
				}
			}

			return true;
		}

		/// <summary>
		/// Builds colFieldCount + 1 captions: one per column level, filled from the leaf upwards
		/// through parents, and then the measure name. Example with Region and Product levels:
		/// ["East", "Widget", measure name]. Null values become "&lt;null&gt;".
		/// </summary>
		private List<string> CreateNodeTuple(IDataLayerContext context, int colFieldCount, PivotAxisNode node, SummarizationValueField valueField)
		{
			int effectiveNameCount = colFieldCount + 1;	// measure field is always presented in the tuple
			List<string> list = new List<string>();
			for (int i = 0; i < effectiveNameCount; i++)
			{
				list.Add("");
			}

			list[effectiveNameCount - 1] = valueField.IsCalculated || this.summarization.KeepOriginalNameForAggregatedFields ? valueField.FieldName : FilterUtility.GetAggregationLabel(valueField.FieldName, valueField.AggregationType, false);

			// Note: Fiscal Year is not reflected in the column captions.
			for (int i = colFieldCount - 1; i >= 0; i--)
			{
				SummarizationDimensionField sdf = summarization.Columns[i];
				object nodeValue = node == null ? null : node.Value;
				// Date values are formatted with the column's resolved formatting and aggregation
				// type rather than shown as raw DateTime.
				if (sdf is SummarizationDateField && nodeValue is DateTime)
				{
					FormattingSpec formatting = (FormattingSpec)NativeDataLayerUtility.UnwrapNull(colsFieldFormatting[i]);
					nodeValue = context.Formatting.FormatAggregatedDate((DateTime)nodeValue, colsFieldType[i], colsDateAggregation[i], EngineUtility.GetDateAggregationFormattingSpec(context, formatting, colsFieldType[i], colsDateAggregation[i]));
				}
				string s;
				if (nodeValue == null)
				{
					s = "<null>";
				}
				else if (NativeDataLayerUtility.IsNumber(nodeValue))
				{
					s = NativeDataLayerUtility.FormatDecimal(NativeDataLayerUtility.ToDouble(nodeValue), 0, 2);
				}
				else
				{
					s = nodeValue.ToString();
				}
				list[i] = s;
				node = node == null ? null : node.parent;
			}

			return list;
		}

		/// <summary>
		/// With a single measure the measure entry is dropped. Example with tuple [East, Widget,
		/// M]: one measure gives "East⏎Widget"; two measures with label L give "East⏎Widget⏎L", or
		/// "…⏎M" when the label is null.
		/// </summary>
		private string GetNameFromTuple(List<string> tuple, int measureFieldCount, string measureLabel)
		{
			StringBuilder builder = new StringBuilder();
			int lastIndex = measureFieldCount == 1 ? tuple.Count - 1 : tuple.Count;
			for (int i = 0; i < lastIndex; i++)
			{
				if (i > 0)
				{
					builder.Append(NativeDataLayerUtility.PlatformIndependentNewLine());
				}
				if (i == lastIndex - 1 && measureFieldCount > 1 && measureLabel != null)
				{
					builder.Append(measureLabel);
				}
				else
				{
					builder.Append(tuple[i]);
				}
			}

			return NativeDataLayerUtility.GetStringFromBuilder(builder);
		}

		/// <summary>
		/// Fills dimension columns from last to first while climbing from the leaf to its parents,
		/// so each row leaf writes one value per row level.
		/// </summary>
		private void AddDimensionValuesForNode(List<object> dimensionColumnLists, PivotAxisNode node)
		{
			for (int i = dimensionColumnLists.Count - 1; i >= 0; i--)
			{
				((ObjectArrayBackedList)dimensionColumnLists[i]).Add(node.Value == null ? NativeDataLayerUtility.WrapNull(null) : node.Value);
				node = node.parent;
			}
		}

		/// <summary>
		/// The first dimension column gets "Grand Total" and the rest get wrapped nulls. With no
		/// row fields nothing is added.
		/// </summary>
		private void AddDimensionValuesForTotalRow(List<object> dimensionColumnLists)
		{
			int lastIndex = dimensionColumnLists.Count;
			for (int i = 0; i < lastIndex; i++)
			{
				((ObjectArrayBackedList)dimensionColumnLists[i]).Add(i == 0 ? "Grand Total" : NativeDataLayerUtility.WrapNull(null));
			}
		}

		/// <summary>
		/// Descends one tree level per dimension, adding the row's value as a child or reusing an
		/// existing one. It stops early if AddChild returns null. A leaf gets the next id the first
		/// time it is reached, and the leaf is returned.
		/// </summary>
		private PivotAxisNode ProcessRow(PivotDataRow row, PivotAxisNode node, int levelCount, int[] mapping, int[] sortMapping, DashboardDateAggregationType[] dateAggregations, int[] dateFiscalYear, bool[] ascending)
		{
			for (int i = 0; i < levelCount; i++)
			{
				int index = mapping[i];
				object value = GetRowValueByType(row, index);
				if (value != null && value is DateTime)
				{
					// Dates are snapped to their aggregation period, taking the fiscal start month
					// into account, so rows in the same period share a node.
					value = NativeDateFilterUtility.AdjustAggregationDate((DateTime)value, dateAggregations[i], dateFiscalYear[i]);
				}
				if (sortMapping == null || sortMapping[i] == -1)
				{
					node = node.AddChild(value, null, schema[index].Type, schema[index].Type, ascending[i] ? DashboardSortingType.Asc : DashboardSortingType.Desc, i == levelCount - 1, false);
				}
				else
				{
					int sortIndex = sortMapping[i];
					object sortValue = GetRowValueByType(row, sortIndex);
					// With a sort field, its value travels with the node so that siblings are
					// ordered by it.
					node = node.AddChild(value, sortValue, schema[index].Type, schema[sortIndex].Type, ascending[i] ? DashboardSortingType.Asc : DashboardSortingType.Desc, i == levelCount - 1, true);
				}
				if (node == null)
				{
					break;
				}
			}

			// Set the ID of the node if its the last one in the path

			if (node != null && node.identifier < 0)
			{
				node.identifier = nextNodeId++;
			}

			return node;
		}

		/// <summary>
		/// Returns null for null cells, a boxed number for Number columns, and the raw object
		/// otherwise.
		/// </summary>
		private object GetRowValueByType(PivotDataRow row, int index)
		{
			DashboardDataType type = schema[index].Type;
			if (row.IsNull(index))
			{
				return null;
			}
			object result = null;
			switch (type)
			{
				case DashboardDataType.Number:
					result = NativeDataLayerUtility.ToObject(row.GetNumeric(index));
					break;
				case DashboardDataType.DateTime:
				case DashboardDataType.Date:
				case DashboardDataType.Time:
					result = row.GetObject(index);
					break;
				default:
					result = row.GetObject(index);
					break;
			}
			return result;
		}

		public PivotAxisNode GetRowsRoot()
		{
			return rowsRoot;
		}

		public PivotAxisNode GetColumnsRoot()
		{
			return columnsRoot;
		}

		/// <summary>
		/// Builds the text used in database total keys. DateTime is XML-serialized and numbers go
		/// through FormatDecimal, so keys must be built the same way on both sides.
		/// </summary>
		public static string ValueToString(object o)
		{
			if (o == null)
			{
				return "<null>";
			}
			if (o is DateTime)
			{
				return NativeDataLayerUtility.SerializeXmlDateTime((DateTime)o);
			}
			if (NativeDataLayerUtility.IsNumber(o))
			{
				return NativeDataLayerUtility.FormatDecimal(NativeDataLayerUtility.ToDouble(o), 0, 2);
			}
			return o.ToString();
		}

		/// <summary>
		/// Keeps the dimension columns and drops hidden measures' columns, plus total columns when
		/// asked. A value column's measure is (i - rowFieldCount) % count; example: 1 row field, 3
		/// values, column 5 → 1. When no columns remain, the table has zero rows and no totals row.
		/// </summary>
		private static InMemoryDataTable RemoveColumns(SummarizationSpec summarization, InMemoryDataTable table, bool hideTotalColumns)
		{
			List<object> columns = new List<object>();
			int colCount = table.ColumnCount;
			int rowFieldCount = summarization.Rows.Count;
			var values = summarization.Values;
			int sflCount = values.Count;
			for (int i = 0; i < colCount; i++)
			{
				var dc = table.GetDataColumn(i);
				if (!hideTotalColumns || !dc.IsTotalColumn)
				{
					if (i >= rowFieldCount)
					{
						int valueFieldIndex = (i - rowFieldCount) % sflCount;
						if (values[valueFieldIndex].IsHidden)
						{
							continue;
						}
					}
					columns.Add(dc);
				}
			}
			bool isEmpty = columns.Count == 0;
			return new InMemoryDataTable(columns, isEmpty ? 0 : table.RowCount, !isEmpty && table.HasTotalsRow, table.Truncated);
		}

		/// <summary>
		/// Key is the node's path below the root in bracketed form, e.g. "[East][Widget]". The root
		/// itself contributes nothing.
		/// </summary>
		private static string GetKeyForDbTotals(PivotAxisNode node)
		{
			List<object> list = new List<object>();
			PivotAxisNode crt = node;
			while (crt.parent != null)
			{
				list.Add(ValueToString(crt.Value));
				crt = crt.parent;
			}

			int size = list.Count;
			StringBuilder builder = new StringBuilder();
			for (int i = size - 1; i >= 0; i--)
			{
				builder.Append("[");
				builder.Append((string)list[i]);
				builder.Append("]");
			}

			return NativeDataLayerUtility.GetStringFromBuilder(builder);
		}

		/// <summary>
		/// Returns null when the database has no totals for this path.
		/// </summary>
		private List<object> GetValueListFromDbTotals(PivotAxisNode node, Dictionary<string, object> totalResult)
		{
			string key = GetKeyForDbTotals(node);
			if (!totalResult.ContainsKey(key))
			{
				return null;
			}

			return (List<object>)totalResult[key];
		}

		/// <summary>
		/// Like LoadDataForRows, but reads per-row totals from the database dictionary by path key,
		/// writing NaN for missing rows, calculated fields or disabled totals, and then resets the
		/// iterator.
		/// </summary>
		private void LoadTotalDataForRows(PivotAxisIterator rowIterator, List<object> doubleLists, int aggCount, int[] valueMapping, Dictionary<string, object> totalColumn)
		{
			while (rowIterator.MoveNext())
			{
				string key = GetKeyForDbTotals(rowIterator.CurrentNode());
				List<object> values = totalColumn.ContainsKey(key) ? (List<object>)totalColumn[key] : null;
				for (int i = 0; i < aggCount; i++)
				{
					int index = valueMapping[i];
					double d = values == null || index < 0 || !measureGrandTotalEnabled[index] ? double.NaN : NativeDataLayerUtility.ToDouble(values[index]);
					((DoubleArrayBackedList)doubleLists[i]).Add(d);
				}
			}

			rowIterator.Reset();
		}
	}
}
