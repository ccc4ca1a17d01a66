/*
 * Builds placeholder query objects that only hold a widget's data spec, filters and flags, and run
 * nothing themselves. Only filter queries and summarization queries are produced; the
 * distinct-values, dataset, CQL and raw-data generators throw NotSupportedException. For
 * summarization, the main query is paired with up to three total queries, each built on a copy of
 * the data spec whose summarization spec is cut down to the values plus at most one grouping axis.
 * Both placeholder types throw when asked for their result fields.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api.Dataset;
using Infragistics.ReportPlus.DataLayer.Api.Providers;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Aggregation;
using Infragistics.ReportPlus.DataLayer.Providers.Composite.Cql;
using Infragistics.Reveal.DataLayer;
using Infragistics.Reveal.Core.Query;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.E2Adapter {
  internal class Engine2AdapterQueryGenerator : IQueryGenerator {
    public IQuery GenerateDistinctValuesQuery(string fieldName, DashboardDataType fieldType, List<string> additionalSelectedFields, bool keepOriginalOrdering, int? maxRows, List<Field> filters, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext, DataLayerErrorBlock errorHandler) {
      throw new NotSupportedException();
    }

    public IQuery GenerateFiltersQuery(List<Field> selectedFields, List<Field> filters, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext) {
      return new DummyFiltersQuery(selectedFields, filters);
    }

    public IQuery GenerateQuery(IDataLayerContext context, DatasetQuery query, DataLayerErrorBlock errorHandler) {
      throw new NotSupportedException();
    }

    public IQuery GenerateQuery(IDataLayerContext context, CqlSelectStatementNode cqlStatement, DataLayerErrorBlock errorHandler) {
      throw new NotSupportedException();
    }

    public IQuery GenerateRawDataQuery(int maxRows, bool includeRowId, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext) {
      throw new NotSupportedException();
    }

    public SummarizationQueries GenerateSummarizationQueries(WidgetContext requestContext, TabularDataSpec dataSpec, List<Field> filters, bool forceTotalColumn, IDataLayerContext dataLayerContext) {
      SummarizationSpec spec = dataSpec.SummarizationSpec;
      // When the spec sorts by a field, no queries are built and the caller gets null instead of a
      // SummarizationQueries.
      if (spec.IsSortByFieldUsed()) {
        return null;
      }
      DummyQuery mainQuery = new DummyQuery(dataSpec, filters, forceTotalColumn);
      SummarizationQueries queries = new SummarizationQueries();
      queries.SummarizationQuery = mainQuery;
      // With no value fields, only the main query is set and no total queries are made.
      if (spec.Values.Count > 0) {
        // Example: with 2 row fields, 1 column field, 3 values and no totals hidden, both flags
        // are true, so all three total queries below are built.
        bool calculateGT = !spec.HideGrandTotalRow && spec.Rows.Count > 0;
        bool calculateGTCol = !spec.HideGrandTotalCol && spec.Columns.Count > 0;
        if (calculateGT) {
          // Values with no rows or columns aggregate over all filtered data, which gives the grand
          // total cells.
          SummarizationSpec grandTotalSpec = new SummarizationSpec();
          grandTotalSpec.Values.AddRange(spec.Values);
          TabularDataSpec dataSpec2 = new TabularDataSpec(dataSpec);
          dataSpec2.SummarizationSpec = grandTotalSpec;
          queries.GrandTotalCellsQuery = new DummyQuery(dataSpec2, filters, forceTotalColumn: false);
          // The total row query is built only when both the grand total row and the grand total
          // column are needed.
          if (calculateGTCol) {
            SummarizationSpec grandTotalColSpec = new SummarizationSpec();
            grandTotalColSpec.Values.AddRange(spec.Values);
            // Putting the column fields into Rows groups the values by column, which gives one
            // total per column.
            grandTotalColSpec.Rows.AddRange(spec.Columns);
            TabularDataSpec dataSpec3 = new TabularDataSpec(dataSpec);
            dataSpec3.SummarizationSpec = grandTotalColSpec;
            queries.TotalRowQuery = new DummyQuery(dataSpec3, filters, forceTotalColumn: false);
          }
        }
        // This check does not depend on calculateGT, so the total column query can exist without
        // the grand total cells query.
        if (calculateGTCol) {
          SummarizationSpec grandTotalColSpec = new SummarizationSpec();
          grandTotalColSpec.Values.AddRange(spec.Values);
          grandTotalColSpec.Rows.AddRange(spec.Rows);
          TabularDataSpec dataSpec2 = new TabularDataSpec(dataSpec);
          dataSpec2.SummarizationSpec = grandTotalColSpec;
          queries.TotalColumnQuery = new DummyQuery(dataSpec2, filters, forceTotalColumn: false);
        }
      }
      // The flag is set in addition to any queries above; these placeholder queries do not apply
      // the value filters themselves.
      if (spec.HasFilteringInValues()) {
        queries.PostFiltersMissing = true;
      }
      return queries;
    }
  }

  /// <summary>
  /// Holds the spec, the filters and the total-column flag given by the generator, unchanged, for
  /// whoever runs the query.
  /// </summary>
  internal class DummyQuery : IQuery {
    public DummyQuery(TabularDataSpec dataSpec, List<Field> filters, bool forceTotalColumn) {
      DataSpec = dataSpec;
      Filters = filters;
      ForceTotalColumn = forceTotalColumn;
    }

    public List<DatasetField> ResultFields => throw new NotSupportedException();

    public TabularDataSpec DataSpec { get; private set; }
    public List<Field> Filters { get; private set; }
    public bool ForceTotalColumn { get; private set; }
  }

  /// <summary>
  /// Holds the selected fields and filters passed to GenerateFiltersQuery.
  /// </summary>
  internal class DummyFiltersQuery : IQuery {
    public List<Field> Filters { get; private set; }
    public List<Field> SelectedFields { get; private set; }
    public DummyFiltersQuery(List<Field> selectedFields, List<Field> filters) {
      SelectedFields = selectedFields;
      Filters = filters;
    }

    public List<DatasetField> ResultFields => throw new NotSupportedException();
  }
}
