/*
 * Turns a dashboard request into SQL text: a table expression, a list of fields carrying filters
 * and sort orders, and an optional summarization spec with rows, columns and aggregated values.
 * Process runs once and fills shared clause lists for the selection, WHERE, GROUP BY and ORDER BY,
 * plus post-aggregation WHERE and ORDER BY lists. BuildQuery, GetPagedQuery, the distinct-values
 * query and the total queries then assemble SQL from those lists. Filters become WHERE terms, and
 * summarization replaces the selection with grouped columns and aggregate expressions. Filters on
 * aggregated values push the grouped query into a derived table or a WITH table so that their
 * conditions apply to its result. Result field ids, labels and types are gathered alongside the
 * SELECT list for GetResultMetadata, and protected virtual hooks and flags let a derived class
 * change delimiting, literals, row limits, null ordering and the strftime-based date bucketing.
 */
using System;
using System.Text;
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
    /// <summary>
    /// Each instance holds mutable clause lists for one request. Process fills them in place, and
    /// the summarization step temporarily redirects table and whereClauses while it handles value
    /// filters.
    /// </summary>
    public class SqlBaseQueryBuilder
    {
        /// <summary>
        /// Passed on to FilterUtility when date filter ranges are computed, and handed to
        /// BuildDateAggregationExpression.
        /// </summary>
        protected readonly IDataLayerContext dataLayerContext;
        protected readonly IDataLayerRequestContext requestContext;

        /// <summary>
        /// Shared by all instances and used to report summarized fields missing from the metadata,
        /// non-date fields sent to date bucketing, and unknown date aggregations.
        /// </summary>
        protected static readonly ILogger logger = LoggerFactory.Instance.GetLogger("SqlBaseQueryBuilder");

        /// <summary>
        /// Table expression written after FROM in the main query and in the AVG, MIN/MAX and
        /// top/bottom subqueries. ProcessSummarization points it at a nested query while it handles
        /// value filters, then restores it.
        /// </summary>
        protected string table;
        /// <summary>
        /// When set, a row limit is written as a trailing LIMIT n; otherwise it is written as TOP n
        /// right after SELECT.
        /// </summary>
        protected bool useAnsiSqlLimit;
        /// <summary>
        /// Set to true by the constructor. When false, no TOP or LIMIT is written; ProcessQuery
        /// receives the finished text and the row count instead.
        /// </summary>
        protected bool limitInQuery;
        /// <summary>
        /// Chooses WITH-named tables (_rp_main_table, _rp_post_table) over parenthesized derived
        /// tables whenever a query has to be nested.
        /// </summary>
        protected bool useWithForNestedSelects;
        /// <summary>
        /// Produces the quoted date, date-time and time literals used by the Serialize*Value
        /// methods.
        /// </summary>
        protected NativeSqlBaseDateTimeFormatter dateTimeFormatter;
        /// <summary>
        /// Wraps the top-items subquery as SELECT * FROM (...) SUBQUERY inside the IN list.
        /// </summary>
        protected bool shouldNestSubquery;
        /// <summary>
        /// Appends the word SUBQUERY after a parenthesized derived table, as its alias.
        /// </summary>
        protected bool shouldAppendSubquery;
        /// <summary>
        /// Selects a CASE WHEN col = '' THEN NULL form instead of nullif(col, '') when empty
        /// strings must count as null.
        /// </summary>
        protected bool nullIfIsUnavailable;
        /// <summary>
        /// When set, string rules compare the raw column, without LOWER. The filter value is still
        /// lowered in C# either way.
        /// </summary>
        protected bool assumeCaseInsensitiveStringCompare;
        /// <summary>
        /// When set, BuildQuery writes no SELECT list and the text starts at FROM.
        /// </summary>
        protected bool projectionNotSupported;
        /// <summary>
        /// Suppresses ORDER BY terms for summarization dimensions, both in the main summarized
        /// query and in the total queries.
        /// </summary>
        protected bool skipOrderByForSummarization;
        /// <summary>
        /// When set, AddOrderByClause adds no null-placement handling even when the caller asks for
        /// it.
        /// </summary>
        protected bool assumeNullsFirstSorting;
        /// <summary>
        /// Aggregates and date buckets are aliased by field name or aggregation label instead of
        /// the _rp_aggvalue_N and _rp_agg_ forms.
        /// </summary>
        protected bool aggregationAliasIsActualFieldName;
        /// <summary>
        /// Date buckets are grouped by their 1-based SELECT position, and that position string is
        /// returned to callers in place of the alias.
        /// </summary>
        protected bool usePositionAlias;

        /// <summary>
        /// The caller's model fields. They drive selection, ordering and WHERE terms, and are
        /// searched by name for the sort order and date settings of summarized fields. May be null.
        /// </summary>
        private List<Field> filters;
        private SummarizationSpec summarizationSpec;
        private string mainTableName, mainTableDefinition;
        /// <summary>
        /// SQL fragments stored as object and cast back to String in AppendClause. postWhereClauses
        /// and postOrderByClauses stay null until summarization needs them, and BuildQuery treats
        /// null differently from empty.
        /// </summary>
        private List<object> selectedFieldNames, whereClauses, orderByClauses, groupByClauses, postWhereClauses, postOrderByClauses;
        /// <summary>
        /// Column metadata of the source table. When null, explicit column listing and result
        /// tracking are skipped, but summarization and the total queries dereference it
        /// unconditionally.
        /// </summary>
        private DatasetMetadata tableMetadata;
        /// <summary>
        /// Parallel lists describing the output columns, where the same index means the same
        /// column. AddSelectedField, ProcessSummarization and ProcessDateAggregationField append to
        /// all three together.
        /// </summary>
        private List<object> resultFieldIds, resultFieldLabels, resultFieldTypes;
        /// <summary>
        /// Maps each delimited date-bucket alias to its bucketing expression. Callers use it to
        /// order by the expression itself when aliases can't be used.
        /// </summary>
        private CPDictionary definedAliases;
        /// <summary>
        /// Makes Process run only once per instance.
        /// </summary>
        private bool processed;

        /// <summary>
        /// When true, filter fields marked hidden are still added to the SELECT list.
        /// </summary>
        public bool IgnoreFieldHiding { get; set; }
        /// <summary>
        /// Only consulted when no field names were selected. It makes BuildQuery write * instead of
        /// listing every metadata column.
        /// </summary>
        public bool SelectAllFields { get; set; }

        /// <summary>
        /// When non-empty, these fields alone form the SELECT list and filter fields are no longer
        /// added to it. It must be set before the first call to Process.
        /// </summary>
        public List<Field> SelectedFields { get; set; }

        /// <summary>
        /// Set instead of throwing when a summarized field is missing from tableMetadata. The field
        /// is skipped and building continues, so only the last such error is kept.
        /// </summary>
        public ReportPlusError LastError { get; private set; }

        /// <summary>
        /// Builds an unsummarized builder with no metadata. Result metadata then falls back to
        /// null, and BuildQuery writes * when no fields are selected.
        /// </summary>
        public SqlBaseQueryBuilder(String tableName, List<Field> filtersList, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
              : this(tableName, filtersList, dataLayerContext, requestContext, null, null)
        {
        }

        /// <summary>
        /// Only stores arguments and creates empty lists; no SQL is produced until a query method
        /// calls Process.
        /// </summary>
        public SqlBaseQueryBuilder(String tableName, List<Field> filtersList, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext,
              SummarizationSpec summarization, DatasetMetadata metadata)
        {
            this.dataLayerContext = dataLayerContext;
            this.requestContext = requestContext;
            table = tableName;
            filters = filtersList;
            summarizationSpec = summarization;
            tableMetadata = metadata;

            SelectAllFields = false;
            IgnoreFieldHiding = false;
            selectedFieldNames = new List<object>();
            whereClauses = new List<object>();
            orderByClauses = new List<object>();
            groupByClauses = new List<object>();
            resultFieldIds = new List<object>();
            resultFieldLabels = new List<object>();
            resultFieldTypes = new List<object>();
            // Limits go into the SQL text by default; a derived class can clear this and take over
            // limiting in ProcessQuery.
            limitInQuery = true;
            dateTimeFormatter = new NativeSqlBaseDateTimeFormatter();
            definedAliases = new CPDictionary();
        }

        /// <summary>
        /// Runs the three steps once; later calls return immediately, so changing SelectedFields or
        /// flags afterwards doesn't alter the clause lists. The order matters: ProcessSummarization
        /// rebuilds the selection made by the first two steps but keeps the WHERE terms they added.
        /// </summary>
        public void Process()
        {
            if (processed)
            {
                return;
            }

            ProcessSelectedFields();
            ProcessFilters(filters, false);
            ProcessSummarization();

            processed = true;
        }

        /// <summary>
        /// Every column name passes through this before it reaches SQL. The base version delimits
        /// it with the Brackets style; derived classes can change the delimiter.
        /// </summary>
        protected virtual String GetSafeIdentifier(String fieldName)
        {
            return EngineUtility.DelimitSqlIdentifier(fieldName, SqlIdentifierDelimiterType.Brackets);
        }

        /// <summary>
        /// When false, GROUP BY repeats the underlying expression instead of the SELECT alias.
        /// </summary>
        protected virtual bool SupportsGroupByAlias()
        {
            return true;
        }

        /// <summary>
        /// When false, ORDER BY uses the unaliased expression, and AddOrderByClause no longer adds
        /// its CASE term for nulls.
        /// </summary>
        protected virtual bool SupportsOrderByAlias()
        {
            return true;
        }

        /// <summary>
        /// With ignoreCase requested, true yields COLLATE NOCASE and false yields LOWER(...) in
        /// ORDER BY terms.
        /// </summary>
        protected virtual bool SupportsCollate()
        {
            return true;
        }

        /// <summary>
        /// When true, null placement is written as NULLS FIRST or NULLS LAST instead of a separate
        /// CASE ordering term.
        /// </summary>
        protected virtual bool SupportsNullsFirst()
        {
            return false;
        }

        /// <summary>
        /// Reports to callers whether this dialect supports paging; the base class answers false.
        /// </summary>
        public virtual bool SupportsPaging()
        {
            return false;
        }

        /// <summary>
        /// Lists each distinct value of one field under the current WHERE terms, optionally
        /// narrowed by a case-insensitive search and by excluding nulls. For example, field City,
        /// search "Ab", maxRows 50, notNull true, one WHERE term and TOP style give: SELECT TOP 50
        /// City FROM t WHERE LOWER(City) LIKE '%ab%' AND City IS NOT NULL AND term GROUP BY City
        /// ORDER BY LOWER(City) ASC.
        /// </summary>
        public virtual String GetDistinctValuesQuery(string fieldId, DashboardDataType fieldType, String search, List<String> additionalSelectedFields, int maxRows, bool notNull, bool keepOriginalOrdering)
        {
            Process();

            StringBuilder query = new StringBuilder();
            String safeIdentifier = GetSafeIdentifier(fieldId);
            // This flag stays false for an empty list, so a caller may pass null when no extra
            // columns are needed.
            bool hasAdditionalSelectedFields = additionalSelectedFields != null && additionalSelectedFields.Count > 0;
            // To keep the source order, values are sorted by their first row id. That requires the
            // table to expose a _rp_rowid column.
            String preferredOrderingField = keepOriginalOrdering ? "_rp_rowid" : fieldId;

            if (keepOriginalOrdering)
            {
                // Works on a copy, so the caller's list isn't changed. _rp_rowid is added only if
                // it is absent.
                additionalSelectedFields = EnsureStringInList(additionalSelectedFields, preferredOrderingField);
                hasAdditionalSelectedFields = true; // _rp_rowid is ensured to be present in this list
            }

            query.Append("SELECT");
            // maxRows of zero or less means no limit at all.
            if (limitInQuery && maxRows > 0 && !useAnsiSqlLimit)
            {
                query.Append(" TOP ");
                query.Append(NativeDataLayerUtility.IntToString(maxRows));
            }
            query.Append(" ");
            query.Append(safeIdentifier);
            if (hasAdditionalSelectedFields)
            {
                // Extra columns are wrapped in MIN because the query groups by the chosen field
                // alone. MIN(x) AS x keeps the original names, so ORDER BY can use the _rp_rowid
                // alias.
                foreach (String af in additionalSelectedFields)
                {
                    query.Append(", MIN(");
                    query.Append(GetSafeIdentifier(af));
                    query.Append(") AS ");
                    query.Append(GetSafeIdentifier(af));
                }
            }
            query.Append(" FROM ");
            query.Append(table);
            query.Append("\n");
            // Tracks what must precede the next condition. It stays empty when WHERE was just
            // written, which keeps a dangling AND out of the text.
            string conjunction = "";
            if (search != null && search.Length > 0)
            {
                query.Append("WHERE LOWER(");
                query.Append(safeIdentifier);
                query.Append(") LIKE '%");
                query.Append(EscapeStringValue(search.ToLowerInvariant()));
                query.Append("%'\n");
                conjunction = "AND\n";
            }
            else
            {
                // Without a search, WHERE is written only if a condition follows. AppendClause
                // then receives an empty conjunction and writes just a newline before the terms.
                if (notNull || whereClauses.Count > 0)
                {
                    query.Append("WHERE ");
                }
            }

            // When a search term came first, the newline-separated AND is placed before IS NOT
            // NULL; the conjunction then becomes AND for the stored WHERE terms.
            if (notNull)
            {
                if (conjunction.Length > 0)
                {
                    query.Append(conjunction);
                }
                query.Append(safeIdentifier);
                query.Append(" IS NOT NULL ");
                conjunction = "AND";
            }
            // If no conditions were added and the list is empty, nothing is written, matching the
            // earlier decision to omit WHERE.
            AppendClause(conjunction, whereClauses, " AND ", query);

            query.Append(" GROUP BY ");
            query.Append(safeIdentifier);
            query.Append(" ORDER BY ");
            // Strings sort case-insensitively by LOWER. Row-id ordering and other types sort on
            // the raw value.
            if (!keepOriginalOrdering && fieldType == DashboardDataType.String)
            {
                query.Append("LOWER(");
                query.Append(GetSafeIdentifier(preferredOrderingField));
                query.Append(")");
            }
            else
            {
                query.Append(GetSafeIdentifier(preferredOrderingField));
            }
            query.Append(" ASC");
            // The LIMIT form goes after ORDER BY, while the TOP form was already placed after
            // SELECT.
            if (limitInQuery && maxRows > 0 && useAnsiSqlLimit)
            {
                query.Append("\nLIMIT ");
                query.Append(NativeDataLayerUtility.IntToString(maxRows));
            }

            // When limits aren't written into the text, the row count reaches the derived class
            // through ProcessQuery.
            if (!limitInQuery && maxRows > 0)
            {
                return ProcessQuery(NativeDataLayerUtility.GetStringFromBuilder(query), maxRows);
            }
            return NativeDataLayerUtility.GetStringFromBuilder(query);
        }

        /// <summary>
        /// Returns a new list: the original items in order, plus value at the end if no item equals
        /// it. A null input yields a list holding only value, and existing duplicates are kept.
        /// </summary>
        private List<string> EnsureStringInList(List<string> values, string value)
        {
            List<string> newer = new List<string>();
            bool found = false;
            if (values != null)
            {
                foreach (string item in values)
                {
                    if (item == value)
                    {
                        found = true;
                    }
                    newer.Add(item);
                }
            }
            if (!found)
            {
                newer.Add(value);
            }
            return newer;
        }

        /// <summary>
        /// Hook for dialects that apply row limits by rewriting the finished query. The base
        /// version returns the text unchanged.
        /// </summary>
        protected virtual String ProcessQuery(String query, int maxRows)
        {
            return query;
        }

        /// <summary>
        /// Builds the query without a row limit (maxRecords 0) and makes sure the outer statement
        /// ends with an ORDER BY, adding ORDER BY 1 when none is there.
        /// </summary>
        public virtual String GetPagedQuery(int pageSize, int pageOffset)
        {
            Process();

            var queryBuilder = new StringBuilder();
            // In a summary with column dimensions, ordering is left out of the query. This matches
            // GetQuery.
            bool shouldProcessOrder = summarizationSpec == null || summarizationSpec.Columns.Count == 0;

            var query = BuildQuery(0, shouldProcessOrder);
            queryBuilder.Append(query);
            // Paged queries need an ORDER BY, so position 1 is used when the built query has none
            // at the outer level.
            bool hasOuterOrderBy = (postOrderByClauses != null && postOrderByClauses.Count > 0) ||
                  (shouldProcessOrder && postOrderByClauses == null && postWhereClauses == null && orderByClauses.Count > 0 &&
                  !(useWithForNestedSelects && mainTableName != null && mainTableDefinition != null));
            // The test repeats BuildQuery's own rules. Main ORDER BY terms are written only when
            // ordering is on, no post-aggregation ORDER BY or WHERE exists, and no WITH prefix is
            // used; a post WHERE nests them inside a subquery instead. Otherwise only
            // postOrderByClauses give the outer statement its ORDER BY.
            if (!hasOuterOrderBy)
            {
                queryBuilder.Append(" ORDER BY 1 ");
            }
            return NativeDataLayerUtility.GetStringFromBuilder(queryBuilder);
        }

        /// <summary>
        /// maxRecords of zero or less produces no row limit.
        /// </summary>
        public virtual String GetQuery(int maxRecords)
        {
            Process();

            bool shouldProcessOrder = summarizationSpec == null || summarizationSpec.Columns.Count == 0;

            return BuildQuery(maxRecords, shouldProcessOrder);
        }

        /// <summary>
        /// Needs a non-null summarizationSpec. It relies on whereClauses already filled by Process,
        /// so a query method that runs Process should be called first. Returns null when there are
        /// no column dimensions.
        /// </summary>
        public IQuery GetQueryForTotalRow()
        {
            if (summarizationSpec.Columns.Count == 0)
            {
                return null;
            }
            return GetQueryForTotalWithFields(summarizationSpec.Columns);
        }

        /// <summary>
        /// Totals grouped by the row dimensions. It is only produced when the spec also has column
        /// dimensions; otherwise the result is null.
        /// </summary>
        public IQuery GetQueryForTotalColumn()
        {
            if (summarizationSpec.Columns.Count == 0)
            {
                return null;
            }
            return GetQueryForTotalWithFields(summarizationSpec.Rows);
        }

        /// <summary>
        /// With no dimension list, GetQueryForTotalWithFields aggregates the values over all
        /// filtered rows, producing one row. Returns null when there are no values, or no rows and
        /// no columns.
        /// </summary>
        public IQuery GetQueryForGrandTotalCells()
        {
            if ((summarizationSpec.Columns.Count == 0 && summarizationSpec.Rows.Count == 0) || summarizationSpec.Values.Count == 0)
            {
                return null;
            }
            return GetQueryForTotalWithFields(null);
        }

        /// <summary>
        /// Falls back to the table metadata when no output columns were recorded. That happens when
        /// nothing was selected or when tableMetadata was null.
        /// </summary>
        public DatasetMetadata GetResultMetadata()
        {
            if (resultFieldIds == null || resultFieldIds.Count == 0)
            {
                return tableMetadata;
            }

            DatasetMetadata metadata = new DatasetMetadata();
            int count = resultFieldIds.Count;
            for (int i = 0; i < count; i++)
            {
                DatasetField field = new DatasetField((String) resultFieldIds[i], (DashboardDataType) resultFieldTypes[i]);
                field.Label = (String) resultFieldLabels[i];
                metadata.AddField(field);
            }

            return metadata;
        }

        /// <summary>
        /// Assembles the main query from the clause lists in up to three layers: an optional WITH
        /// prefix for a nested main table, the core SELECT ... FROM table WHERE ... GROUP BY ...,
        /// and, when post-aggregation filters exist, an outer SELECT * over that core. Row limits
        /// are placed on the outermost SELECT (TOP) or at the very end (LIMIT).
        /// </summary>
        private String BuildQuery(int maxRecords, bool generateOrderBy)
        {
            StringBuilder pre = null;

            // The pair is only set by ProcessSummarization for value filters. table then names
            // _rp_main_table, and this prefix defines it.
            if (useWithForNestedSelects && mainTableName != null && mainTableDefinition != null)
            {
                pre = new StringBuilder();
                pre.Append("WITH ");
                pre.Append(mainTableName);
                pre.Append(" AS (");
                pre.Append(mainTableDefinition);
                pre.Append(") ");
            }

            StringBuilder query = new StringBuilder();

            if (!projectionNotSupported)
            {
                query.Append("SELECT ");
                // TOP is left off the inner query when it will be wrapped by post filters, so the
                // limit applies to the filtered rows instead.
                if (postWhereClauses == null && limitInQuery && !useAnsiSqlLimit && maxRecords > 0)
                {
                    query.Append(" TOP ");
                    query.Append(NativeDataLayerUtility.IntToString(maxRecords));
                    query.Append(" ");
                }

                // Nothing selected means listing every metadata column, or * when there's no
                // metadata or SelectAllFields is set.
                if (selectedFieldNames.Count == 0)
                {
                    // An empty metadata field list would write nothing between SELECT and FROM.
                    if (tableMetadata != null && !SelectAllFields)
                    {
                        bool isFirst = true;
                        foreach (DatasetField df in tableMetadata.Fields)
                        {
                            if (isFirst)
                            {
                                isFirst = false;
                            }
                            else
                            {
                                query.Append(", ");
                            }
                            query.Append(GetSafeIdentifier(df.Name));
                        }
                    }
                    else {
                        query.Append("* ");
                    }
                }
                else {
                    AppendClause(null, selectedFieldNames, ", ", query);
                }
            }

            query.Append("\n FROM ");
            query.Append(table);
            query.Append(" ");
            AppendClause("WHERE", whereClauses, " AND ", query);
            AppendClause("GROUP BY", groupByClauses, ", ", query);

            // Core ordering is skipped when post ordering replaces it, and when a WITH prefix is
            // in use.
            if (generateOrderBy && postOrderByClauses == null && pre == null)
            {
                AppendClause("ORDER BY", orderByClauses, ", ", query);
            }

            // Value filters on aggregates can't go into the grouped query's WHERE, so the query
            // built so far becomes a derived table and the post conditions filter its rows.
            if (postWhereClauses != null)
            {
                String filteredQuery = NativeDataLayerUtility.GetStringFromBuilder(query);
                query = new StringBuilder();
                // If the main table already opened a WITH list, _rp_post_table is added to it
                // after a comma rather than starting a second WITH.
                if (useWithForNestedSelects)
                {
                    if (pre == null)
                    {
                        query.Append("WITH ");
                    }
                    else
                    {
                        query.Append(", ");
                    }
                    query.Append("_rp_post_table AS (");
                    query.Append(filteredQuery);
                    query.Append(") ");
                    filteredQuery = "_rp_post_table";
                }
                else
                {
                    // Without WITH support, the grouped query is inlined as a parenthesized
                    // derived table.
                    filteredQuery = "(" + filteredQuery + ")";
                    if (shouldAppendSubquery)
                    {
                        filteredQuery += " SUBQUERY ";
                    }
                }
                // The TOP placement mirrors the inner check skipped above.
                query.Append("SELECT ");
                if (limitInQuery && !useAnsiSqlLimit && maxRecords > 0)
                {
                    query.Append(" TOP ");
                    query.Append(NativeDataLayerUtility.IntToString(maxRecords));
                    query.Append(" ");
                }
                query.Append(" * FROM ");
                query.Append(filteredQuery);
                query.Append(" ");
                AppendClause("WHERE", postWhereClauses, " AND ", query);
            }

            // Post ordering is appended after everything, so it sorts the final rows even when the
            // query was wrapped.
            if (postOrderByClauses != null)
            {
                AppendClause("ORDER BY", postOrderByClauses, ", ", query);
            }

            // LIMIT is always last, after any ORDER BY.
            if (limitInQuery && useAnsiSqlLimit && maxRecords > 0)
            {
                query.Append("\nLIMIT ");
                query.Append(NativeDataLayerUtility.IntToString(maxRecords));
            }

            String result = NativeDataLayerUtility.GetStringFromBuilder(query);
            // The WITH prefix comes before the outer statement, so _rp_main_table and
            // _rp_post_table are defined in one list.
            if (pre != null)
            {
                result = NativeDataLayerUtility.GetStringFromBuilder(pre) + " " + result;
            }

            // Unlike the TOP and LIMIT forms, this hands the complete text, including any WITH
            // prefix, to the derived class.
            if (!limitInQuery && maxRecords > 0)
            {
                return ProcessQuery(result, maxRecords);
            }

            return result;
        }

        /// <summary>
        /// Strings are ordered case-insensitively by default, and a null field gives false.
        /// </summary>
        protected virtual bool IgnoreCaseOrderingByField(Field field)
        {
            return field != null && field.FieldType == DashboardDataType.String;
        }

        /// <summary>
        /// Builds a standalone aggregate query grouped by the given dimensions, or ungrouped when
        /// fields is null. It reuses the main WHERE terms but none of the post-aggregation filters.
        /// The returned SqlQuery carries metadata for the dimension and value columns, in SELECT
        /// order.
        /// </summary>
        private IQuery GetQueryForTotalWithFields(List<SummarizationDimensionField> fields)
        {
            var selectedFields = new List<object>();
            var groupByFields = new List<object>();
            var orderByFields = new List<object>();
            var resultMetadataFields = new List<DatasetField>();

            // Dimension fields missing from the metadata are logged, recorded in LastError and
            // skipped, so they leave no gap in the column lists.
            if (fields != null && fields.Count > 0)
            {
                foreach (SummarizationDimensionField field in fields)
                {
                    DatasetField datasetField = tableMetadata.GetFieldWithName(field.FieldName);
                    if (datasetField == null)
                    {
                        logger.Error("In Query4Total, field not found: {}", field.FieldName);
                        LastError = new ReportPlusError("Field not found: " + field.FieldName);
                        continue;
                    }
                    DashboardDataType dsType = datasetField.Type;
                    String selectedOrGroupByField, unaliasedField;

                    // Date-typed dimensions given as date summarization fields are bucketed. Other
                    // dimensions, including date columns given as plain fields, are grouped on
                    // their raw value.
                    if (field is SummarizationDateField && tableMetadata != null &&
                          (dsType == DashboardDataType.Date || dsType == DashboardDataType.DateTime || dsType == DashboardDataType.Time))
                    {
                        selectedOrGroupByField = ProcessDateAggregationField((SummarizationDateField)field, datasetField, selectedFields, groupByFields, tableMetadata);
                        // The lookup turns the returned alias back into the bucketing expression,
                        // which is needed when ORDER BY can't use aliases.
                        unaliasedField = (String)definedAliases.Get(selectedOrGroupByField);
                    }
                    else {
                        String safeIdentifier = GetSafeIdentifier(field.FieldName);
                        // Computed columns are selected as expression AS name. GROUP BY uses
                        // whichever of the two the dialect accepts.
                        if (datasetField.Expression != null)
                        {
                            selectedFields.Add(datasetField.Expression + " AS " + safeIdentifier);
                            unaliasedField = datasetField.Expression;
                            if (SupportsGroupByAlias())
                            {
                                groupByFields.Add(safeIdentifier);
                            }
                            else {
                                groupByFields.Add(datasetField.Expression);
                            }
                        }
                        else {
                            selectedFields.Add(safeIdentifier);
                            unaliasedField = safeIdentifier;
                            groupByFields.Add(safeIdentifier);
                        }
                        selectedOrGroupByField = safeIdentifier;
                    }

                    // Sorting defaults to ascending and case-sensitive unless a same-named filter
                    // field sets it. A filter sort of None still yields ASC.
                    String sorting = "ASC";
                    bool ignoreCase = false;
                    if (filters != null)
                    {
                        Field f = DashboardModelUtils.GetField(filters, field.FieldName);
                        if (f != null)
                        {
                            sorting = f.Sorting == DashboardSortingType.Desc ? "DESC" : "ASC";
                            ignoreCase = IgnoreCaseOrderingByField(f);
                        }
                    }
                    // With skipping off, every dimension gets an ORDER BY term with null handling,
                    // so totals line up with the main query's row order.
                    if (!skipOrderByForSummarization)
                    {
                        if (SupportsOrderByAlias())
                        {
                            AddOrderByClause(orderByFields, selectedOrGroupByField, sorting, ignoreCase, true);
                        }
                        else {
                            AddOrderByClause(orderByFields, unaliasedField, sorting, ignoreCase, true);
                        }
                    }

                    resultMetadataFields.Add(datasetField);
                }
            }

            // values are always considered as part of select fields
            foreach (SummarizationValueField valueField in summarizationSpec.Values)
            {
                // Calculated values produce no SQL. They are excluded from both the SELECT list
                // and the result metadata, so indexes stay aligned.
                if (!valueField.IsCalculated)
                {
                    DatasetField dataset = tableMetadata.GetFieldWithName(valueField.FieldName);
                    String safeIdentifier = GetSafeIdentifier(valueField.FieldName);
                    String expressionForAggregation = GetSelectClauseForAggregation(valueField.AggregationType, 
                          dataset != null && dataset.Expression != null ? dataset.Expression : safeIdentifier);
                    // Without this flag, the aggregate column has no explicit alias, and its name
                    // is left to the database.
                    if (aggregationAliasIsActualFieldName)
                    {
                        String label = summarizationSpec.KeepOriginalNameForAggregatedFields ? valueField.FieldName :
                              FilterUtility.GetAggregationLabel(valueField.FieldName, valueField.AggregationType, false);
                        expressionForAggregation += " AS " + GetSafeIdentifier(label);
                    }
                    selectedFields.Add(expressionForAggregation);
                    DatasetField resultField = new DatasetField(valueField.FieldName, DashboardDataType.Number);
                    resultMetadataFields.Add(resultField);
                }
            }

            // Returns null when every dimension was missing and every value was calculated,
            // because no SELECT list could be formed.
            if (selectedFields.Count == 0)
            {
                return null;
            }

            StringBuilder query = new StringBuilder();
            // Terms are joined by a bare comma here, unlike the ", " used elsewhere.
            AppendClause("SELECT", selectedFields, ",", query);
            query.Append("\nFROM ");
            query.Append(table);
            // This uses whereClauses at call time. Before Process runs, it is empty and no filters
            // apply.
            AppendClause("WHERE", whereClauses, " AND ", query);
            AppendClause("GROUP BY", groupByFields, ", ", query);
            AppendClause("ORDER BY", orderByFields, ", ", query);
            return new SqlQuery(NativeDataLayerUtility.GetStringFromBuilder(query), resultMetadataFields);
        }

        /// <summary>
        /// Appends one or two ORDER BY terms for alias. With null handling requested, nulls go
        /// first in ascending order and last in descending order. For example, alias x, DESC, no
        /// NULLS FIRST support and alias support yields "(CASE WHEN x IS NULL THEN 0 ELSE 1 END)
        /// DESC" then "x DESC". With collation and ignoreCase, the second becomes "x COLLATE NOCASE
        /// DESC".
        /// </summary>
        protected virtual void AddOrderByClause(List<object> list, String alias, String sorting, bool ignoreCase, bool takeCareOfNulls)
        {
            String nulls = "";
            if (!assumeNullsFirstSorting && takeCareOfNulls)
            {
                if (SupportsNullsFirst())
                {
                    // In descending order nulls go last and in ascending order first. That matches
                    // the CASE term, where null maps to 0.
                    nulls = sorting.Equals("DESC") ? " NULLS LAST" : " NULLS FIRST";
                }
                else if (SupportsOrderByAlias())
                {
                    String exp = "(CASE WHEN " + alias + " IS NULL THEN 0 ELSE 1 END) " + sorting;
                    list.Add(exp);
                }
            }
            if (SupportsCollate() && ignoreCase)
            {
                list.Add (alias + " COLLATE NOCASE " + sorting + nulls);
            }
            else if (ignoreCase)
            {
                list.Add ("LOWER(" + alias + ") " + sorting + nulls);
            }
            else {
                list.Add (alias + " " + sorting + nulls);
            }
        }

        /// <summary>
        /// Writes nothing for a null or empty list, so optional clauses disappear without leaving a
        /// keyword. Otherwise it writes a newline, the keyword when one is given, then the terms
        /// joined by separator. Every term must be a string, or the cast throws.
        /// </summary>
        private void AppendClause(String clause, List<object> terms, String separator, StringBuilder query)
        {
            if (terms == null || terms.Count == 0)
            {
                return;
            }

            if (clause != null)
            {
                query.Append("\n");
                query.Append(clause);
                query.Append(" ");
            }
            else {
                query.Append("\n");
            }

            int count = terms.Count;
            for (int i = 0; i < count; i++)
            {
                String term = (String)terms[i];
                if (i > 0)
                {
                    query.Append(separator);
                }

                query.Append(term);
            }
        }

        /// <summary>
        /// Needs a non-null summarizationSpec with a non-null Rows list. Names are compared
        /// exactly, including case.
        /// </summary>
        private bool IsInSummarizationRows(String fieldName)
        {
            foreach (SummarizationDimensionField field in summarizationSpec.Rows) {
                if (field.FieldName == fieldName) {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Selected fields are delimited directly; computed expressions are not used here. Their
        /// metadata types are recorded through AddSelectedField.
        /// </summary>
        private void ProcessSelectedFields()
        {
            if (SelectedFields == null || SelectedFields.Count == 0) {
                return;
            }

            foreach (Field field in SelectedFields) {
                AddSelectedField(field, GetSafeIdentifier(field.FieldName));
            }
        }

        /// <summary>
        /// Filter conditions use the field's metadata expression when it has one, because a
        /// computed column's alias can't be referenced in WHERE.
        /// </summary>
        private String ResolveExpression(Field field, String safeIdentifier)
        {
            if (tableMetadata != null)
            {
                DatasetField datasetField = tableMetadata.GetFieldWithName(field.FieldName);
                if (datasetField != null && datasetField.Expression != null)
                {
                    return datasetField.Expression;
                }
            }
            return safeIdentifier;
        }

        /// <summary>
        /// Walks the model fields once. Unless binding is set, visible fields join the selection
        /// when none were chosen explicitly, and sorted fields add ORDER BY terms. Every active
        /// filter then adds WHERE terms.
        /// </summary>
        private void ProcessFilters(List<Field> fieldsList, bool binding)
        {
            if (fieldsList == null)
            {
                return;
            }
            // Computed once, before any field is added. AddSelectedField changes
            // selectedFieldNames, not SelectedFields, so the test holds for the whole loop.
            bool selectedFieldsAreEmpty = SelectedFields == null || SelectedFields.Count == 0;
            foreach (Field field in fieldsList)
            {
                // do not use resolved expression to add to select/order by fields
                String safeIdentifier = GetSafeIdentifier(field.FieldName);
                if (!binding)
                {
                    // Hidden fields are still filtered and sorted on; they are only kept out of
                    // the SELECT list.
                    if (selectedFieldsAreEmpty && (IgnoreFieldHiding || !field.IsHidden))
                    {
                        AddSelectedField(field, safeIdentifier);
                    }

                    // CanAddOrderBy refuses by default when the request is summarized, leaving
                    // ordering to ProcessSummarization.
                    if (field.Sorting != DashboardSortingType.None && CanAddOrderBy(field.FieldName))
                    {
                        AddOrderByClause(orderByClauses, safeIdentifier, GetSortingText(field.Sorting), IgnoreCaseOrderingByField(field), true);
                    }
                }

                Filter filter = field.Filter;
                if (filter != null && filter.FilterType != DashboardFilterEnumType.None)
                {
                    // resolve expression for conditions only
                    safeIdentifier = ResolveExpression(field, safeIdentifier);

                    // For strings, empty text counts as missing, so both null and '' rows are
                    // removed.
                    if (filter.FilterType == DashboardFilterEnumType.FilterEmptyValues)
                    {
                        String nullableColumn;
                        if (field.FieldType == DashboardDataType.String)
                        {
                            nullableColumn = NullIfEmptyString(safeIdentifier);
                        }
                        else {
                            nullableColumn = safeIdentifier;
                        }
                        whereClauses.Add(nullableColumn + " is not null");
                    }
                    else if (filter.FilterType == DashboardFilterEnumType.SelectedValues && filter.SelectedValues != null)
                    {
                        // A single value becomes an equality test. A missing value (null, empty or
                        // NaN) becomes an is-null test that also matches empty strings.
                        if (filter.SelectedValues.Count == 1)
                        {
                            FilterValue v = filter.SelectedValues[0];
                            StringBuilder query = new StringBuilder();
                            if (v.Value == null || v.Value.Equals("") || IsNan(v.Value))
                            {
                                query.Append(NullIfEmptyString(safeIdentifier));
                                query.Append(" is null");
                            }
                            else {
                                query.Append(safeIdentifier);
                                query.Append(" = ");
                                query.Append(SerializeValue(v.Value, field.FieldType, GetDatabaseType(field)));
                            }
                            whereClauses.Add(NativeDataLayerUtility.GetStringFromBuilder(query));
                        }
                        else {
                            // A null or empty entry in a string list turns the condition into
                            // (nullif(col, '') is null OR col IN (...)). The break writes this
                            // prefix once, however many empty entries appear.
                            bool hasEmpty = false;
                            StringBuilder query = new StringBuilder();
                            if (field.FieldType == DashboardDataType.String)
                            {
                                foreach (FilterValue v in filter.SelectedValues)
                                {
                                    if (v.Value == null || v.Value.Equals(""))
                                    {
                                        query.Append("(");
                                        query.Append(NullIfEmptyString(safeIdentifier));
                                        query.Append(" is null OR ");
                                        hasEmpty = true;
                                        break;
                                    }
                                }
                            }
                            query.Append(safeIdentifier);
                            query.Append(" IN (");
                            bool first = true;
                            // Empty string entries were handled by the null test and are left out
                            // of the IN list. Values that serialize to null are dropped too, so
                            // they add no stray comma.
                            foreach(FilterValue v in filter.SelectedValues) {
                                if (!(field.FieldType == DashboardDataType.String && (v.Value == null || v.Value.Equals(""))))
                                {
                                    String value = SerializeValue(v.Value, field.FieldType, GetDatabaseType(field));
                                    if (value != null)
                                    {
                                        if (first)
                                        {
                                            first = false;
                                        }
                                        else
                                        {
                                            query.Append(", ");
                                        }

                                        query.Append(value);
                                    }
                                }
                            }

                            query.Append(")");
                            if (hasEmpty)
                            {
                                query.Append(")");
                            }
                            whereClauses.Add(NativeDataLayerUtility.GetStringFromBuilder(query));
                        }
                    }
                    else if (filter.FilterType == DashboardFilterEnumType.FilterByRule)
                    {
                        // Rule filters are only applied when the filter's class matches the field
                        // type; any mismatch is ignored by ProcessFilterRule.
                        ProcessFilterRule(field, filter, field.FieldName, safeIdentifier, field.FieldType);
                    }
                }
            }
        }

        /// <summary>
        /// Both forms turn '' into NULL so that one is-null test covers null and empty strings.
        /// </summary>
        private String NullIfEmptyString(String columnIdentifier)
        {
            return nullIfIsUnavailable ? "CASE WHEN " + columnIdentifier + " = '' THEN NULL ELSE " + columnIdentifier + " END"
                  : "nullif(" + columnIdentifier + ", '')";
        }

        /// <summary>
        /// True only for numeric values whose double value is NaN. Strings and nulls give false.
        /// </summary>
        private static bool IsNan(object o)
        {
            return o != null && NativeDataLayerUtility.IsNumber(o) && double.IsNaN(NativeDataLayerUtility.ToDouble(o));
        }

        /// <summary>
        /// The identifier always goes into the SELECT list. Result metadata is recorded only with
        /// table metadata, preferring the metadata type over the model field's type and using the
        /// name when the label is empty.
        /// </summary>
        private void AddSelectedField(Field field, String columnIdentifier)
        {
            selectedFieldNames.Add(columnIdentifier);
            if (tableMetadata != null)
            {
                resultFieldIds.Add(field.FieldName);
                resultFieldLabels.Add(GetFieldLabel(field.FieldLabel, field.FieldName));
                DatasetField df = tableMetadata.GetFieldWithName(field.FieldName);
                resultFieldTypes.Add(df == null ? field.FieldType : df.Type);
            }
        }

        /// <summary>
        /// Dispatches by filter class and field type together. Date filters accept Date and
        /// DateTime fields, and any other combination adds no condition.
        /// </summary>
        private void ProcessFilterRule(Field field, Filter filter, String fieldName, String columnIdentifier, DashboardDataType fieldType)
        {
            if ((filter is NumberFilter) && fieldType == DashboardDataType.Number)
            {
                ProcessNumericFilter((NumberFilter)filter, fieldName, columnIdentifier);
            }
            else if ((filter is StringFilter) && fieldType == DashboardDataType.String)
            {
                ProcessStringFilter((StringFilter)filter, fieldName, columnIdentifier);
            }
            else if ((filter is DateTimeFilter) && (fieldType == DashboardDataType.Date || fieldType == DashboardDataType.DateTime))
            {
                ProcessDateFilter(field, (DateTimeFilter)filter, fieldName, columnIdentifier);
            }
            else if ((filter is TimeFilter) && fieldType == DashboardDataType.Time)
            {
                ProcessTimeFilter((TimeFilter)filter, fieldName, columnIdentifier);
            }
        }

        /// <summary>
        /// Each rule adds at most one WHERE term. Rules that need a value add nothing when it is
        /// null, and the average rules need none.
        /// </summary>
        private void ProcessNumericFilter(NumberFilter filter, String fieldName, String columnIdentifier)
        {
            switch (filter.RuleType)
            {
                case DashboardNumberRuleType.TopItems:
                    // TopItems keeps rows whose value is among the n largest. n is the filter
                    // value cast to int, so 5.7 gives 5.
                    if (!NativeDataLayerUtility.IsNullDouble(filter.Value))
                    {
                        StringBuilder query = new StringBuilder();
                        query.Append(columnIdentifier);
                        query.Append("");
                        query.Append(" IN (");
                        if (shouldNestSubquery)
                        {
                            query.Append("SELECT * FROM (");
                        }
                        // The subquery drops nulls and orders descending, so its first n rows are
                        // the largest values.
                        query.Append(GetTopBottomQuery(columnIdentifier, false, (int)NativeDataLayerUtility.UnwrapDouble(filter.Value)));
                        query.Append(")");
                        if (shouldNestSubquery)
                        {
                            query.Append(" SUBQUERY)");
                        }
                        whereClauses.Add(NativeDataLayerUtility.GetStringFromBuilder(query));
                    }
                    break;
                case DashboardNumberRuleType.TopPercent:
                    // TopPercent p keeps rows at or above the point (100 - p)% of the way from MIN
                    // to MAX. Values outside 0 to 100 exclusive add nothing.
                    if (!NativeDataLayerUtility.IsNullDouble(filter.Value))
                    {
                        double value = NativeDataLayerUtility.UnwrapDouble(filter.Value);
                        if (value > 0 && value < 100)
                        {
                            whereClauses.Add(columnIdentifier + " >= " + GetPercentageQuery(columnIdentifier, 100 - value));
                        }
                    }
                    break;
                case DashboardNumberRuleType.AboveValue:
                case DashboardNumberRuleType.AboveEqualsValue:
                    if (!NativeDataLayerUtility.IsNullDouble(filter.Value))
                    {
                        String simb = filter.RuleType == DashboardNumberRuleType.AboveValue ? ">" : ">=";
                        // The threshold is rendered by FormatDecimal with the arguments 0 and 4,
                        // then passed through the serialization hook.
                        String value = NativeDataLayerUtility.FormatDecimal(NativeDataLayerUtility.UnwrapDouble(filter.Value), 0, 4);
                        String formattedValue = SerializeFormattedNumberValue(value);
                        whereClauses.Add(columnIdentifier + " " + simb + "  " + formattedValue);
                    }
                    break;
                case DashboardNumberRuleType.AboveAverage:
                    // The average is taken over the whole current table expression, not over the
                    // other filtered rows.
                    whereClauses.Add(columnIdentifier + " > " + GetAverageQuery(columnIdentifier));
                    break;
                case DashboardNumberRuleType.BelowValue:
                case DashboardNumberRuleType.BelowEqualsValue:
                    if (!NativeDataLayerUtility.IsNullDouble(filter.Value))
                    {
                        String simb = filter.RuleType == DashboardNumberRuleType.BelowValue ? "<" : "<=";
                        String value = NativeDataLayerUtility.FormatDecimal(NativeDataLayerUtility.UnwrapDouble(filter.Value), 0, 4);
                        String formattedValue = SerializeFormattedNumberValue(value);
                        whereClauses.Add(columnIdentifier + " " + simb + "  " + formattedValue);
                    }
                    break;
                case DashboardNumberRuleType.BelowAverage:
                    whereClauses.Add(columnIdentifier + " < " + GetAverageQuery(columnIdentifier));
                    break;
                case DashboardNumberRuleType.BottomItems:
                    if (!NativeDataLayerUtility.IsNullDouble(filter.Value))
                    {
                        // Unlike TopItems, this subquery is never wrapped for shouldNestSubquery.
                        whereClauses.Add(columnIdentifier + " IN (" +
                              GetTopBottomQuery(columnIdentifier, true, (int)NativeDataLayerUtility.UnwrapDouble(filter.Value))
                              + ")");
                    }
                    break;
                case DashboardNumberRuleType.BottomPercent:
                    if (!NativeDataLayerUtility.IsNullDouble(filter.Value))
                    {
                        double value = NativeDataLayerUtility.UnwrapDouble(filter.Value);
                        if (value > 0 && value < 100)
                        {
                            // BottomPercent p keeps rows at or below the point p% of the way from
                            // MIN to MAX.
                            whereClauses.Add(columnIdentifier + " <= " + GetPercentageQuery(columnIdentifier, value));
                        }
                    }
                    break;
            }
        }

        /// <summary>
        /// Hook for dialects that must cast or quote numeric literals in comparisons; the base
        /// version leaves them unchanged.
        /// </summary>
        protected virtual String SerializeFormattedNumberValue(String formattedValue)
        {
            return formattedValue;
        }

        /// <summary>
        /// Returns a parenthesized scalar subquery, ready to sit on the right of a comparison.
        /// </summary>
        private String GetAverageQuery(String columnIdentifier)
        {
            StringBuilder query = new StringBuilder();
            query.Append("(SELECT AVG(");
            query.Append(columnIdentifier);
            query.Append(") FROM ");
            query.Append(table);
            query.Append(")");
            return NativeDataLayerUtility.GetStringFromBuilder(query);
        }

        /// <summary>
        /// Builds a subquery returning the n highest values (bottom false) or n lowest values
        /// (bottom true) of a column, ignoring nulls. Null handling is off and ordering is
        /// case-sensitive, so the ORDER BY is just the column and a direction.
        /// </summary>
        private String GetTopBottomQuery(String columnIdentifier, bool bottom, int count)
        {
            StringBuilder query = new StringBuilder();
            query.Append("SELECT ");
            if (limitInQuery && !useAnsiSqlLimit)
            {
                query.Append("TOP ");
                query.Append(NativeDataLayerUtility.IntToString(count));
                query.Append(" ");
            }
            query.Append(columnIdentifier);
            query.Append(" FROM ");
            query.Append(table);
            query.Append(" WHERE ");
            query.Append(columnIdentifier);
            query.Append(" IS NOT NULL");
            query.Append(" ORDER BY ");
            List<object> list = new List<object>();
            // AppendClause with no keyword only adds a newline and the term, because ORDER BY was
            // already written.
            AddOrderByClause(list, columnIdentifier, GetSortingText(bottom ? DashboardSortingType.Asc : DashboardSortingType.Desc), false, false);
            AppendClause(null, list, ", ", query);
            if (limitInQuery && useAnsiSqlLimit)
            {
                query.Append(" LIMIT ");
                query.Append(NativeDataLayerUtility.IntToString(count));
            }

            // Without in-query limits, the count reaches the dialect through ProcessQuery.
            if (!limitInQuery)
            {
                return ProcessQuery(NativeDataLayerUtility.GetStringFromBuilder(query), count);
            }

            return NativeDataLayerUtility.GetStringFromBuilder(query);
        }

        /// <summary>
        /// Computes MIN + (MAX - MIN) * fraction over the table. For example, TopPercent 20 passes
        /// 80, giving fraction 0.8; with MIN 0 and MAX 50 the threshold is 40, so rows &gt;= 40
        /// remain.
        /// </summary>
        private String GetPercentageQuery(String columnIdentifier, double percentage)
        {
            StringBuilder query = new StringBuilder();
            query.Append("(SELECT ");
            query.Append("MIN(");
            query.Append(columnIdentifier);
            query.Append(")+");
            query.Append("((MAX(");
            query.Append(columnIdentifier);
            query.Append(")-MIN(");
            query.Append(columnIdentifier);
            query.Append("))");
            query.Append("*");
            query.Append(NativeDataLayerUtility.FormatDecimal(percentage / 100, 2, 2));
            query.Append(") FROM ");
            query.Append(table);
            query.Append(")");
            return NativeDataLayerUtility.GetStringFromBuilder(query);
        }

        /// <summary>
        /// Used only for string rules, whose filter values were already lowered in C#.
        /// </summary>
        private String LowerSqlIfNeeded(String exp)
        {
            return assumeCaseInsensitiveStringCompare ? exp : "LOWER(" + exp + ")";
        }

        /// <summary>
        /// A null value means the rule adds nothing. All comparisons go against the lowered,
        /// quote-escaped value.
        /// </summary>
        private void ProcessStringFilter(StringFilter filter, String fieldName, String columnIdentifier)
        {
            if (filter.Value == null)
            {
                return;
            }
            // Quotes are doubled, but LIKE wildcard characters in the value are passed as typed.
            String escapedFilterValue = EscapeStringValue(filter.Value.ToLowerInvariant());
            DashboardStringRuleType ruleType = filter.RuleType;
            switch (ruleType)
            {
                case DashboardStringRuleType.Contains:
                    StringBuilder query = new StringBuilder();
                    query.Append(LowerSqlIfNeeded(columnIdentifier));
                    query.Append(" LIKE '%");
                    query.Append(escapedFilterValue);
                    query.Append("%'");
                    whereClauses.Add(NativeDataLayerUtility.GetStringFromBuilder(query));
                    break;
                case DashboardStringRuleType.EndsWith:
                    StringBuilder query2 = new StringBuilder();
                    query2.Append(LowerSqlIfNeeded(columnIdentifier));
                    query2.Append(" LIKE '%");
                    query2.Append(escapedFilterValue);
                    query2.Append("'");
                    whereClauses.Add(NativeDataLayerUtility.GetStringFromBuilder(query2));
                    break;
                case DashboardStringRuleType.Equals:
                    whereClauses.Add(LowerSqlIfNeeded(columnIdentifier) + " = '" + escapedFilterValue + "'");
                    break;
                case DashboardStringRuleType.NotContains:
                    StringBuilder query3 = new StringBuilder();
                    query3.Append(LowerSqlIfNeeded(columnIdentifier));
                    query3.Append(" NOT LIKE '%");
                    query3.Append(escapedFilterValue);
                    query3.Append("%'");
                    whereClauses.Add(NativeDataLayerUtility.GetStringFromBuilder(query3));
                    break;
                case DashboardStringRuleType.NotEquals:
                    whereClauses.Add(LowerSqlIfNeeded(columnIdentifier) + " <> '" + escapedFilterValue + "'");
                    break;
                case DashboardStringRuleType.StartsWith:
                    StringBuilder query4 = new StringBuilder();
                    query4.Append(LowerSqlIfNeeded(columnIdentifier));
                    query4.Append(" LIKE '");
                    query4.Append(escapedFilterValue);
                    query4.Append("%'");
                    whereClauses.Add(NativeDataLayerUtility.GetStringFromBuilder(query4));
                    break;
            }
        }

        /// <summary>
        /// Date rules are resolved to a concrete range by FilterUtility using the request context.
        /// The lower bound is inclusive and the upper bound exclusive, and either may be missing.
        /// </summary>
        private void ProcessDateFilter(Field field, DateTimeFilter filter, String fieldName, String columnIdentifier)
        {
            bool customRange = filter.RuleType == DashboardDateRuleType.CustomRange;
            // No rule, AllTime, or a custom range without bounds adds no condition.
            if (filter.RuleType == DashboardDateRuleType.None || filter.RuleType == DashboardDateRuleType.AllTime ||
                 (customRange && filter.CustomDateRange == null))
            {
                return;
            }
            DateRange dateRange = FilterUtility.ComputeDateTimeRange(field, filter, dataLayerContext, requestContext);
            DateTime? fromDate = dateRange.From;
            DateTime? toDate = dateRange.To;
            bool localTimeZone = FilterUtility.ComputeDisplayInLocalTimeZone(field);
            // Only custom ranges marked as date-time filters serialize with the time of day; all
            // other rules compare dates.
            bool dateTime = filter.FilterType == DashboardFilterEnumType.FilterByRule && filter.RuleType == DashboardDateRuleType.CustomRange &&
                  filter.CustomDateRange != null && filter.CustomDateRange.IsDateTimeFilter;
            String filterFrom = null, filterTo = null;
            if (!NativeNullableUtility.IsNullDateTime(fromDate))
            {
                filterFrom = columnIdentifier + " >= " + SerializeDateValue(NativeNullableUtility.UnwrapDateTime(fromDate), dateTime, localTimeZone);
            }
            if (!NativeNullableUtility.IsNullDateTime(toDate))
            {
                filterTo = columnIdentifier + " < " + SerializeDateValue(NativeNullableUtility.UnwrapDateTime(toDate), dateTime, localTimeZone);
            }
            // Both bounds go into one WHERE term joined by AND, which stays correct because all
            // WHERE terms are themselves joined with AND.
            if (filterFrom != null && filterTo != null)
            {
                whereClauses.Add(filterFrom + " AND " + filterTo);
            }
            else if (filterFrom != null)
            {
                whereClauses.Add(filterFrom);
            }
            else if (filterTo != null)
            {
                whereClauses.Add(filterTo);
            }
        }

        /// <summary>
        /// Only custom time ranges apply. The from bound is inclusive, and the end is adjusted by
        /// AdjustTimeRangeEnd before it becomes the exclusive upper bound.
        /// </summary>
        private void ProcessTimeFilter(TimeFilter filter, String fieldName, String columnIdentifier)
        {
            if (filter.RuleType != DashboardTimeRuleType.CustomRange || filter.CustomTimeRange == null)
            {
                return;
            }
            DateTime? fromDate = filter.CustomTimeRange.From;
            DateTime? toDate = filter.CustomTimeRange.To;
            toDate = NativeDateFilterUtility.AdjustTimeRangeEnd(toDate);
            String filterFrom = null, filterTo = null;
            if (!NativeNullableUtility.IsNullDateTime(fromDate))
            {
                filterFrom = columnIdentifier + " >= " + SerializeTimeValue(NativeNullableUtility.UnwrapDateTime(fromDate));
            }
            if (!NativeNullableUtility.IsNullDateTime(toDate))
            {
                filterTo = columnIdentifier + " < " + SerializeTimeValue(NativeNullableUtility.UnwrapDateTime(toDate));
            }
            if (filterFrom != null && filterTo != null)
            {
                whereClauses.Add("(" + filterFrom + " AND " + filterTo + ")");
            }
            else if (filterFrom != null)
            {
                whereClauses.Add(filterFrom);
            }
            else if (filterTo != null)
            {
                whereClauses.Add(filterTo);
            }
        }

        /// <summary>
        /// Rewrites the selection for a summarized request. Row and column dimensions become
        /// grouped columns, with date types bucketed, and values become aggregate expressions. Row
        /// dimensions and sorted values add ordering, and value filters either go into
        /// postWhereClauses over a nested query or are ignored when the spec has columns.
        /// </summary>
        private void ProcessSummarization()
        {
            // A null spec, or one whose values, rows and columns are all empty, leaves the plain
            // query from the earlier steps.
            if (IsEmptySummarizationSpec(summarizationSpec))
            {
                return;
            }

            // Replacing the lists discards the selection from ProcessSelectedFields and
            // ProcessFilters, because a grouped query can only select dimensions and aggregates.
            // WHERE and ORDER BY terms from filters are kept.
            selectedFieldNames = new List<object>();
            groupByClauses = new List<object>();
            resultFieldIds = new List<object>();
            resultFieldLabels = new List<object>();
            resultFieldTypes = new List<object>();

            List<SummarizationDimensionField> paramFields = new List<SummarizationDimensionField>();
            // Rows come first, so they lead the SELECT and GROUP BY lists, followed by columns.
            AddAllFields(paramFields, summarizationSpec.Rows);
            AddAllFields(paramFields, summarizationSpec.Columns);

            // A field used as both a row and a column dimension is grouped only once, keyed by its
            // delimited name.
            CPList uniqueFields = new CPList();
            foreach (SummarizationDimensionField field in paramFields) {
                String safeIdentifier = GetSafeIdentifier(field.FieldName);
                if (uniqueFields.Contains(safeIdentifier)) {
                    continue;
                }
                uniqueFields.Add(safeIdentifier);
                DatasetField datasetField = tableMetadata.GetFieldWithName(field.FieldName);
                if (datasetField == null)
                {
                    logger.Error("In ProcessSummarization, field not found: {}", field.FieldName);
                    LastError = new ReportPlusError("Field not found: " + field.FieldName);
                    continue;
                }
                String orderByField;
                DashboardDataType dsType = datasetField.Type;
                // Every date, date-time or time dimension is bucketed, with Day, or Minute for
                // Time, as the default when the field carries no bucket setting. The helper
                // records its own result metadata.
                if (dsType == DashboardDataType.Date || dsType == DashboardDataType.DateTime || dsType == DashboardDataType.Time)
                {
                    SummarizationDateField dateField = GetDateSummarizationField(field, datasetField);
                    String safeAlias = ProcessDateAggregationField(dateField, datasetField, selectedFieldNames, groupByClauses, tableMetadata);
                    safeIdentifier = safeAlias;
                    // Delimited aliases map to the bucketing expression here, for ordering without
                    // aliases. A position returned under usePositionAlias is not a key in this
                    // map.
                    orderByField = (String)definedAliases.Get(safeAlias);
                }
                else {
                    // Computed columns select expression AS name, and ordering falls back to the
                    // expression when aliases aren't allowed.
                    if (datasetField.Expression != null)
                    {
                        if (SupportsGroupByAlias())
                        {
                            groupByClauses.Add(safeIdentifier);
                        }
                        else {
                            groupByClauses.Add(datasetField.Expression);
                        }
                        selectedFieldNames.Add(datasetField.Expression + " AS " + safeIdentifier);
                        orderByField = datasetField.Expression;
                    }
                    else {
                        groupByClauses.Add(safeIdentifier);
                        selectedFieldNames.Add(safeIdentifier);
                        orderByField = safeIdentifier;
                    }
                    resultFieldIds.Add(field.FieldName);
                    resultFieldLabels.Add(GetFieldLabel(datasetField.Label, field.FieldName));
                    resultFieldTypes.Add(dsType);
                }

                // Only row dimensions present in the filter list are ordered. Their sort of None
                // becomes ASC, so rows always come out in a stable order.
                if (IsInSummarizationRows(field.FieldName) && !skipOrderByForSummarization)
                {
                    Field f = DashboardModelUtils.GetField(filters, field.FieldName);
                    if (f != null)
                    {
                        String sorting = GetSortingText(f.Sorting == DashboardSortingType.None ? DashboardSortingType.Asc : f.Sorting);
                        String or = SupportsOrderByAlias() ? safeIdentifier : orderByField;
                        AddOrderByClause(orderByClauses, or, sorting, IgnoreCaseOrderingByField(f), true);
                    }
                }
            }

            // values
            if (summarizationSpec.Values != null)
            {
                // Counts non-calculated values only. The first aggregated value gets alias
                // _rp_aggvalue_1, the second _rp_aggvalue_2, and so on.
                int count = 0;
                // Saved because value filters temporarily redirect both whereClauses and table,
                // and both are restored after the loop.
                List<object> oldWhereClauses = whereClauses;
                String oldTable = table;
                foreach (SummarizationValueField valueField in summarizationSpec.Values)
                {
                    if (!valueField.IsCalculated)
                    {
                        DatasetField field = tableMetadata.GetFieldWithName(valueField.FieldName);
                        String safeIdentifier = GetSafeIdentifier(valueField.FieldName);
                        String expressionForAggregation = GetSelectClauseForAggregation(valueField.AggregationType,
                              field != null && field.Expression != null ? field.Expression : safeIdentifier);
                        String label = summarizationSpec.KeepOriginalNameForAggregatedFields ? valueField.FieldName :
                              FilterUtility.GetAggregationLabel(valueField.FieldName, valueField.AggregationType, false);
                        // The alias is the name used by value filters and value ordering. It must
                        // match the AS name in the SELECT list so the outer query can refer to it.
                        String aggregatedFieldAlias = aggregationAliasIsActualFieldName ? GetSafeIdentifier(label) : "_rp_aggvalue_" + NativeDataLayerUtility.IntToString(count + 1);
                        expressionForAggregation += " AS " + aggregatedFieldAlias;

                        selectedFieldNames.Add(expressionForAggregation);
                        resultFieldIds.Add(label);
                        resultFieldLabels.Add(DashboardModelUtils.GetSummarizationValueFieldDisplayCaption(valueField));
                        resultFieldTypes.Add(DashboardDataType.Number);

                        // With column dimensions, value filters add no condition here.
                        if (valueField.Filter != null && FilterUtility.IsFilterFiltering(valueField.Filter) && summarizationSpec.Columns.Count == 0)
                        {
                            // if we don't have parameterization fields and a filter on values, we need to nest a query to actually apply the value filter
                            if (postWhereClauses == null)
                            {
                                // The nesting happens once, at the first filtered value, and later
                                // filtered values add to the same postWhereClauses. The nested
                                // text is the aggregation query as built at that moment.
                                if (useWithForNestedSelects)
                                {
                                    // The grouped query becomes the body of _rp_main_table.
                                    // Pointing table at that name makes the AVG, MIN/MAX and top-n
                                    // subqueries built by the filter rules read aggregated rows.
                                    mainTableDefinition = BuildQuery(0, false);
                                    mainTableName = "_rp_main_table";
                                    table = mainTableName;
                                }
                                else
                                {
                                    // Without WITH, the subqueries read from the inlined grouped
                                    // query directly.
                                    table = "(" + BuildQuery(0, false) + ")";
                                    if (shouldAppendSubquery)
                                    {
                                        table += " SUBQUERY ";
                                    }
                                }
                                postWhereClauses = new List<object>();
                                // Aliasing whereClauses to the post list makes ProcessFilterRule's
                                // additions land in postWhereClauses, outside the grouped query.
                                whereClauses = postWhereClauses;
                            }
                            
                            Field valueModelField = DashboardModelUtils.GetField(filters, valueField.FieldName);

                            // Conditions are written against the aggregate alias and treated as
                            // numbers, whatever the original field type.
                            ProcessFilterRule(valueModelField, valueField.Filter, aggregatedFieldAlias, aggregatedFieldAlias, DashboardDataType.Number);
                        }
                        // Value ordering goes into the post list, which makes BuildQuery drop the
                        // dimension ORDER BY terms and sort the final rows by the aggregates.
                        if (valueField.Sorting == DashboardSortingType.Asc || valueField.Sorting == DashboardSortingType.Desc)
                        {
                            if (postOrderByClauses == null)
                            {
                                postOrderByClauses = new List<object>();
                            }
                            AddOrderByClause(postOrderByClauses, aggregatedFieldAlias, GetSortingText(valueField.Sorting), false, true);
                        }

                        count++;
                    }
                }
                // From here on, table and whereClauses are again the source table and the caller's
                // filters. The nested table survives only in mainTableDefinition and in the stored
                // subquery text.
                whereClauses = oldWhereClauses;
                table = oldTable;
            }
        }

        /// <summary>
        /// Returns the field unchanged when it already carries a bucket setting. Otherwise it
        /// creates a copy with Minute buckets for time columns and Day buckets for date types.
        /// </summary>
        private SummarizationDateField GetDateSummarizationField(SummarizationDimensionField field, DatasetField dsField)
        {
            if (field is SummarizationDateField)
            {
                return (SummarizationDateField)field;
            }
            SummarizationDateField dateField = new SummarizationDateField();
            dateField.FieldName = field.FieldName;
            dateField.DrillDownElements = field.DrillDownElements;
            dateField.ExpandedItems = field.ExpandedItems;
            if (dsField.Type == DashboardDataType.Time)
            {
                dateField.DateAggregationType = DashboardDateAggregationType.Minute;
            }
            else {
                dateField.DateAggregationType = DashboardDateAggregationType.Day;
            }
            return dateField;
        }

        /// <summary>
        /// Adds one bucketing expression to the given SELECT and GROUP BY lists and records its
        /// result metadata and alias mapping. It returns the name for ORDER BY: the delimited
        /// label, or the 1-based position with usePositionAlias. Non-date fields are logged and
        /// give null.
        /// </summary>
        private String ProcessDateAggregationField(SummarizationDateField dateField, DatasetField dsField, List<object> selectedFields,
              List<object> groupByClauses, DatasetMetadata tableMetadata)
        {
            Field f = DashboardModelUtils.GetField(filters, dateField.FieldName);
            if (dsField.Type != DashboardDataType.Date && dsField.Type != DashboardDataType.DateTime && dsField.Type != DashboardDataType.Time)
            {
                logger.Error("Field expected to be Date, DateTime or Time: {}", dateField.FieldName);
                return null;
            }

            bool localTimeZone;
            int fiscalYearStartMonth;
            // Time zone and fiscal year come from the same-named filter field's date-time
            // settings. Without them, UTC and a fiscal start month of 0 are used.
            if (f != null && f.Settings is DateTimeFieldSettings)
            {
                DateTimeFieldSettings dtSettings = (DateTimeFieldSettings)f.Settings;
                localTimeZone = dtSettings.DisplayInLocalTimeZone;
                fiscalYearStartMonth = dtSettings.DateFiscalYearStartMonth;
            }
            else {
                localTimeZone = false;
                fiscalYearStartMonth = 0;
            }

            String dateAggregation = BuildDateAggregationExpression(f, dateField, dsField, fiscalYearStartMonth,
                  dateField.DateAggregationType, localTimeZone, dsField.Type, dataLayerContext);
            // The position is read before the add, so it is the 1-based index this expression will
            // have. For example, with two columns selected it is 3.
            String position = NativeDataLayerUtility.IntToString(selectedFields.Count + 1);
            // The _rp_agg_ prefix keeps the bucket alias distinct from the raw column name.
            String label = aggregationAliasIsActualFieldName ? dateField.FieldName : "_rp_agg_" + dateField.FieldName;
            String safeLabel = GetSafeIdentifier(label);
            selectedFields.Add(dateAggregation + " AS " + safeLabel);
            if (SupportsGroupByAlias())
            {
                if (usePositionAlias)
                {
                    groupByClauses.Add(position);
                } else
                {
                    groupByClauses.Add(safeLabel);
                }
                
            }
            else
            {
                groupByClauses.Add(dateAggregation);
            }

            resultFieldIds.Add(dateField.FieldName);
            resultFieldLabels.Add(GetFieldLabel(dsField.Label, dateField.FieldName));
            resultFieldTypes.Add(dsField.Type);
            // Keyed by the delimited label even when a position is returned.
            definedAliases[safeLabel] = dateAggregation;
            if (usePositionAlias)
            {
                return position;
            }
            return safeLabel;
        }

        /// <summary>
        /// Row counting ignores the column, and the other two count forms need special syntax.
        /// Every other type goes through GetSqlAggregationFunction, so an unmapped type yields
        /// "?(...)".
        /// </summary>
        protected virtual string GetSelectClauseForAggregation(DashboardAggregationType aggregationType, string columnIdentifier)
        {
            switch(aggregationType)
            {
                case DashboardAggregationType.CountRows:
                    return "COUNT(*)";
                case DashboardAggregationType.CountNonEmpty:
                    return "COUNT(" + columnIdentifier + ")";
                case DashboardAggregationType.CountDistinct:
                    return "COUNT(DISTINCT " + columnIdentifier + ")";
                default:
                    return GetSqlAggregationFunction(aggregationType) + "(" + columnIdentifier + ")";
            }
        }

        /// <summary>
        /// Maps an aggregation type to an SQL function name; the count types map to COUNT.
        /// </summary>
        protected virtual String GetSqlAggregationFunction(DashboardAggregationType aggregationType)
        {
            switch (aggregationType)
            {
                case DashboardAggregationType.Avg:
                    return "AVG";
                case DashboardAggregationType.CountRows:
                case DashboardAggregationType.CountNonEmpty:
                case DashboardAggregationType.CountDistinct:
                    return "COUNT";
                case DashboardAggregationType.Max:
                    return "MAX";
                case DashboardAggregationType.Min:
                    return "MIN";
                case DashboardAggregationType.StDev:
                    return "STDEV";
                case DashboardAggregationType.Sum:
                    return "SUM";
                case DashboardAggregationType.Variance:
                    return "VARIANCE";
                default:
                    return "?";
            }
        }

        /// <summary>
        /// Uses the metadata expression for computed columns and the delimited field name
        /// otherwise, then defers to the string-based overload. The aggregation type used is the
        /// one on dateField, not the aggregationType argument.
        /// </summary>
        protected virtual String BuildDateAggregationExpression(Field field, SummarizationDateField dateField, DatasetField dsField, int fiscalYearStartMonth,
              DashboardDateAggregationType aggregationType, bool localTimeZone, DashboardDataType type, IDataLayerContext dataLayerContext)
        {
            String columnIdentifier;
            if (dsField.Expression != null)
            {
                columnIdentifier = dsField.Expression;
            }
            else {
                columnIdentifier = GetSafeIdentifier(dateField.FieldName);
            }
            return BuildDateAggregationExpression(columnIdentifier, fiscalYearStartMonth, dateField.DateAggregationType, localTimeZone, dsField.Type);
        }

        /// <summary>
        /// Returns Unix epoch seconds of the start of each bucket, computed with strftime on a
        /// column holding epoch seconds. Quarter and Semester build the bucket's first month as a
        /// date string; the others apply 'start of' or subtract minutes and seconds. Unsupported
        /// types are logged and give null.
        /// </summary>
        protected virtual String BuildDateAggregationExpression(String columnIdentifier, int fiscalYearStartMonth, DashboardDateAggregationType aggregationType,
              bool localTimeZone, DashboardDataType type)
        {
            // For local display, the value is read in local time and the final 'utc' modifier
            // converts the bucket start back, so buckets follow local boundaries.
            String epoch = localTimeZone ? ", 'unixepoch', 'localtime'" : ", 'unixepoch'";
            String utc = localTimeZone ? ", 'utc'" : "";
            // The year expression shifts back by fiscalStart - 1 months, so a date in a fiscal
            // year starting in April falls into the calendar year the fiscal year began in.
            if (aggregationType == DashboardDateAggregationType.Quarter ||
                  aggregationType == DashboardDateAggregationType.Semester)
            {
                StringBuilder sYear = new StringBuilder();
                sYear.Append("strftime('%Y', ");
                sYear.Append(columnIdentifier);
                sYear.Append(epoch);
                if (FilterUtility.IsValidFiscalYearStartMonth(fiscalYearStartMonth))
                {
                    sYear.Append(", '-");
                    sYear.Append(NativeDataLayerUtility.IntToString(fiscalYearStartMonth - 1));
                    sYear.Append(" months'");
                }
                sYear.Append(utc);
                sYear.Append(")");
                String yearExpression = NativeDataLayerUtility.GetStringFromBuilder(sYear);
                return BuildDateAggregationExpressionForMonthGrouping(columnIdentifier, fiscalYearStartMonth,
                      aggregationType == DashboardDateAggregationType.Semester ? "6" : "3", yearExpression, epoch, utc);
            }

            int monthMove = 0;
            // For fiscal years, shifting forward by 13 - start months, taking start of year, and
            // shifting back gives the fiscal year start. For example, start 4 gives a shift of 9:
            // May 2020 becomes Feb 2021, then Jan 2021, then Apr 2020; Feb 2020 becomes Nov 2020,
            // then Jan 2020, then Apr 2019.
            if (aggregationType == DashboardDateAggregationType.Year && FilterUtility.IsValidFiscalYearStartMonth(fiscalYearStartMonth))
            {
                monthMove = 13 - fiscalYearStartMonth;
            }

            String strftimemin;

            switch (aggregationType)
            {
                case DashboardDateAggregationType.Day:
                    strftimemin = "day";
                    break;
                case DashboardDateAggregationType.Month:
                    strftimemin = "month";
                    break;
                case DashboardDateAggregationType.Year:
                    strftimemin = "year";
                    break;
                case DashboardDateAggregationType.Hour:
                    strftimemin = "hour";
                    break;
                case DashboardDateAggregationType.Minute:
                    strftimemin = "minute";
                    break;
                default:
                    logger.Error("Invalid date aggregation: {}", NativeDataLayerUtility.IntToString((int)aggregationType));
                    return null;
            }

            String pre, post;
            if (monthMove > 0)
            {
                String move = NativeDataLayerUtility.IntToString(monthMove);
                pre = "'" + move + " months', ";
                post = ", '-" + move + " months' ";
            }
            else {
                pre = "";
                post = "";
            }

            StringBuilder query = new StringBuilder();
            query.Append("cast(strftime('%s', ");
            query.Append(columnIdentifier);
            query.Append(epoch);
            query.Append(", ");
            
            // Hour and minute buckets subtract the value's own minutes and seconds instead of
            // using a 'start of' modifier. Those amounts are read in UTC.
            if (aggregationType == DashboardDateAggregationType.Hour || aggregationType == DashboardDateAggregationType.Minute) {
                if (aggregationType == DashboardDateAggregationType.Hour) {
                    query.Append("'-' || strftime('%M', ");
                    query.Append(columnIdentifier);
                    query.Append(", 'unixepoch') || ' minutes'");
                    query.Append(utc);
                    query.Append(", ");
                }
                query.Append("'-' || strftime('%S', ");
                query.Append(columnIdentifier);
                query.Append(", 'unixepoch') || ' seconds'");
                query.Append(utc);
                query.Append(") as NUMERIC)");
            }else {
                query.Append(pre);
                query.Append(" 'start of ");
                query.Append(strftimemin);
                query.Append("' ");
                query.Append(post);
                query.Append(utc);
                query.Append(") as NUMERIC)");    
            }
            return NativeDataLayerUtility.GetStringFromBuilder(query);
        }

        /// <summary>
        /// Builds the first day of the quarter or semester as year-MM-01 and converts it to epoch
        /// seconds. For example, with fiscal start 4 and quarters, May 2020 shifted back 3 months
        /// is Feb, and (2 - 1) / 3 * 3 + 1 = 1. The result is 2020-01-01, and adding 3 months gives
        /// 2020-04-01.
        /// </summary>
        protected virtual String BuildDateAggregationExpressionForMonthGrouping(String columnIdentifier, int fiscalYearStartMonth, String groupSize,
              String yearExpression, String initialModifiers, String finalModifiers)
        {
            int monthMove = 0;
            if (FilterUtility.IsValidFiscalYearStartMonth(fiscalYearStartMonth))
            {
                monthMove = fiscalYearStartMonth - 1;
            }

            String pre, post;
            if (monthMove > 0)
            {
                String move = NativeDataLayerUtility.IntToString(monthMove);
                pre = ", '" + move + " months'";
                post = ", '-" + move + " months' ";
            }
            else {
                pre = "";
                post = "";
            }

            StringBuilder query = new StringBuilder();
            query.Append("cast(strftime('%s', ");
            query.Append(yearExpression);
            query.Append("||'-'||");
            // substr('00'||n, -2) left-pads the month number to two digits. For example, 1 becomes
            // 01 and 10 stays 10.
            query.Append("substr('00'||");
            query.Append("(((cast(strftime('%m',");
            query.Append(columnIdentifier);
            query.Append(initialModifiers);
            query.Append(post);
            query.Append(finalModifiers);
            query.Append(") as numeric)-1)/");
            query.Append(groupSize);
            query.Append("*");
            query.Append(groupSize);
            query.Append(")+1)");
            query.Append(",-2)");
            query.Append("||'-01'");
            // The forward shift undoes the earlier backward shift, turning the fiscal-relative
            // month back into a calendar date.
            query.Append(pre);
            query.Append(finalModifiers);
            query.Append(") as NUMERIC)");
            return NativeDataLayerUtility.GetStringFromBuilder(query);
        }

        /// <summary>
        /// True when there's nothing to summarize: the spec is null, or values, rows and columns
        /// are all null or empty.
        /// </summary>
        private static bool IsEmptySummarizationSpec(SummarizationSpec spec)
        {
            return spec == null || ((spec.Values == null || spec.Values.Count == 0)
                  && (spec.Rows == null || spec.Rows.Count == 0)
                  && (spec.Columns == null || spec.Columns.Count == 0));
        }

        /// <summary>
        /// Appends in order, keeps duplicates, and ignores a null source.
        /// </summary>
        private static void AddAllFields(List<SummarizationDimensionField> target, List<SummarizationDimensionField> source)
        {
            if (source == null || source.Count == 0)
            {
                return;
            }
            foreach (SummarizationDimensionField field in source)
            {
                target.Add(field);
            }
        }

        /// <summary>
        /// Reads the DataType entry from the field's properties. It returns null when the entry is
        /// absent or the properties are null.
        /// </summary>
        protected virtual String GetDatabaseType(Field field)
        {
            NativeTypedDictionary propertiesMap = field.Properties;
            if (propertiesMap != null && propertiesMap.ContainsKey("DataType"))
            {
                return (String)propertiesMap.GetObjectValue("DataType");
            }
            return null;
        }

        /// <summary>
        /// Turns a filter value into an SQL literal by dashboard type. Temporal values that aren't
        /// DateTime are written as numbers or strings. Null values and unhandled types give null,
        /// which callers skip.
        /// </summary>
        protected virtual String SerializeValue(Object value, DashboardDataType type, String databaseType)
        {
            if (value == null)
            {
                return null;
            }

            switch (type)
            {
                case DashboardDataType.String:
                    return SerializeStringValue((String)value, databaseType);
                case DashboardDataType.Number:
                    return SerializeNumberValue(value);
                case DashboardDataType.Date:
                    if (value is DateTime)
                    {
                        return SerializeDateValue((DateTime)value, false, false);
                    }
                    else
                    {
                        return SerializeNonDateTimeTemporalValue(value, databaseType);
                    }
                case DashboardDataType.DateTime:
                    if (value is DateTime)
                    {
                        return SerializeDateTimeValue((DateTime)value, false);
                    }
                    else
                    {
                        return SerializeNonDateTimeTemporalValue(value, databaseType);
                    }
                case DashboardDataType.Time:
                    if (value is DateTime)
                    {
                        return SerializeTimeValue((DateTime)value);
                    }
                    else
                    {
                        return SerializeNonDateTimeTemporalValue(value, databaseType);
                    }
            }
            return null;
        }

        /// <summary>
        /// Numbers pass through the numeric serializer; any other value is quoted as a string.
        /// </summary>
        private String SerializeNonDateTimeTemporalValue(Object value, String databaseType)
        {
            if (NativeDataLayerUtility.IsNumber(value))
            {
                return SerializeNumberValue(value);
            }
            return SerializeStringValue(value.ToString(), databaseType);
        }

        /// <summary>
        /// Any value whose text isn't numeric becomes 0, so only numeric text reaches the SQL.
        /// </summary>
        protected virtual String SerializeNumberValue(Object value)
        {
            String s = value.ToString();
            return NativeStringUtility.IsNumeric(s) ? s : "0";
        }

        protected virtual String SerializeStringValue(String value, String databaseType)
        {
            return "'" + EscapeStringValue(value) + "'";
        }

        /// <summary>
        /// Doubles single quotes, which SQL string literals need; it does nothing else to the
        /// value.
        /// </summary>
        protected virtual String EscapeStringValue(String value)
        {
            return value.ToString().Replace("'", "''");
        }

        /// <summary>
        /// The localTimeZone argument plays no part in the base formatting; only the dateTime flag
        /// picks date-time or date-only text.
        /// </summary>
        protected virtual String SerializeDateValue(DateTime value, bool dateTime, bool localTimeZone)
        {
            if (dateTime)
            {
                return "'" + dateTimeFormatter.FormatDateTime(value) + "'";
            }
            else {
                return "'" + dateTimeFormatter.FormatDate(value) + "'";
            }
        }

        protected virtual String SerializeDateTimeValue(DateTime value, bool localTimeZone)
        {
            return "'" + dateTimeFormatter.FormatDateTime(value) + "'";
        }

        protected virtual String SerializeTimeValue(DateTime value)
        {
            return "'" + dateTimeFormatter.FormatTime(value) + "'";
        }

        /// <summary>
        /// By default, field sorts are allowed only when the request isn't summarized.
        /// </summary>
        protected virtual bool CanAddOrderBy(String fieldName)
        {
            return !DashboardModelUtils.IsSummarized(summarizationSpec);
        }

        /// <summary>
        /// Every value other than Asc, including None, maps to DESC, so callers test for None
        /// first.
        /// </summary>
        private static String GetSortingText(DashboardSortingType sorting)
        {
            return sorting == DashboardSortingType.Asc ? "ASC" : "DESC";
        }

        /// <summary>
        /// An empty or null label falls back to the field name.
        /// </summary>
        private static String GetFieldLabel(String label, String defaultValue)
        {
            return label == null || label.Length == 0 ? defaultValue : label;
        }

        /// <summary>
        /// Looks up the normalized data type stored on the first same-named filter field that has
        /// one. The type test is false for a null list, so it then returns null.
        /// </summary>
        protected String GetDatabaseDataType(String fieldName)
        {
            if (filters is List<Field>)
            {
                foreach (Field f in filters)
                {
                    if (f.FieldName.Equals(fieldName))
                    {
                        Object dt = f.Properties.GetObjectValue(EngineConstants.NormalizedDataTypePropertyName);
                        if (dt != null)
                        {
                            return (String)dt;
                        }
                    }
                }
            }
            return null;
        }
    }
}
