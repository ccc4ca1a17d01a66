/*
 * Turns a dataset into a pivot table result for a summarization spec. Transform first moves an
 * in-memory dataset into a database-backed one. It then asks the dataset's query generator for
 * summarization queries, or for a plain filter query when the request aggregates in memory.
 * RunSummarizationQueries runs the main query and chains the row, column and grand-total-cell
 * queries, collecting their results in PivotTableDbResults. That outcome is either built into a
 * pivot table by PivotTableBuilder or read directly as a table, and CreateResultDataset rewrites
 * date row labels into formatted cells before wrapping everything in an InMemoryDataset.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.AdHoc;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Pivot;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Services.Location;
using Infragistics.ReportPlus.DataLayer.Util;

namespace Infragistics.ReportPlus.DataLayer.Engine.Transformations
{
	public class PivotTableTransformation : IDatasetTransformation
	{
		/// <summary>
		/// One builder per transformation instance; it is configured and then used inside each
		/// Transform call.
		/// </summary>
		private PivotTableBuilder builder;

		public List<Field> Filters { get; set; }

		public List<Field> RequiredFields { get; set; }

		public PivotTableTransformation()
		{
			builder = new PivotTableBuilder();
		}

		public string TransformationName
		{
			get { return "PivotTableTransformation"; }
		}

		public List<object> NonAggregatableMeasures { get; set; }

		public TaskHandle Transform(IDataLayerContext context, TabularDataServiceRequest request, TransformDataset transformDataset,
			DataLayerTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// get dataset and query generator
			IDbDataset dbDataset = null;
			// An in-memory dataset is first copied into a new non-aggregating, non-optimized
			// loader, and Transform is re-entered with the loader's dataset in place. The empty
			// TaskHandle is returned at once; the result arrives only through handler.
			if (transformDataset.Dataset.IsMemoryDataset())
			{
				IDataLoader dbLoader = context.Dataset.GetNewDataLoader(aggregate: false, optimized: false, userContext: request.RequestContext.UserContext);
				((IInMemoryDataset) transformDataset.Dataset).CopyToLoader(context, request.RequestContext, dbLoader, success: delegate
				{
					transformDataset.Dataset = dbLoader.GetDataset();
					Transform(context, request, transformDataset, handler, errorHandler);
				}, error: errorHandler);
				return new TaskHandle();
			}
			else
			{
				dbDataset = (IDbDataset) transformDataset.Dataset;
			}

			IQueryGenerator queryGenerator = dbDataset.GetQueryGenerator();
			SummarizationSpec summarization = request.DataSpec.SummarizationSpec;

			// Only matters when the spec has column dimensions; with no columns, sorting or
			// filtering on values leaves this false.
			bool hasFilteringOrSortingInSummarization = false;
			if (summarization.Columns.Count > 0)
			{
				if (summarization.HasSortingInValues() || summarization.HasFilteringInValues())
				{
					hasFilteringOrSortingInSummarization = true;
				}
			}

			// generate query(ies)
			SummarizationQueries queries = request.AggregateInMemory ? null 
				: queryGenerator.GenerateSummarizationQueries(request.RequestContext, request.DataSpec, Filters, hasFilteringOrSortingInSummarization, context);

			// A query generation error stops the transformation here and is reported through
			// errorHandler.
			if (queries != null && queries.Error != null)
			{
				errorHandler(queries.Error);
				return new TaskHandle();
			}

			// if there's no summarization query, filter in memory
			IQuery singleQuery = null;
			bool alreadyAggregated;
			bool needsMemoryBuilding;
			// With no summarization queries, only RequiredFields are fetched with Filters applied,
			// and the builder aggregates the raw rows itself.
			if (queries == null)
			{
				// no summarization query, do everything in-memory
				alreadyAggregated = false;
				needsMemoryBuilding = true;
				singleQuery = queryGenerator.GenerateFiltersQuery(RequiredFields, Filters, context, request.RequestContext);
			}
			else
			{
				// the result is already aggregated
				alreadyAggregated = true;
				List<Field> fieldsSource = request.DataSpec.IsTransposed ? request.DataSpec.TransposedFields : request.DataSpec.Fields;
				bool hasDescendingSorting = HasDescendingSorting(fieldsSource, summarization.Rows);
				// Query output is used as is only when none of these hold: missing post filters,
				// column dimensions, a descending row sort, visible grand totals, post-calculated
				// fields or hidden value fields. Any one of them routes the result through
				// PivotTableBuilder.
				needsMemoryBuilding = queries.PostFiltersMissing || summarization.Columns.Count > 0 || hasDescendingSorting
					|| HasGrandTotals(summarization) || DashboardModelUtils.HasPostCalculatedFields(summarization) || DashboardModelUtils.HasHiddenValueFields(summarization.Values);
			}

			RunSummarizationQueries(context, request.RequestContext, summarization, dbDataset, queries, singleQuery, result: delegate (object result)
			{
				PivotTableDbResults pivotTableDbResults = (PivotTableDbResults) result;

				// bring the response to the UI
				IDataset datasetAfterQuery = pivotTableDbResults.Dataset;

				if (needsMemoryBuilding)
				{
					// Configure receives the query result's schema and whether it is already
					// aggregated; if it returns false, neither BuildPivotTable nor handler is
					// called from here.
					if (builder.Configure(context, request.RequestContext.UserContext, request.DataSpec, DatasetMetadata.GetSchemaFromDatasetFields(datasetAfterQuery.GetMetadata().Fields), alreadyAggregated,
						NonAggregatableMeasures, errorHandler))
					{
						// convert in-memory filter output into a pivot table
						builder.BuildPivotTable(context, request.RequestContext, pivotTableDbResults, delegate(InMemoryDataTable dataTable)
						{
							transformDataset.Dataset = CreateResultDataset(context, request.DataSpec, dataTable);

							// done
							handler(transformDataset);
						}, errorHandler);
					}
				}
				else
				{
					int numberOfColumns = datasetAfterQuery.GetMetadata().Fields.Count;

					// The row limit comes from the cell budget. Example: MaxCells 500 doubles to
					// 1000 and, with 4 columns, maxRows is 250. An unset MaxCells unwraps to 0 and
					// gives 0 rows, as does a result with no columns.
					int maxRows;
					if (numberOfColumns == 0)
						maxRows = 0;
					else
					{
						int maxCells = NativeDataLayerUtility.UnwrapInt(request.MaxCells, 0);
						maxCells *= 2; // to cover for cases in which the caller has not adjusted the MaxCells before in request (time series visual)

						maxRows = maxCells / numberOfColumns;
					}

					datasetAfterQuery.GetTabularData(context, request.RequestContext, maxRows, delegate(InMemoryDataTable dataTable)
					{
						transformDataset.Dataset = CreateResultDataset(context, request.DataSpec, dataTable);

						// done
						handler(transformDataset);
					}, errorHandler);
				}

			}, errorHandler: errorHandler);

			return new TaskHandle();
		}

		/// <summary>
		/// True when any row dimension matches, by name, a field sorted descending; row dimensions
		/// with no matching field are skipped.
		/// </summary>
		private bool HasDescendingSorting(List<Field> fields, List<SummarizationDimensionField> summFields)
		{
			foreach (SummarizationDimensionField summField in summFields)
			{
				Field field = DashboardModelUtils.GetField(fields, summField.FieldName);
				if (field != null && field.Sorting == DashboardSortingType.Desc)
				{
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// Grand totals count as present unless both the column total and the row total are hidden.
		/// </summary>
		private bool HasGrandTotals(SummarizationSpec summarization)
		{
			return !summarization.HideGrandTotalCol || !summarization.HideGrandTotalRow;
		}

		/// <summary>
		/// Only row dimensions that are SummarizationDateField over a Date, DateTime or Time field
		/// are rewritten. Their column's cells become HierarchyCell objects carrying the raw label
		/// as Value and a formatted string as FormattedValue, UniqueName and Caption. The column's
		/// labels array is left as it was.
		/// </summary>
		private IDataset CreateResultDataset(IDataLayerContext context, TabularDataSpec dataSpec, InMemoryDataTable table)
		{
			int rows = table.RowCount;

			IFormattingService format = context.Formatting;

			// special adjustments - adapt the date values from what the db returned (DateTimes) to fiscal year formatted strings
			SummarizationSpec summ = dataSpec.SummarizationSpec;
			List<Field> fields = dataSpec.IsTransposed ? dataSpec.TransposedFields : dataSpec.Fields;
			if (!DashboardModelUtils.IsEmptySummarizationFieldsArray(summ.Rows))
			{
				int adhocFieldCount = DashboardModelUtils.GetAdhocFieldCount(summ);
				bool hasMultipleAdhocFields = adhocFieldCount > 1; // global adhoc group is not counted, as it does not define a column

				// go through the DB columns only
				int firstResultField = (hasMultipleAdhocFields ? adhocFieldCount : 0);
				for (int i = firstResultField, l = summ.Rows.Count; i < l; i++)
				{
					SummarizationDimensionField sf = summ.Rows[i];

					// find the type of field, it tells if it is a date
					Field f = DashboardModelUtils.GetField(fields, sf.FieldName);
					DashboardDataType dataType = f.FieldType;

					if (sf is SummarizationDateField)
					{
						// date field, look at the settings
						if (dataType == DashboardDataType.Date || dataType == DashboardDataType.DateTime ||
						    dataType == DashboardDataType.Time)
						{
							SummarizationDateField sdf = (SummarizationDateField) sf;
							DashboardDateAggregationType dateAggregationType = sdf.DateAggregationType;

							// Maps a row dimension to a table column. Example: with 3 ad hoc
							// fields, row dimension 3 reads column 1; with one or none, the
							// indexes match.
							int columnIdx = hasMultipleAdhocFields ? (i - adhocFieldCount + 1) : i;
							DataColumn column = table.GetDataColumn(columnIdx);

							object[] labels = column.labels;
							ObjectArrayBackedList formattedLabels = new ObjectArrayBackedList();
							for (int j = 0; j < rows; j++)
							{
								object label = labels[j];
								HierarchyCell newLabelCell = new HierarchyCell();

								if (label is DateTime)
								{
									DateTime dtValue = (DateTime) label;

									// Fiscal formatting applies only when the field has a valid
									// fiscal start month and the aggregation is Calendar, Quarter
									// or Semester; every other case uses FormatAggregatedDate with
									// the field's formatting spec.
									if (FilterUtility.FieldHasValidFiscalYearStartMonth(f) &&
										(dateAggregationType == DashboardDateAggregationType.Calendar ||
										dateAggregationType == DashboardDateAggregationType.Quarter ||
										dateAggregationType == DashboardDateAggregationType.Semester))
									{
										int fiscalMonth = ((DateTimeFieldSettings) f.Settings).DateFiscalYearStartMonth;
										// The fiscal year, semester and quarter are all computed
										// from the date and the field's start month, and the
										// formatter gets the year plus the period number.
										int fiscalYear = NativeExprUtility.GetFiscalYear(dtValue, fiscalMonth);
										if (dateAggregationType == DashboardDateAggregationType.Calendar)
										{
											newLabelCell.FormattedValue = format.FormatFiscalYear(fiscalYear);
										}
										else if (dateAggregationType == DashboardDateAggregationType.Semester)
										{
											int fiscalSemester = NativeExprUtility.GetFiscalSemester(dtValue, fiscalMonth);
											newLabelCell.FormattedValue =
												format.FormatFiscalSemester(fiscalYear, fiscalSemester);
										}
										else if (dateAggregationType == DashboardDateAggregationType.Quarter)
										{
											int as_month = NativeExprUtility.GetFiscalQuarter(dtValue, fiscalMonth);
											newLabelCell.FormattedValue =
												format.FormatFiscalQuarter(fiscalYear, as_month);
										}
									}
									else
									{
										newLabelCell.FormattedValue = format.FormatAggregatedDate(dtValue, f.FieldType, dateAggregationType,
											EngineUtility.GetDateAggregationFormattingSpec(context, sdf.DateFormatting, f.FieldType, dateAggregationType));
									}
								}
								else
								{
									// A label that is not a DateTime keeps its value; a null label
									// shows as an empty string.
									newLabelCell.FormattedValue = NativeDataLayerUtility.IsNull(label) ? "" : label.ToString();
								}

								newLabelCell.Value = label;

								// Initially unique name and caption are initially the same.
								newLabelCell.UniqueName = newLabelCell.FormattedValue;
								newLabelCell.Caption = newLabelCell.FormattedValue;

								// mandatory metadata
								newLabelCell.HierarchyUniqueName = "_date";
								// Every rewritten cell gets the fixed hierarchy name "_date" and a
								// level name chosen by the aggregation type.
								newLabelCell.LevelUniqueName = AdHocUtility.GetDateLevelUniqueName(dateAggregationType);

								formattedLabels.Add(newLabelCell);
							}

							// set the list of cell (actually object)
							column.cells = formattedLabels.GetBackingArray();
						}
					}
				}
			}

			// The row count and HasTotalsRow are carried over from the table unchanged.
			return new InMemoryDataset(table.DataColumns, table.RowCount, table.HasTotalsRow, context);
		}

		/// <summary>
		/// Runs singleQuery when queries is null and returns only its dataset. Otherwise it runs
		/// the summarization query, copies the totals that came with it and continues with the
		/// total queries.
		/// </summary>
		private static void RunSummarizationQueries(IDataLayerContext context, IDataLayerRequestContext requestContext, SummarizationSpec summarization,
			IDbDataset dbDataset, SummarizationQueries queries, IQuery singleQuery, DataLayerObjectSuccessBlock result, DataLayerErrorBlock errorHandler)
		{
			IQuery mainDataQuery = queries == null ? singleQuery : queries.SummarizationQuery;

			dbDataset.RunQuery(context, requestContext, mainDataQuery, success: delegate(object ds)
			{
				PivotTableDbResults pivotTableDbResults = new PivotTableDbResults();
				TransformDataset transformDataset = (TransformDataset) ds;
				pivotTableDbResults.Dataset = transformDataset.Dataset;

				if (queries == null)
				{
					result(pivotTableDbResults);
					return;
				}

				// grand totals came with the main query, pass them along
				pivotTableDbResults.CopyTotals(transformDataset.TotalResults);

				RunTotalQueries(context, requestContext, summarization, dbDataset, queries.TotalRowQuery, queries.TotalColumnQuery, queries.GrandTotalCellsQuery, pivotTableDbResults,
					result, errorHandler);
			}, errorHandler: errorHandler);
		}

		/// <summary>
		/// Runs at most one query per call and recurses with that query set to null, so the order
		/// is total row, then total column, then grand total cells. result fires once, after the
		/// last query present, or at once if all three are null. Any failure goes to errorHandler
		/// and ends the chain.
		/// </summary>
		private static void RunTotalQueries(IDataLayerContext context, IDataLayerRequestContext requestContext, SummarizationSpec summarization, IDbDataset dbDataset, IQuery totalRowQuery, IQuery totalColQuery, IQuery totalCellsQuery,
			PivotTableDbResults results, DataLayerObjectSuccessBlock result, DataLayerErrorBlock errorHandler)
		{
			if (totalRowQuery != null)
			{
				// execute totals row query
				dbDataset.RunQuery(context, requestContext, totalRowQuery, success: delegate(object ds)
				{
					IDataset dataset = ((TransformDataset) ds).Dataset;
					// Total row keys use as many leading columns as there are column dimensions;
					// total column keys, below, use the row dimension count.
					LoadTotalDictionary(context, requestContext, dataset, summarization.Columns.Count, success: delegate(object totalDictionaryObject)
					{
						results.TotalRowResult = (Dictionary<string, object>) totalDictionaryObject;
						RunTotalQueries(context, requestContext, summarization, dbDataset, null, totalColQuery, totalCellsQuery, results, result, errorHandler);
					}, errorHandler: errorHandler);
				}, errorHandler: errorHandler);
			}
			else if (totalColQuery != null)
			{
				// execute totals col query
				dbDataset.RunQuery(context, requestContext, totalColQuery, success: delegate(object ds)
				{
					IDataset dataset = ((TransformDataset) ds).Dataset;
					LoadTotalDictionary(context, requestContext, dataset, summarization.Rows.Count, success: delegate(object totalDictionaryObject)
					{
						results.TotalColumnResult = (Dictionary<string, object>) totalDictionaryObject;
						RunTotalQueries(context, requestContext, summarization, dbDataset, null, null, totalCellsQuery, results, result, errorHandler);
					}, errorHandler: errorHandler);
				}, errorHandler: errorHandler);
			}
			else if (totalCellsQuery != null)
			{
				// execute total cell query
				dbDataset.RunQuery(context, requestContext, totalCellsQuery, success: delegate(object ds)
				{
					IDataset dataset = ((TransformDataset) ds).Dataset;
					LoadTotalList(context, requestContext, dataset, success: delegate(object totalCellsObject)
					{
						results.GrandTotalCellsResult = (List<object>) totalCellsObject;

						// done
						result(results);
					}, errorHandler: errorHandler);
				}, errorHandler: errorHandler);
			}
			else
			{
				// ready
				result(results);
			}
		}

		/// <summary>
		/// Reads the dataset as a table, passing 0 for the row limit, and maps it into the keyed
		/// totals dictionary.
		/// </summary>
		private static void LoadTotalDictionary(IDataLayerContext context, IDataLayerRequestContext requestContext, IDataset dataset, int dimensionCount, DataLayerObjectSuccessBlock success, DataLayerErrorBlock errorHandler)
		{
			dataset.GetTabularData(context, requestContext, 0, delegate(InMemoryDataTable totalRowTable)
			{
				// done
				success(BuildDictionary(totalRowTable, dimensionCount));

			}, errorHandler);
		}

		private static void LoadTotalList(IDataLayerContext context, IDataLayerRequestContext requestContext, IDataset dataset, DataLayerObjectSuccessBlock success, DataLayerErrorBlock errorHandler)
		{
			dataset.GetTabularData(context, requestContext, 0, delegate(InMemoryDataTable table)
			{
				// done
				success(BuildTotalCells(table));

			}, errorHandler);
		}

		/// <summary>
		/// Each row becomes one entry. The key joins the first dimensionCount column values, each
		/// wrapped in square brackets; for example, two values whose text forms are A and B give
		/// "[A][B]". The value is a list of that row's numbers from the remaining columns. A later
		/// row with the same key replaces the earlier one.
		/// </summary>
		private static Dictionary<string, object> BuildDictionary(InMemoryDataTable table, int dimensionCount)
		{
			Dictionary < string, object > totals = new Dictionary<string,object>();

			// n cols for dimensions + n cols for values (number of cells in the totals row/col)
			int rowCount = table.RowCount;
			int cols = table.ColumnCount - dimensionCount;

			for (int i = 0; i < rowCount; i++)
			{
				System.Text.StringBuilder keyBuilder = new System.Text.StringBuilder();
				for (int j = 0; j < dimensionCount; j++) // dimensions
				{
					keyBuilder.Append("[");
					keyBuilder.Append(ValueToString((DataColumn) table.DataColumns[j], i));
					keyBuilder.Append("]");
				}

				List<object> values = new List<object>();
				for (int j = 0; j < cols; j++) // just the measures, without the dimension columns
				{
					DataColumn column = (DataColumn) table.DataColumns[dimensionCount + j];
					double value = column.values[i];
					values.Add(value);
				}

				totals[NativeDataLayerUtility.GetStringFromBuilder(keyBuilder)] = values;
			}

			return totals;
		}

		/// <summary>
		/// Takes the first row only, one value per column; an empty table yields null rather than
		/// an empty list.
		/// </summary>
		private static List<object> BuildTotalCells(InMemoryDataTable table)
		{
			// n cols only with the totals for each cells
			int rows = table.RowCount;
			if (rows == 0)
				return null;

			List<object> totals = new List<object>();
			for (int j = 0, cols = table.ColumnCount; j < cols; j++) // just the measures, without the dimension columns
			{
				DataColumn column = (DataColumn) table.GetDataColumn(j);

				totals.Add(column.values[0]);
			}

			return totals;
		}

		/// <summary>
		/// Numeric columns, those with a values array, are formatted with FormatDecimal; other
		/// columns fall back to PivotTableBuilder.ValueToString on the row's label.
		/// </summary>
		private static string ValueToString(DataColumn column, int row)
		{
			if (column.values != null)
			{
				return NativeDataLayerUtility.FormatDecimal(column.values[row], 0, 2);
			}

			return PivotTableBuilder.ValueToString(column.labels[row]);
		}
	}
}
