/*
 * Builds a hierarchical ad hoc pivot table by running one tabular query per level and splicing
 * each child's rows under the parent rows they expand. The root builder splits its spec's rows
 * once into ad hoc rows and regular rows. Every descendant shares those lists and narrows its own
 * cloned spec to a single ad hoc row plus all regular rows. BuildData either hands off to a drill
 * builder one level deeper, or queries the service, turns column 0 into HierarchyCell objects,
 * runs the child builders and calls MergeData when they finish. A builder with no children returns
 * the queried table as is; at root level it first adds the ad hoc column and row descriptors.
 */
namespace Infragistics.ReportPlus.DataLayer.Engine.AdHoc
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Infragistics.ReportPlus.DataLayer.Engine;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DashboardModel;

    /// <summary>
    /// Subclasses decide how children are created, how cell unique names and the column label are
    /// formed, and the merged column type. This base class owns the querying, the merging and the
    /// row descriptor bookkeeping.
    /// </summary>
    internal abstract class HierarchyDataBuilderBase
    {
        /// <summary>
        /// Backing field for DrillDownLevels: the parent's count, plus one when this builder was
        /// created for a drill.
        /// </summary>
        private int _drillDownLevels;

        /// <summary>
        /// Set as the HierarchyUniqueName of every wrapped cell and used as the prefix of level
        /// unique names, for example "__adhoc:1".
        /// </summary>
        internal const string HierarchyUniqueName = "__adhoc";

        internal const string NullAxisMarker = "_rp_null";

        internal IDataLayerContext Context{get;set;}
        internal TabularDataService Service{get; set;}
        protected TabularDataServiceRequest BaseRequest{get;set;}
        protected TabularDataSpec DataSpec{get;set;}
        protected HierarchyDataBuilderBase ParentBuilder{get;set;}

        /// <summary>
        /// The single ad hoc row this builder queries, cloned from OriginalAdHocRows[Level] by
        /// UpdateDataSpecRows. Its drill down elements decide IsDrilling, and CreateAdHocColumn
        /// copies it into the merged column.
        /// </summary>
        internal SummarizationDimensionField SummarizationDimensionField { get; set; }     

        internal Field SummarizationField { get; set; }
        protected List<HierarchyDataBuilderBase> ChildBuilders{ get; set; }
        /// <summary>
        /// The root has level 0. Each child constructor sets the parent's level plus one, drill
        /// children included.
        /// </summary>
        internal int Level { get; set; }
        /// <summary>
        /// Set only after all child builders finish, from AdHocUtility.CalcLevelsCount over those
        /// children.
        /// </summary>
        public int LevelsCount { get; set; }
 
        public IDataTable Data { get; set; }

        /// <summary>
        /// The axis item passed when this child was created; null for the root. It becomes the
        /// suffix of level unique names.
        /// </summary>
        public string ExpandedItem { get; protected set; }

        /// <summary>
        /// Subtracted from Level to get the indentation. For example, a drill child of a level 0
        /// builder has Level 1, DrillDownLevels 1, and therefore indentation 0.
        /// </summary>
        protected int DrillDownLevels
        {
            get
            {
                return _drillDownLevels;
            }
            set
            {
                _drillDownLevels = value;
            }
        }

        /// <summary>
        /// When true, BuildData does not query for this builder and instead delegates to a child
        /// built for the first drill down element.
        /// </summary>
        public bool IsDrilling { get { return SummarizationDimensionField != null && SummarizationDimensionField.DrillDownElements != null && SummarizationDimensionField.DrillDownElements.Count > 0; } }
 

        /// <summary>
        /// Number of leading spec rows that InitOriginalRows treats as ad hoc rows.
        /// </summary>
        protected int AdHocFields { get; set; }

        /// <summary>
        /// CreateNewBuilder makes the drill child in BuildData. GetChildBuilderForExpandedItem
        /// returns the child whose rows belong after a parent row in MergeData, or null.
        /// GetCellUniqueName names cells when column 0 is wrapped.
        /// </summary>
        protected abstract HierarchyDataBuilderBase CreateNewBuilder(HierarchyDataBuilderBase parentBuilder, TabularDataServiceRequest baseRequest, string axisItem, bool isDrill);
        protected abstract DashboardDataType ResolveMergedColumnType();
        protected abstract HierarchyDataBuilderBase GetChildBuilderForExpandedItem(int rowIndex, IDataTable dataTable);
        protected abstract string GetCellUniqueName(TableCell originalCell);
        protected abstract string ConstructAdHocColumnLabel();

        /// <summary>
        /// ChildBuilders starts empty. Whatever this adds before the query result arrives is run
        /// and merged by BuildData.
        /// </summary>
        protected abstract void CreateChildBuilders();
       
        /// <summary>
        /// Clones made once by the root and shared by reference with every descendant.
        /// </summary>
        protected List<SummarizationDimensionField> OriginalAdHocRows { get; set; }
        protected List<SummarizationDimensionField> OriginalRegularRows { get; set; }

        /// <summary>
        /// Root builder: level 0, no parent, no expanded item.
        /// </summary>
        public HierarchyDataBuilderBase(IDataLayerContext context, TabularDataService service, TabularDataServiceRequest baseRequest)
        {
            InitBuilder(context, service, baseRequest, 0, null);
        }
        /// <summary>
        /// Child builder: takes context and service from the parent and inherits its drill count,
        /// adding one when isDrill is true.
        /// </summary>
        protected HierarchyDataBuilderBase(HierarchyDataBuilderBase parentBuilder, TabularDataServiceRequest baseRequest, string axisItem, bool isDrill)
        {
            ParentBuilder = parentBuilder;
            DrillDownLevels = parentBuilder.DrillDownLevels;
            if (isDrill)
            {
                DrillDownLevels = DrillDownLevels + 1;
            }
            InitBuilder(parentBuilder.Context, parentBuilder.Service, baseRequest, parentBuilder.Level + 1, axisItem);
        }

        /// <summary>
        /// Only the root reads its own spec. The first AdHocFields rows are cloned into
        /// OriginalAdHocRows and the rest into OriginalRegularRows; with AdHocFields 2 and rows A,
        /// B, C, the ad hoc rows are A and B and the regular row is C. Children copy the parent's
        /// list references, so the parent must run this before its children do.
        /// </summary>
        protected void InitOriginalRows()
        {
            if (ParentBuilder == null)
            {
                List<SummarizationDimensionField> rows = DataSpec.SummarizationSpec.Rows;
                OriginalAdHocRows = new List<SummarizationDimensionField>();
                OriginalRegularRows = new List<SummarizationDimensionField>();
                for (int i = 0; i < rows.Count; i++)
                {
                    SummarizationDimensionField sf = GetClonedSummarizationField(rows[i]);
                    if (i < this.AdHocFields)
                    {                        
                        OriginalAdHocRows.Add(sf);
                    }
                    else
                    {
                        OriginalRegularRows.Add(sf);
                    }
                }
            }
            else
            {
                this.OriginalAdHocRows = this.ParentBuilder.OriginalAdHocRows;
                this.OriginalRegularRows = this.ParentBuilder.OriginalRegularRows;
            }
        }

        /// <summary>
        /// Clones through IDashboardModelObject so a builder's spec does not hold the same row
        /// objects as the shared original lists.
        /// </summary>
        static SummarizationDimensionField GetClonedSummarizationField(SummarizationDimensionField sf)
        {
            return (SummarizationDimensionField)((IDashboardModelObject)sf).Clone();
        }

        /// <summary>
        /// Default value for PivotAdhocColumn.LevelsCount: the number of ad hoc rows.
        /// </summary>
        protected virtual int CalcLevelsCount()
        {
            return OriginalAdHocRows.Count;
        }
                
        /// <summary>
        /// Narrows this builder's cloned spec to the ad hoc row at index Level, followed by clones
        /// of all regular rows. It also clears AdHocFields so the service runs a plain query. With
        /// ad hoc rows A, B and regular row C, level 1 queries B, C. Level must be below
        /// OriginalAdHocRows.Count.
        /// </summary>
        protected virtual void UpdateDataSpecRows()
        {
            SummarizationDimensionField = GetClonedSummarizationField(OriginalAdHocRows[Level]);
            // Resolves the field behind the chosen ad hoc row by name among the spec's active
            // fields.
            SummarizationField = DashboardModelUtils.GetField(DashboardModelUtils.GetActiveFields(DataSpec), SummarizationDimensionField.FieldName);

            List<SummarizationDimensionField> newRows = new List<SummarizationDimensionField>();
            newRows.Add(SummarizationDimensionField);
            for (int j = 0; j < OriginalRegularRows.Count; j++)
            {
                newRows.Add(GetClonedSummarizationField(OriginalRegularRows[j]));
            }
            DataSpec.SummarizationSpec.Rows = newRows;
            DataSpec.SummarizationSpec.AdHocFields = null;
        }
                
        /// <summary>
        /// Results arrive asynchronously through handler or errorHandler; neither is called if the
        /// handle is cancelled before results are processed. When externalHandle is given it is
        /// reused, so a whole drill chain shares one handle.
        /// </summary>
        public TaskHandle BuildData(DataLayerDataTableSuccessBlock handler, DataLayerErrorBlock errorHandler, TaskHandle externalHandle)
        {
            TaskHandle internalHandle = externalHandle!=null?externalHandle:new TaskHandle();

            // A precondition error is reported synchronously, and no query is issued.
            ReportPlusError error = ValidatePreConditions();
            if (error != null)
            {
                errorHandler(error);
                return internalHandle;
            }

            // Wraps the base request with this builder's narrowed spec.
            InternalAdHocTabularDataServiceRequest newRequest = new InternalAdHocTabularDataServiceRequest(BaseRequest, DataSpec);

            // The drill child is built from this builder's request with isDrill true, so its
            // DrillDownLevels grows by one. Its result or error is passed straight through.
            if (IsDrilling)
            {
                HierarchyDataBuilderBase drillBuilder =
                    CreateNewBuilder(this,
                    newRequest,
                    SummarizationDimensionField.DrillDownElements[0], true);

                // Holds drillBuilder while its asynchronous build runs; each callback releases it
                // before forwarding.
                var retainer = Engine.Util.AsyncObjectRetainer.CreateRetainer();
                retainer.RetainObject(drillBuilder);

                drillBuilder.BuildData(
                    (data) => {
                        retainer.StopRetainingObject(drillBuilder);
                        handler(data);
                    },
                    (e) => {
                        retainer.StopRetainingObject(drillBuilder);
                        errorHandler(e);
                    },
                    internalHandle);
            }
            else
            {
                this.Context.TaskExecutor.ExecuteAsync(
                    ()=>{this.Service.GetDataForRequest(Context, newRequest, 
                            (object data) =>
                            {
                                // Stored before the cancellation check; MergeData and
                                // CreateAdHocColumn later read this table through Data.
                                this.Data = (IDataTable)data;

                                if (internalHandle.IsCancelled)
                                {
                                    return;
                                }

                                // Indentation ignores drill steps. For example, Level 2 with one
                                // drill level gives indentation 1.
                                int realLevel = this.Level - this.DrillDownLevels;

                                // Wraps column 0 with unique names and indentation before the
                                // children run. MergeData wraps it again with updateUniqueName
                                // false, which keeps these names.
                                this.UpdateDataColumnWithHierarchyCells((IDataTable)data, 0, realLevel, this.ExpandedItem, true);

                                //If the current builder has child builders, let them do their work and merge when done
                                if (this.ChildBuilders.Count > 0)
                                {
                                    AdHocUtility.ExecuteBuilders(
                                        this.ChildBuilders,
                                        0,
                                        () =>
                                        {
                                            if (internalHandle.IsCancelled)
                                            {
                                                return;
                                            }

                                            // Runs once every child builder has finished, so
                                            // LevelsCount and the merge see every child's Data.
                                            this.LevelsCount = AdHocUtility.CalcLevelsCount(this.ChildBuilders);
                                            var mergedData = MergeData();
                                            handler(mergedData);
                                        }, errorHandler, internalHandle);
                                }

                                //Otherwise the current builder is a tip that has no child builders.
                                else
                                {
                                    IDataTable result = null;

                                    //If this is the first builder and it has no child builders it means that 
                                    //the native query is evaluated. 
                                    //The first builder creates new DataColumn for the clearing label 
                                    //and a new table without expanded totals that has a RowDescriptor for each row
                                    if (this.IsRootLevel())
                                    {                                        
                                        // A root level builder with no children gets a table over
                                        // the same columns, whose schema column 0 is then replaced
                                        // by the ad hoc column.
                                        result = this.CreateAdHocTableWithNoExpansions((IDataTable)data);
                                        result.Columns[0] = (TableColumn)this.CreateAdHocColumn();

                                        //Track the rows for the root ad hoc column and once a new value comes - define row descriptor for it and the 
                                        //rows for the next generation
                                        SequentialRowsTracker rowTracker = new SequentialRowsTracker();
                                        // Each row's descriptor points to the first row of its run
                                        // of equal column 0 values. For example, the values X, X,
                                        // Y give descriptors 0, 0, 2.
                                        int rootRowIndex = 0;
                                        for (int i = 0; i < result.RowCount; i++)
                                        {
                                            string rowValue = result.GetFormattedValue(i, 0);
                                            if (rowTracker.TrackValue(rowValue))
                                            {
                                                //New generation determined
                                                rootRowIndex = i;                                                
                                            }
                                            ((HierarchyCell)result.GetDataColumn(0).cells[i]).RowDescriptor = new RowDescriptor(new int[]{ rootRowIndex });                                            
                                        }

                                       
                                        // With no children, no row can be expanded, so every cell
                                        // of the ad hoc column is marked collapsed.
                                        DataColumn adHocColumn = result.GetDataColumn(0);
                                        

                                        //If current is the root and there are no children to it we want to update the HierarchyCells of the column (that was just added)                                        
                                        for (int i = 0; i < result.RowCount; i++)
                                        {
                                            ((HierarchyCell)adHocColumn.cells[i]).IsExpanded = false;
                                        }
                            
                                    }
                                    else
                                    {
                                        // Below root level, the wrapped table is returned
                                        // unchanged for the parent to merge.
                                        result = (IDataTable) data;
                                    }                        

                                    handler(result);
                                }
                            }, (e) => { errorHandler(e); });
                    
                    }, errorHandler);
            }

            return internalHandle;
        }

        /// <summary>
        /// Returning a non-null error makes BuildData report it and skip the query.
        /// </summary>
        protected virtual ReportPlusError ValidatePreConditions()
        {
            return null;
        }


        /// <summary>
        /// Replaces the cells of column columnIndex with HierarchyCell objects. Existing hierarchy
        /// cells are updated in place, and only when updateUniqueName is true. Any other cell is
        /// wrapped, copying its value and formatted value.
        /// </summary>
        void UpdateDataColumnWithHierarchyCells(IDataTable dataTable, int columnIndex, int indentation, string expandedItem, bool updateUniqueName)
        {
            int rowCount = dataTable.RowCount;
            DataColumn dataColumn = dataTable.GetDataColumn(columnIndex);
            object[] newCells = new object[rowCount];

            for (int i = 0; i < rowCount; i++)
            {
                TableCell originalCell = dataTable.GetCell(i, columnIndex);
                HierarchyCell hierarchyCell = null;
                if (originalCell is HierarchyCell)
                {
                    hierarchyCell = (HierarchyCell)originalCell;
                    hierarchyCell.UniqueName = updateUniqueName ? GetCellUniqueName(originalCell) : hierarchyCell.UniqueName;
                    hierarchyCell.Indentation = updateUniqueName ? indentation : hierarchyCell.Indentation;
                }
                else
                {
                    hierarchyCell = new HierarchyCell();
                    hierarchyCell.FormattedValue = originalCell.FormattedValue;
                    hierarchyCell.Value = originalCell.Value;
                    hierarchyCell.HierarchyUniqueName = HierarchyUniqueName;
                    hierarchyCell.Indentation = updateUniqueName ? indentation : hierarchyCell.Indentation;
                    hierarchyCell.UniqueName = updateUniqueName ? GetCellUniqueName(originalCell) : hierarchyCell.UniqueName;
                    hierarchyCell.Caption = originalCell.FormattedValue;
                    hierarchyCell.LevelUniqueName = ConstructLevelUniqueName(expandedItem, indentation);
                    // Only the last row is a total, and only when the table reports a totals row.
                    hierarchyCell.IsTotal = i + 1 == dataTable.RowCount && dataTable.HasTotalsRow();                    
                }

                newCells[i] = hierarchyCell;
            }

            dataColumn.cells = newCells;
        }

        /// <summary>
        /// Produces "__adhoc:&lt;level&gt;", with ":&lt;expandedItem&gt;" appended when the item is
        /// non-empty. Level 1 with the item "East" gives "__adhoc:1:East".
        /// </summary>
        protected string ConstructLevelUniqueName(string expandedItem, int level)
        {
                string levelUniqueName = expandedItem;

                string regularDimensionsLevelName = HierarchyUniqueName + ":" + level;
          
                if (levelUniqueName != null && levelUniqueName != "")
                {
                    regularDimensionsLevelName = regularDimensionsLevelName + ":" + levelUniqueName;
                }

                return regularDimensionsLevelName;

        }

        /// <summary>
        /// Builds the column 0 schema for the result. Name and source field come from
        /// Data.Columns[0], which must be a FieldTableColumn, and the final label comes from
        /// ConstructAdHocColumnLabel. Data must already be set.
        /// </summary>
        protected PivotAdhocColumn CreateAdHocColumn()
        {
            PivotAdhocColumn pac = new PivotAdhocColumn();

            if (this.ChildBuilders != null && this.ChildBuilders.Count > 0)
            {
                pac.Label = this.Data.Columns[0].Label + " - " + this.ChildBuilders[0].Data.Columns[0].Label;
            }
            else
            {
                pac.Label = this.Data.Columns[0].Label;
            }

            pac.Label = this.ConstructAdHocColumnLabel();

            pac.Name = this.Data.Columns[0].Name;
            pac.SourceField = ((FieldTableColumn)this.Data.Columns[0]).SourceField;

            //Context
            pac.DimensionField = this.SummarizationDimensionField;
            pac.LevelsCount = this.CalcLevelsCount();
            pac.DrillDownLevels = this.DrillDownLevels;
            pac.Type = this.ResolveMergedColumnType();

            return pac;

        }

        /// <summary>
        /// The grand total row stays visible only at root level, and only if the spec had not
        /// already hidden it.
        /// </summary>
        protected void UpdateGrandTotals()
        {          
            bool showGrandTotals = !this.DataSpec.SummarizationSpec.HideGrandTotalRow && this.IsRootLevel();

            this.DataSpec.SummarizationSpec.HideGrandTotalRow = !showGrandTotals;
        }

        /// <summary>
        /// Level 0, or the direct child of a drilling builder, whose output is passed through as
        /// the parent's own.
        /// </summary>
        protected virtual bool IsRootLevel()
        {
            return (this.Level == 0 || (this.ParentBuilder != null && this.ParentBuilder.IsDrilling));
        }

        /// <summary>
        /// Row descriptors are recorded only by root level builders and drilling builders.
        /// </summary>
        protected bool ShouldTrackMetadata()
        {
            return (this.IsRootLevel() || this.IsDrilling);
        }

        /// <summary>
        /// The request's spec is cloned so that narrowing rows changes neither the base request nor
        /// sibling builders.
        /// </summary>
        void InitBuilder(IDataLayerContext context,
            TabularDataService service,
            TabularDataServiceRequest baseRequest,
            int level,
            string expandedItem)
        {
            this.ChildBuilders = new List<HierarchyDataBuilderBase>();
            this.Context = context;
            this.Service = service;
            this.BaseRequest = baseRequest;
            this.Level = level;
            this.ExpandedItem = expandedItem;

            this.DataSpec = (TabularDataSpec)baseRequest.DataSpec.Clone();
        }

        /// <summary>
        /// Returns a new table over the same schema and the same DataColumn objects, with the same
        /// row count and totals flag.
        /// </summary>
        private IDataTable CreateAdHocTableWithNoExpansions(IDataTable data)
        {
            List<Object> newColumns = new List<object>();
            int i = 0;
            while (i < data.ColumnCount)
            {
                newColumns.Add(data.GetDataColumn(i++));
            }
            List<Object> newCells = new List<object>();
            for (int j = 0; j < data.RowCount; j++)
            {
                newCells.Add(new int[] { j });
            }
            return new DataTable(Context, data.Columns, newColumns, data.RowCount, data.HasTotalsRow());
           
        }

        /// <summary>
        /// Walks the parent rows while tracking runs of equal column 0 values. When a row ends its
        /// run and GetChildBuilderForExpandedItem returns a child, every column of that child is
        /// spliced in right after the row. The child is then removed from ChildBuilders and row
        /// skips the inserted rows. Data is rebuilt after each insert, so RowCount grows and the
        /// loop still reaches the later parent rows.
        /// </summary>
        private IDataTable MergeData()
        {
            List<TableColumn> orderedColumns = new List<TableColumn>();

            PivotAdhocColumn adHocColumn = this.CreateAdHocColumn();
            orderedColumns.Add(adHocColumn);

            for (int t = 1; t < this.Data.ColumnCount; t++)
            {
                orderedColumns.Add(this.Data.GetColumn(t));
            }

            // Rewraps column 0 with updateUniqueName false, so names and indentation set in
            // BuildData are kept.
            this.UpdateDataColumnWithHierarchyCells(this.Data, 0, this.Level - this.DrillDownLevels, this.ExpandedItem, false);

            List<object> childColumns = new List<object>();
            for (int j = 0; j < this.Data.ColumnCount; j++)
            {
                childColumns.Add(this.Data.GetDataColumn(j));
            }

            int row = 0;
            int rowIndex = 0;
            var expandedItems = this.SummarizationDimensionField.ExpandedItems;

                        
            // One entry per merged row, indexed by merged row position.
            List<object> rowDescriptorsVector = null;
            if (ShouldTrackMetadata())
            {
                rowDescriptorsVector = new List<object>();
            }

            SequentialRowsTracker rowTracker = new SequentialRowsTracker();
            
            // Descriptor root for the current run; it holds the merged position of the run's
            // first row.
            int currentRoot = -1;
            while (row < this.Data.RowCount)
            {

                String col1Value = this.Data.GetFormattedValue(row, 0);
                bool newRootAppeared = rowTracker.TrackValue(col1Value);

                //if the data table has child builders and current row is one of the builders' row
                HierarchyDataBuilderBase builder = this.GetChildBuilderForExpandedItem(row, this.Data);               

                // Null past the last row, so CheckIsLast treats the final row as the end of its
                // run.
                String col1ValueNextRow = this.Data.RowCount > row + 1 ? this.Data.GetFormattedValue(row + 1, 0) : null;

                // Only the first row of a run can be marked expanded, and only when it has a child
                // and this builder is not drilling.
                if (newRootAppeared)
                {
                    //From all rows choose which will be marked as expanded
                    ((HierarchyCell)((DataColumn)childColumns[0]).cells[row]).IsExpanded = builder != null && !IsDrilling;
                    currentRoot = row;
                }

                if (ShouldTrackMetadata())
                {
                    // A parent row's descriptor holds only its run root.
                    rowDescriptorsVector.Add(new int[1]);
                    ((int[])rowDescriptorsVector[row])[0] = currentRoot;
                }


                // The child is merged only after the last row of the run. CheckIsLast also clears
                // the tracker, so the next row starts a new run.
                if (builder != null /* Has a child to merge data with*/ && rowTracker.CheckIsLast(col1ValueNextRow))
                {
                    int childSize = builder.Data.RowCount;
                    if (ShouldTrackMetadata())
                    {
                        //Update row descriptors
                        int currentIndentation = 1;
                        // Each child row gets a path that starts with the run root and this parent
                        // row. A deeper indentation pushes row + i, the merged index of the
                        // preceding child row, and a shallower one pops an entry. With parent row
                        // 5, root 4 and child indentations 1, 2, 2, 1, the paths are [4,5],
                        // [4,5,6], [4,5,6], [4,5].
                        List<object> rowDescriptorIndexes = new List<object>();
                        rowDescriptorIndexes.Add(currentRoot);
                        rowDescriptorIndexes.Add(row);

                        for (int i = 0; i < builder.Data.RowCount; i++)
                        {
                            HierarchyCell hierarchyCell = (HierarchyCell)builder.Data.GetCell(i, 0);

                            if (hierarchyCell.Indentation > currentIndentation)
                            {
                                rowDescriptorIndexes.Add(row + i);
                                currentIndentation++;
                            } else if (hierarchyCell.Indentation < currentIndentation)
                            {
                                rowDescriptorIndexes.RemoveAt(rowDescriptorIndexes.Count - 1);
                                currentIndentation--;
                            }



                            if (i < builder.Data.RowCount-1)
                            {
                                HierarchyCell nextRowHierarcyCell = (HierarchyCell)builder.Data.GetCell(i + 1, 0);
                                // A child row is expanded when the next child row is indented
                                // deeper. The last child row is left as is.
                                hierarchyCell.IsExpanded = hierarchyCell.Indentation < nextRowHierarcyCell.Indentation;
                            }

                            rowDescriptorsVector.Add(AdHocUtility.ToIntArray(rowDescriptorIndexes));
                        }

                    }

                    // Child rows are inserted starting at index row, which is now the position
                    // right after the parent row.
                    row = row + 1;

                    for (int j = 0; j < this.Data.ColumnCount; j++)
                    {

                        DataColumn masterColumn = (DataColumn)childColumns[j];

                        //If we have clashing columns promote the clashing child column
                        DataColumn childColumn = this.FindOrCreateMatchingChildColumn(j, builder.Data, masterColumn.cells != null);
                        // Each parent column is merged with the matched child column at the insert
                        // position.
                        childColumns[j] = (object)AdHocUtility.MergeDataColumns(masterColumn, childColumn, row, adHocColumn);

                    }

                    // Skips past the inserted child rows to the next original parent row.
                    row = row + builder.Data.RowCount;
                    // Removed so the same child is not matched and merged again.
                    AdHocUtility.RemoveAlredyProccessedBuilder(ChildBuilders, builder);

                    // Rebuilds Data over the merged columns, with childSize more rows.
                    this.Data = new DataTable(this.Context, this.Data.Columns, childColumns, this.Data.RowCount + childSize, this.Data.HasTotalsRow());
                }
                else
                {

                    row = row + 1;
                }

                rowIndex++;
            }

            // At this point row equals the merged row count, with one descriptor per row.
            if (ShouldTrackMetadata())
            {
                for (int i = 0; i < row; i++)
                {
                    ((HierarchyCell)((DataColumn)childColumns[0]).cells[i]).RowDescriptor = new RowDescriptor((int[])rowDescriptorsVector[i]);
                }
            }
            // The schema uses the ad hoc column first and keeps this table's other columns.
            return new DataTable(this.Context, orderedColumns, childColumns, row, this.Data.HasTotalsRow());


        }


        /// <summary>
        /// Matches the child column to parent column indexOfParentColumn by Name, searching from
        /// index 1. needsCells is true when the parent column already has cells, and it makes the
        /// returned column carry cells too.
        /// </summary>
        DataColumn FindOrCreateMatchingChildColumn(int indexOfParentColumn, IDataTable childData, bool needsCells)
        {
            if (indexOfParentColumn == 0)
            {
                // The first column represents the clearing label for the current level and
                // will always be different from the corresponding clearing label of the child data.
                // This clearing label will be overwritten later by the corresponding clearing 
                // label of the parent data, not the child data.
                // Return the cells for the child's clearing label column and let the parent data handle the rest.
                if (!needsCells)
                {
                    return childData.GetDataColumn(0);
                }
                return DashboardModelUtils.EnsureDataColumnCells(childData, 0);
            }

            TableColumn column = Data.Columns[indexOfParentColumn];
            for (int i = 1; i < childData.Columns.Count; i++)
            {
                if (childData.Columns[i].Name == column.Name)
                {
                    if (!needsCells)
                    {
                        return childData.GetDataColumn(i);
                    }
                    return DashboardModelUtils.EnsureDataColumnCells(childData, i);
                }
            }

            // Every column in the parent data must be represented by a column in the child data.
            // Any column from the parent data that is not found in the child data
            // needs to be added to the child data, adding a "fill" of null cells 
            // equal to the number of rows in the child data.

            DataColumn column2 = Data.GetDataColumn(indexOfParentColumn);
            TableSchemaColumn newSchemaColumn = new TableSchemaColumn(column2.name, column2.label, column2.type);
            DataColumn newDataColumn;
            int rowCount = childData.RowCount;

            // Columns with a numeric values array are padded with NaN; other columns are padded
            // with wrapped nulls.
            if (column2.values != null)
            {
                double[] cellValues = new double[childData.RowCount];
                for (int j = 0; j < rowCount; j++)
                {
                    cellValues[j] = double.NaN;
                }
                newDataColumn = new DataColumn(newSchemaColumn, cellValues);
            }
            else
            {
                object[] cellValues2 = new object[childData.RowCount];
                for (int k = 0; k < rowCount; k++)
                {
                    cellValues2[k] = NativeDataLayerUtility.WrapNull(null);
                }
                newDataColumn = new DataColumn(newSchemaColumn, cellValues2);
            }

            if (needsCells)
            {
                FillEmptyCells(newDataColumn, rowCount);
            }

            return newDataColumn;
        }


        /// <summary>
        /// Gives the column one TableCell per row. For numeric columns each cell has empty
        /// formatted text and a NaN value.
        /// </summary>
        private static void FillEmptyCells(DataColumn column, int rowCount)
        {
            object[] cells = new object[rowCount];
            if (column.values != null)
            {
                for (int i = 0; i < rowCount; i++)
                {
                    TableCell cell = new TableCell();
                    cell.FormattedValue = "";
                    cell.Value = double.NaN;
                    cells[i] = cell;
                }
            }
            else
            {
                for (int i = 0; i < rowCount; i++)
                {
                    cells[i] = new TableCell();
                }
            }
            column.cells = cells;
        }
    }
}
