/*
 * Runs an OLAP-style data source over flat in-memory items. It discovers cube metadata from a flat
 * data provider and watches the column, row, filter and measure collections through change
 * handlers. Those handlers only set dirty flags, resize the list of axis-provider slots and prune
 * pending expand/collapse positions. OnUpdate later reads and clears the flags, builds or reuses
 * one axis provider per non-empty axis, and either evaluates a whole new Result or merges a
 * partial axis for one expanded member into the cached ResultView. Member lookups add their
 * results to the shared cube cache under a lock.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Collections.Specialized;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using System.Threading.Tasks;
using Infragistics.Common;

namespace Infragistics.Olap.FlatData
{
    /// <summary>
    /// Axis providers are kept by position. Slot 0 serves columns when columns are non-empty,
    /// otherwise rows. Slot 1 serves rows only when columns also have items. The result axis names
    /// "Axis0" and "Axis1" follow the same order.
    /// </summary>
    internal class FlatDataSourceInternal : OlapDataSourceInternal
    {
        #region private members
        private IFlatDataProvider _dataProvider;
        /// <summary>
        /// The provider is built on first access from DataProviderFactory, which the constructor
        /// sets from the options. The explicit cast throws InvalidCastException if the factory
        /// returns something other than an IFlatDataProvider.
        /// </summary>
        public IFlatDataProvider DataProvider
        {
            get
            {
                if (this._dataProvider == null)
                {
                    this._dataProvider = (IFlatDataProvider)DataProviderFactory.CreateDataProvider();
                }
                return this._dataProvider;
            }
        }
        /// <summary>
        /// Serialises the cube-cache updates made by the member-discovery continuations, which can
        /// run on thread-pool threads at the same time.
        /// </summary>
        private object _locker = new object();
        /// <summary>
        /// Holds one slot per non-empty row or column axis. A slot can stay null until OnUpdate
        /// first needs a provider for it. UpdateAxisProvidersList keeps the length right, and
        /// SetAxisProvider only overwrites existing slots.
        /// </summary>
        private IList<FlatDataAxisProvider> _axisProviders = new List<FlatDataAxisProvider>();
        #endregion

        public FlatDataSourceInternal(FlatDataSourceOptions options)
            : base(options)
        {
            this.FlatDataSourceOptions = options;
            // The DataProvider getter reads this factory the first time it is used, so it must be
            // assigned before any discovery or evaluation call.
            DataProviderFactory = options.DataProviderFactory;
        }

        protected override IOlapDataProviderFactory CreateOlapDataProviderFactory()
        {
            // The default factory is built from the options' items and metadata, so it reads
            // FlatDataSourceOptions and needs that property to be set.
            return new DefaultFlatDataProviderFactory(this.FlatDataSourceOptions.ItemsSource, this.FlatDataSourceOptions.DataSourceMetadata);
        }

        public FlatDataSourceOptions FlatDataSourceOptions { get; private set; }

        /// <summary>
        /// A second call returns the cached metadata tree in an already completed task. The first
        /// call wires the four collection-change handlers and then runs three steps in order: load
        /// cubes, select the first cube, initialise the axes.
        /// </summary>
        protected override Task<MetadataTreeItem> OnInitialize()
        {
            var tcs = new TaskCompletionSource<MetadataTreeItem>();
            if (this.IsInitialized)
            {
                tcs.SetResult(this.MetadataTree);
                return tcs.Task;
            }

            ((INotifyCollectionChanged)ColumnAxis).CollectionChanged += ColumnsAxisChanged;
            ((INotifyCollectionChanged)RowAxis).CollectionChanged += RowsAxisChanged;
            ((INotifyCollectionChanged)Filters).CollectionChanged += FiltersAxisChanged;
            ((INotifyCollectionChanged)Measures).CollectionChanged += MeasuresAxisChanged;

            // First() needs LoadCubes to have produced at least one cube. Each step starts only
            // after the previous task, so axes are initialised against the selected cube.
            return this.LoadCubes(null)
                .ContinueWithTask(t => this.OnSetCube(this.Cubes.First().Name))
                .ContinueWithTask(t => this.InitializeAxes());
        }

        /// <summary>
        /// Starts all five discovery requests at once and fills one shared cache when every request
        /// has finished.
        /// </summary>
        protected override Task CacheCubeMetaItems()
        {
            var provider = this.DataProvider;
            // The order of this list matters: the continuation below casts each task by its index,
            // so adding or reordering requests means changing both places.
            var tasks = new List<Task>();
            //for index 0
            tasks.Add(((IOlapDiscoverDataProvider)provider).DiscoverDimensionsAsync(null, null));
            //for index 1
            tasks.Add(((IOlapDiscoverDataProvider)provider).DiscoverHierarchiesAsync(null, null));
            //for index 2
            tasks.Add(((IOlapDiscoverDataProvider)provider).DiscoverLevelsAsync(null, null));
            //for index 3
            tasks.Add(((IOlapDiscoverDataProvider)provider).DiscoverMeasuresAsync(null, null));

            //for index 4
            tasks.Add(((IOlapDiscoverDataProvider)provider).DiscoverKpisAsync(null, null));

            Task[] taskArray = new Task[tasks.Count];
            tasks.CopyTo(taskArray, 0);

            CubeMetaItemsCache cubeCache = new CubeMetaItemsCache();
            // The cache is published before the discoveries finish. Code that reads CubeCache
            // before the returned task completes sees its collections still unset.
            this.CubeCache = cubeCache;
            TaskFactory factory = new TaskFactory();
            // ContinueWhenAll also runs when a task has faulted. Reading Result on that task then
            // throws AggregateException, which faults the returned task, and the later assignments
            // are not made.
            return factory.ContinueWhenAll(taskArray, t =>
                {
                    var taskDims = (Task<IEnumerable<Dimension>>)t[0];
                    var taskHiers = (Task<IEnumerable<Hierarchy>>)t[1];
                    var taskLevels = (Task<IEnumerable<Level>>)t[2];
                    var taskMeasures = (Task<IEnumerable<Measure>>)t[3];
                    var taskKpis = (Task<IEnumerable<Kpi>>)t[4];

                    cubeCache.Measures = taskMeasures.Result;
                    cubeCache.DimensionItems = taskDims.Result;
                    cubeCache.HierarchyItems = taskHiers.Result;
                    cubeCache.LevelItems = taskLevels.Result;
                    cubeCache.Kpis = taskKpis.Result;
                });
        }

        /// <summary>
        /// Clears cached position subtrees on the axis that hosts the measure list, so positions
        /// built for the old measure layout are not reused. The index starts at 0 and moves past
        /// columns only when columns exist, so rows use slot 1 only when both axes are present.
        /// </summary>
        private void UpdateAxisProvidersCache(Boolean hasColumns, Boolean hasRows)
        {
            int index = 0;
            int measuresIndex = MeasureListIndex;
            if (hasColumns)
            {
                var provider = this.GetAxisProvider(index);
                if (provider != null)
                {
                    if (this.MeasureListLocation == MeasureListLocation.Columns && measuresIndex > -1)
                    {
                        PositionItemInfo<string, object> hostPosition = provider.PositionResolver.RootPositionInfo;
                        if (hostPosition != null)
                        {
                            // Positions are cleared at the level just before the measure list. For
                            // example, with MeasureListIndex 2 on columns, every node under the
                            // root whose PositionItemIndex is 1 is emptied.
                            RemovePositionsAtIndex(hostPosition, measuresIndex - 1);
                        }
                    }
                }
                index++;
            }
            if (hasRows)
            {
                var provider = this.GetAxisProvider(index);
                if (provider != null)
                {
                    if (this.MeasureListLocation == MeasureListLocation.Rows && measuresIndex > -1)
                    {
                        PositionItemInfo<string, object> hostPosition = provider.PositionResolver.RootPositionInfo;
                        if (hostPosition != null)
                        {
                            RemovePositionsAtIndex(hostPosition, measuresIndex - 1);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Walks the position tree depth first. When a node matches maxValidIndex it is cleared and
        /// its children are not visited. When it does not match, the search continues into each
        /// child.
        /// </summary>
        private void RemovePositionsAtIndex(PositionItemInfo<string, object> hostPosition, int maxValidIndex)
        {
            if (hostPosition.PositionItemIndex == maxValidIndex)
            {
                hostPosition.Clear();
            }
            else
            {
                foreach (PositionItemInfo<string, object> childPosition in hostPosition.Values)
                {
                    RemovePositionsAtIndex(childPosition, maxValidIndex);
                }
            }
        }

        /// <summary>
        /// Checks area uniqueness, handles the no-axes and nothing-changed shortcuts, refreshes the
        /// axis providers whose inputs changed, clears the dirty flags, and passes the combined
        /// filter elements to GetResult.
        /// </summary>
        protected override Task<Result> OnUpdate()
        {
            // A conflict is reported as a faulted task carrying InvalidOperationException, not as
            // a thrown exception, so callers see it when they await.
            string error = VerifyAreaItemsUniqueness();
            if (!String.IsNullOrEmpty(error))
            {
                Task<Result> promise = null;
                var tcs = new TaskCompletionSource<Result>();
                tcs.SetException(new InvalidOperationException(error));
                promise = tcs.Task;
                return promise;
            }

            bool hasColumns = ColumnAxis.Count > 0;
            bool hasRows = RowAxis.Count > 0;
            // With no rows, no columns and no measures, an empty Result is stored and wrapped in a
            // ResultView, and pending changes are discarded without calling the provider.
            if ((!hasRows && !hasColumns) && this.Measures.Count == 0)
            {
                Result resultNoAxes = new Result() { IsEmpty = true };
                Task<Result> promise = null;
                var tcs = new TaskCompletionSource<Result>();
                tcs.SetResult(resultNoAxes);
                promise = tcs.Task;
                this.ResultView = new ResultView(resultNoAxes, resultNoAxes, false, false);
                this.Result = resultNoAxes;
                this.ClearPendingChanges();
                return promise;
            }

            // The flags are read here, before the provider refresh below resets them, so this
            // snapshot decides whether any work is needed.
            bool columnsChanged = IsColumnsAxisChanged;
            bool rowsChanged = IsRowsAxisChanged;
            bool measuresChanged = IsMeasuresAxisChanged || IsMeasureListIndexChanging;
            bool filtersChanged = IsFiltersAxisChanged;
            bool hasPositionsToExpand = GetPositionsToExpand().Count > 0;
            bool hasPositionsToCollapse = GetPositionsToCollapse().Count > 0;
            bool hasMembersSelectionChagnes = this.MembersSelectionChangedList.Count > 0;

            // When nothing is pending, the previous Result is returned unchanged and no provider
            // or cache is touched.
            if (!columnsChanged && !rowsChanged && !measuresChanged && !filtersChanged && !hasPositionsToExpand && !hasPositionsToCollapse && !hasMembersSelectionChagnes)
            {
                var tcs = new TaskCompletionSource<Result>();
                tcs.SetResult(this.Result);
                return tcs.Task;
            }

            //recreate axis providers when there's an outstanding measures axis change
            if (this.IsMeasuresAxisChanged)
            {
                // This must run while IsMeasuresAxisChanged is still true; the flag is reset a few
                // lines below.
                UpdateAxisProvidersCache(hasColumns, hasRows);
            }

            FlatDataAxisProvider columnProvider = null;
            FlatDataAxisProvider rowProvider = null;
            int indexToUse = 0;
            String axisName = "Axis0";
            Boolean forceColumnsChange = this.IsColumnsAxisChanged;
            // A change of measures forces the column provider to be rebuilt when the measure list
            // sits on the columns, even if the columns collection itself did not change.
            if (this.IsMeasuresAxisChanged && hasColumns && this.MeasureListIndex > -1 && this.MeasureListLocation == MeasureListLocation.Columns)
            {
                forceColumnsChange = true;
            }
            // Returns null when the axis is empty. When the axis is unchanged it returns the
            // provider already in the slot, which may still be null.
            columnProvider = this.GetAxisProvider(this.ColumnAxis, forceColumnsChange, indexToUse);
            this.IsColumnsAxisChanged = false;
            // The slot index and axis name move forward only when a column provider exists. For
            // example, with columns empty and rows holding one hierarchy, rows use slot 0 and the
            // name "Axis0".
            if (columnProvider != null)
            {
                indexToUse++;
                axisName = "Axis1";
            }

            Boolean forceRowsChange = this.IsRowsAxisChanged;
            // Same forced rebuild as for columns, applied when the measure list is placed on rows.
            if (this.IsMeasuresAxisChanged && hasRows && this.MeasureListIndex > -1 && this.MeasureListLocation == MeasureListLocation.Rows)
            {
                forceRowsChange = true;
            }
            rowProvider = this.GetAxisProvider(this.RowAxis, forceRowsChange, indexToUse);
            this.IsRowsAxisChanged = false;
            if (rowProvider != null)
            {
                // Renames the row axis to match its position, because the name depends on whether
                // a column provider came first.
                if (rowProvider.Axis != null)
                    rowProvider.Axis.Name = axisName;
                indexToUse++;
            }

            this.IsMeasuresAxisChanged = false;
            this.IsFiltersAxisChanged = false;

            // Filters from all three areas are merged into one list. GetResult only pushes it to
            // the provider when member selections changed.
            IList<AxisElement> axisElements = new List<AxisElement>();
            foreach (AxisElement element in this.ColumnFilters)
            {
                axisElements.Add(element);
            }
            foreach (AxisElement element in this.RowFilters)
            {
                axisElements.Add(element);
            }
            foreach (AxisElement element in this.FilterFilters)
            {
                axisElements.Add(element);
            }

            return this.GetResult(axisElements, hasColumns, hasRows, hasPositionsToExpand, hasPositionsToCollapse, columnProvider, rowProvider);
        }

        /// <summary>
        /// Serves pending expand/collapse positions incrementally when there are any. Otherwise it
        /// runs a full evaluation of the column and row providers with the measures and replaces
        /// the ResultView.
        /// </summary>
        private Task<Result> GetResult(IList<AxisElement> axisElements, Boolean hasColumns, Boolean hasRows, Boolean hasPositionsToExpand, Boolean hasPositionsToCollapse, FlatDataAxisProvider columnsProvider, FlatDataAxisProvider rowsProvider)
        {
            // Selection changes are pushed to the provider, and the metadata of every axis
            // provider is reset, before any evaluation, so results reflect the new member
            // selection.
            if (MembersSelectionChangedList.Count > 0)
            {
                ((FlatDataProvider)DataProvider).UpdateSelection(axisElements);

                foreach (FlatDataAxisProvider axis in _axisProviders)
                {
                    axis.ResetAxisMetadata();
                }
                this.MembersSelectionChangedList.Clear();
            }

            // Expansions and collapses that the cached ResultView can serve are applied first and
            // removed from the pending lists. Only the expansions that remain below need a
            // provider query.
            ExpandTupleMembers(hasColumns, hasRows);
            CollapseTupleMembers(hasColumns, hasRows, true);

            if (hasPositionsToExpand || hasPositionsToCollapse)
            {
                Task<Result> promise = null;

                if (hasColumns)
                {                    
                    IList<PositionInfo> positions = GetPositionsToExpand();
                    // Only the first pending column position is queried in one update. It is
                    // removed from the pending list before the asynchronous work starts.
                    IList<PositionInfo> filteredPositions = positions.Where(pi => pi.AxisName == "Axis0").ToList();
                    if (filteredPositions.Count > 0)
                    {
                        PositionInfo positionInfo = filteredPositions[0];
                        positions.Remove(positionInfo);

                        // Axes[0] is taken as the column axis here, which matches "Axis0" whenever
                        // columns are present.
                        Infragistics.Olap.Core.Data.Tuple tuple = this.Result.Axes[0].Tuples[positionInfo.TupleIndex];
                        AxisMember member = tuple.Members[positionInfo.MemberIndex];                        

                        // The partial provider builds an axis only for the children of this one
                        // member. It is evaluated against the full row provider, so only the new
                        // cells are fetched.
                        FlatDataPartialAxisProvider partialColumnAxisProvider = new FlatDataPartialAxisProvider(DataProvider, ColumnAxis, member, CubeCache);
                        promise = partialColumnAxisProvider.GenerateAxis("Axis0")
                            .ContinueWithTask(t => ((FlatDataProvider)DataProvider).EvaluateResult(partialColumnAxisProvider, rowsProvider, Measures))
                            .ContinueWithTask(t =>
                            {
                                // When the partial result has no tuples on the column axis, the
                                // member's DisplayInfo is set to 0.
                                if (GetResultAxis("Axis0", t.Result).Tuples.Count == 0)
                                {
                                    member.DisplayInfo = 0;
                                }
                                var prevResultView = this.ResultView;
                                // Extend merges the partial result into the cached view. The
                                // expansion state is then copied from the previous view and the
                                // clicked position is marked expanded, before the full column
                                // provider takes in the partial one.
                                this.ResultView = this.ResultView.Extend(t.Result, "Axis0");
                                this.Result = this.ResultView.VisibleResult;
                                ResultViewHelper.SyncPositionExpansionState("Axis0", prevResultView, this.ResultView);
                                ResultViewHelper.SetPositionIsExpaned(positionInfo, true, this.ResultView);
                                columnsProvider.ExtendWith(partialColumnAxisProvider);
                                columnsProvider.Axis = this.GetResultAxis("Axis0", this.Result);

                                var tcs = new TaskCompletionSource<Result>();
                                tcs.SetResult(this.ResultView.VisibleResult);
                                ResultViewHelper.SetPositionIsExpaned(positionInfo, true,columnsProvider.PositionResolver, this.ResultView.VisibleResult);
                                return tcs.Task;
                            });
                    }
                }
                if (hasRows)
                {
                    // The row axis is "Axis1" when columns exist and "Axis0" otherwise. Filtering
                    // by that name keeps column positions out of the row expansion.
                    String expandAxisName = hasColumns ? "Axis1" : "Axis0";
                    //filter positions so that actually we only expand members from the rows
                    IList<PositionInfo> positions = GetPositionsToExpand();
                    IList<PositionInfo> filteredPositions = positions.Where(pi => pi.AxisName == expandAxisName).ToList();
                    if (hasPositionsToExpand && filteredPositions.Count > 0)
                    {
                        PositionInfo positionInfo = filteredPositions[0];
                        positions.Remove(positionInfo);

                        // The tuple is found by axis name, not by index, because the row axis
                        // moves between index 0 and 1.
                        Infragistics.Olap.Core.Data.Tuple foundTuple = this.Result.Axes.Where(ax => ax.Name == expandAxisName).First().Tuples[positionInfo.TupleIndex];
                        AxisMember member = foundTuple.Members[positionInfo.MemberIndex];
 
                        FlatDataPartialAxisProvider partialRowAxisProvider = new FlatDataPartialAxisProvider(DataProvider, RowAxis, member, CubeCache);
                        Task<Axis> promiseAxis;
                        // A row expansion is chained after any column expansion, so the two run
                        // one after the other. The row step then reads the ResultView and
                        // columnsProvider already updated by the column step.
                        if (promise != null)
                        {
                            promiseAxis = promise.ContinueWithTask(t => partialRowAxisProvider.GenerateAxis(expandAxisName));
                        }
                        else
                        {
                            promiseAxis = partialRowAxisProvider.GenerateAxis(expandAxisName);
                        }
                        // The full column provider is used here. It is null when there are no
                        // columns, and only the new row members are evaluated.
                        promise = promiseAxis.ContinueWithTask(t => ((FlatDataProvider)DataProvider).EvaluateResult(columnsProvider, partialRowAxisProvider, Measures))
                            .ContinueWithTask(t =>
                            {
                                // The view is built from the current Result when no earlier full
                                // evaluation created one.
                                if (this.ResultView == null)
                                {
                                    this.ResultView = new ResultView(this.Result, this.Result, hasColumns, hasRows);
                                }

                                // The axis name is taken from the view's HasColumns flag, so it
                                // follows the layout the cached view was built with.
                                String axName = this.ResultView.HasColumns ? "Axis1" : "Axis0";

                                if (GetResultAxis(axName, t.Result).Tuples.Count == 0)
                                {
                                    member.DisplayInfo = 0;
                                }

                                var prevResultView = this.ResultView;
                                this.ResultView = this.ResultView.Extend(t.Result, axName);
                                this.Result = this.ResultView.VisibleResult;
                                ResultViewHelper.SyncPositionExpansionState(axName, prevResultView, this.ResultView);
                                ResultViewHelper.SetPositionIsExpaned(positionInfo, true, this.ResultView);
                                
                                var tcs = new TaskCompletionSource<Result>();
                                tcs.SetResult(this.ResultView.VisibleResult);
                                rowsProvider.ExtendWith(partialRowAxisProvider);
                                rowsProvider.Axis = this.GetResultAxis(axName, this.Result);
                                ResultViewHelper.SetPositionIsExpaned(positionInfo, true, rowsProvider.PositionResolver, this.Result); 
                                return tcs.Task;
                            });
                    }
                }
                // With no provider query started (for example, everything was served from the
                // cache or only collapses were pending), the current Result is returned at once.
                if (promise != null)
                {
                    return promise;
                }

                var currentResultSource = new TaskCompletionSource<Result>();
                currentResultSource.SetResult(this.Result);
                return currentResultSource.Task;
            }

            {
                var tcs = new TaskCompletionSource<Result>();

                // With no providers and no measures, an empty Result is stored and returned
                // without calling the provider.
                if (columnsProvider == null && rowsProvider == null && this.Measures.Count == 0)
                {
                    Result resultEmpty = new Result() { IsEmpty = true };
                    this.Result = resultEmpty;
                    tcs.SetResult(this.Result);                
                    return tcs.Task;
                }

                return ((FlatDataProvider)DataProvider)
                    .EvaluateResult(columnsProvider, rowsProvider, this.Measures)
                    .ContinueWithTask(t =>
                    {
                        // A full evaluation replaces the whole view, dropping earlier expansions.
                        // Pending changes are cleared only after the result arrives.
                        this.ResultView = new ResultView(t.Result, t.Result, hasColumns, hasRows);
                        this.Result = this.ResultView.VisibleResult;
                        this.ClearPendingChanges();
                        tcs.SetResult(this.Result);
                        return tcs.Task;                    
                    });
            }
        }

        /// <summary>
        /// Checks columns, rows, filters and measures in that order against one dictionary of
        /// unique names. Each name maps to the area where it was first seen, which is used in the
        /// message. The first repeat found ends the check with a message; null means no repeats.
        /// </summary>
        private String VerifyAreaItemsUniqueness()
        {
            IDictionary<String, String> elements = new Dictionary<string, string>();
            for (int i = 0; i < this.ColumnAxis.Count; i++)
            {
                ICoreOlapElement coreElement = this.ColumnAxis[i];
                // Measure-list placeholders are skipped in columns and rows. They carry no
                // hierarchy and can appear on either axis.
                if (!(coreElement is MeasureList))
                {
                    if (!elements.ContainsKey(coreElement.UniqueName))
                    {
                        elements.Add(coreElement.UniqueName, "columns");
                    }
                    else
                    {
                        return String.Format("the {0} hierarchy is used twice in columns", coreElement.UniqueName);
                    }
                }
            }
            for (int i = 0; i < this.RowAxis.Count; i++)
            {
                ICoreOlapElement coreElement = this.RowAxis[i];
                
                if (!(coreElement is MeasureList))
                {
                    if (!elements.ContainsKey(coreElement.UniqueName))
                    {
                        elements.Add(coreElement.UniqueName, "rows");
                    }
                    else
                    {
                        return String.Format("the {0} hierarchy is used in rows and in columns", coreElement.UniqueName);
                    }
                }
            }
            for (int i = 0; i < this.Filters.Count; i++)
            {
                ICoreOlapElement coreElement = this.Filters[i];
                
                if (!elements.ContainsKey(coreElement.UniqueName))
                {
                    elements.Add(coreElement.UniqueName, "filters");
                }
                else
                {
                    // For example, a hierarchy first seen in rows and then found in filters gives
                    // "the X hierarchy is used in filters and in rows".
                    return String.Format("the {0} hierarchy is used in filters and in {1}", coreElement.UniqueName, elements[coreElement.UniqueName]);
                }
            }
            for (int i = 0; i < this.Measures.Count; i++)
            {
                ICoreOlapElement coreElement = this.Measures[i];

                if (!elements.ContainsKey(coreElement.UniqueName))
                {
                    elements.Add(coreElement.UniqueName, "measures");
                }
                else
                {
                    // A repeat inside measures gets its own wording. A measure name that clashes
                    // with a hierarchy elsewhere reports the area where that name was first found.
                    if (elements[coreElement.UniqueName] == "measures")
                    {
                        return String.Format("the {0} measure is used twice in measures", coreElement.UniqueName);
                    }
                    return String.Format("the {0} measure is used in measures and in {1}", coreElement.UniqueName, elements[coreElement.UniqueName]);
                }
            }

            return null;
        }

        /// <summary>
        /// Tries to serve each pending expansion from the cached ResultView. Positions it can serve
        /// are grouped by axis name and removed from the pending list. For each axis with such
        /// positions, the expanded state is synced into that axis provider's resolver. Returns true
        /// when some positions still need a provider query.
        /// </summary>
        private bool ExpandTupleMembers(bool hasColumns, bool hasRows)
        {
            IDictionary<String, IList<PositionInfo>> EMPTY_POSITION_LIST = new Dictionary<String, IList<PositionInfo>>();
            var prevResultView = this.ResultView;
            IList<PositionInfo> positions = GetPositionsToExpand();
            ResultView rvExp = null;
            for (int i = 0; i < positions.Count; ++i)
            {
                PositionInfo position = positions[i];
                IList<PositionInfo> psList;
                if (!EMPTY_POSITION_LIST.TryGetValue(position.AxisName, out psList))
                {
                    psList = new List<PositionInfo>();
                    EMPTY_POSITION_LIST.Add(position.AxisName, psList);
                }

                if (this.ResultView == null)
                {
                    this.ResultView = new ResultView(this.Result, this.Result, hasColumns, hasRows);
                }

                // ExpandTupleMember returns null when the cached view cannot expand that member.
                // Such positions stay pending for GetResult to query.
                if ((rvExp = ResultView.ExpandTupleMember(position.AxisName, position.TupleIndex, position.MemberIndex)) != null)
                {
                    psList.Add(position);
                    this.ResultView = rvExp;
                    this.Result = this.ResultView.VisibleResult;                    
                }
            }

            // Removal happens after the loop so that the indexed loop above does not skip entries.
            foreach (KeyValuePair<String, IList<PositionInfo>> pair in EMPTY_POSITION_LIST)
            {
                foreach (PositionInfo position in pair.Value)
                {
                    positions.Remove(position);
                }
            }

            int axIndex = 0;
            String axisName = "Axis0";
            if (hasColumns)
            {
                // Checks whether any cache-served expansion belongs to this axis. Axes without one
                // keep their provider state untouched.
                bool hasColumnKeys = EMPTY_POSITION_LIST.Keys.Where(k => k == axisName).FirstOrDefault() != null;
                FlatDataAxisProvider axProv = this.GetAxisProvider(axIndex);
                if (axProv != null && hasColumnKeys)
                {
                    IList<PositionInfo> axisKeys = EMPTY_POSITION_LIST[axisName];                    
                    if (axisKeys.Count > 0)
                    {
                        // The previous view's expansion flags are copied first. The served
                        // positions are then marked in both the view and the provider's resolver,
                        // so the provider and the displayed axis agree.
                        ResultViewHelper.SyncPositionExpansionState(axisName, prevResultView, this.ResultView);
                        foreach (PositionInfo position in axisKeys)
                        {
                            ResultViewHelper.SetPositionIsExpaned(position, true, this.ResultView);
                            ResultViewHelper.SetPositionIsExpaned(position, true, axProv.PositionResolver, this.ResultView.VisibleResult);
                        }

                        Axis ax = GetResultAxis(axisName, this.Result);
                        axProv.Axis = ax;
                        // Copies expansion states from the new result axis's resolver into the
                        // provider's resolver after the provider is pointed at that axis.
                        ResultViewHelper.SetExpansionStates(ax.PositionResolver, axProv.PositionResolver);
                    }
                }
                axIndex++;
                axisName = "Axis1";
            }
            if (hasRows)
            {
                // axisName is "Axis1" here if the columns block ran, otherwise "Axis0", matching
                // the row axis naming in OnUpdate.
                bool hasRowKeys = EMPTY_POSITION_LIST.Keys.Where(k => k == axisName).FirstOrDefault() != null;
                FlatDataAxisProvider axProv = this.GetAxisProvider(axIndex);
                if (axProv != null && hasRowKeys)
                {
                    IList<PositionInfo> axisKeys = EMPTY_POSITION_LIST[axisName];
                    if (axisKeys.Count > 0)
                    {
                        ResultViewHelper.SyncPositionExpansionState(axisName, prevResultView, this.ResultView);
                        foreach (PositionInfo position in axisKeys)
                        {
                            ResultViewHelper.SetPositionIsExpaned(position, true, this.ResultView);
                            ResultViewHelper.SetPositionIsExpaned(position, true, axProv.PositionResolver, this.ResultView.VisibleResult);
                        }

                        Axis ax = GetResultAxis(axisName, this.Result);
                        axProv.Axis = ax;
                        ResultViewHelper.SetExpansionStates(ax.PositionResolver, axProv.PositionResolver);                        
                    }
                }
            }

            return positions.Count > 0;
        }

        /// <summary>
        /// Applies every pending collapse to the cached ResultView when useResultViewCahce is true.
        /// It then marks those positions collapsed in the matching axis provider's resolver and
        /// clears the pending list. Nothing happens while Result is null.
        /// </summary>
        private void CollapseTupleMembers(bool hasColumns, bool hasRows, Boolean useResultViewCahce)
        {
            if (this.Result != null)
            {
                var prevResultView = this.ResultView;
                IList<PositionInfo> positions = GetPositionsToCollapse();
                IDictionary<String, IList<PositionInfo>> EMPTY_POSITION_LIST = new Dictionary<String, IList<PositionInfo>>();
                for (int i = 0; i < positions.Count; ++i)
                {
                    PositionInfo position = positions[i];
                    IList<PositionInfo> psList;
                    if (!EMPTY_POSITION_LIST.TryGetValue(position.AxisName, out psList))
                    {
                        psList = new List<PositionInfo>();
                        EMPTY_POSITION_LIST.Add(position.AxisName, psList);
                    }
                    psList.Add(position);

                    if (useResultViewCahce)
                    {
                        // When no view exists yet, this iteration only creates one from the
                        // current Result and does not call CollapseTupleMember.
                        if (this.ResultView == null)
                        {
                            this.ResultView = new ResultView(this.Result, this.Result, hasColumns, hasRows);
                        }
                        else
                        {
                            this.ResultView = this.ResultView.CollapseTupleMember(position.AxisName, position.TupleIndex, position.MemberIndex);
                            this.Result = this.ResultView.VisibleResult;
                        }
                    }
                }
                // Slot 0 and "Axis0" belong to columns when present. Otherwise the row block below
                // reads slot 0 with the name "Axis0".
                int axIndex = 0;
                String axisName = "Axis0";
                if (hasColumns)
                {
                    bool hasColumnKeys = EMPTY_POSITION_LIST.Keys.Where(k => k == axisName).FirstOrDefault() != null;
                    FlatDataAxisProvider axProv = this.GetAxisProvider(axIndex);
                    if (axProv != null && hasColumnKeys)
                    {
                        IList<PositionInfo> axisKeys = EMPTY_POSITION_LIST[axisName];
                        if (axisKeys.Count > 0)
                        {
                            ResultViewHelper.SyncPositionExpansionState(axisName, prevResultView, this.ResultView);
                            foreach (PositionInfo position in axisKeys)
                            {
                                ResultViewHelper.SetPositionIsExpaned(position, false,axProv.PositionResolver, this.ResultView.VisibleResult);
                            }
                            Axis ax = GetResultAxis(axisName, this.Result);
                            axProv.Axis = ax;
                        }
                    }
                    axIndex++;
                    axisName = "Axis1";
                }
                if (hasRows)
                {
                    bool hasRowKeys = EMPTY_POSITION_LIST.Keys.Where(k => k == axisName).FirstOrDefault() != null;
                    FlatDataAxisProvider axProv = this.GetAxisProvider(axIndex);
                    if (axProv != null && hasRowKeys)
                    {
                        IList<PositionInfo> axisKeys = EMPTY_POSITION_LIST[axisName];
                        if (axisKeys.Count > 0)
                        {
                            ResultViewHelper.SyncPositionExpansionState(axisName, prevResultView, this.ResultView);
                            foreach (PositionInfo position in axisKeys)
                            {
                                ResultViewHelper.SetPositionIsExpaned(position, false, axProv.PositionResolver, this.ResultView.VisibleResult);
                            }
                            Axis ax = GetResultAxis(axisName, this.Result);
                            axProv.Axis = ax;
                        }
                    }
                }
                // All pending collapses are consumed here, including those whose axis had no
                // provider to update.
                positions.Clear();
            }
        }        

        /// <summary>
        /// Gives the provider for a non-empty axis, or null for an empty one. A changed axis resets
        /// the provider already in the slot, or creates and stores a new one there. An unchanged
        /// axis returns whatever the slot holds.
        /// </summary>
        private FlatDataAxisProvider GetAxisProvider(IList<ICoreOlapElement> axisToUpdate, Boolean axisChanged, int axisIndex)
        {
            FlatDataAxisProvider provider = null;
            if (axisToUpdate.Count > 0)
            {
                provider = GetAxisProvider(axisIndex);
                if (axisChanged)
                {
                    if (provider != null)
                    {
                        provider.ResetAxis(axisToUpdate);
                    }
                    else
                    {
                        provider = new FlatDataAxisProvider(DataProvider, axisToUpdate, this.CubeCache);
                        this.SetAxisProvider(axisIndex, provider);
                    }
                }
            }
            return provider;
        }

        private void SetAxisProvider(int axisIndex, FlatDataAxisProvider mdxAxis)
        {
            // The list indexer throws ArgumentOutOfRangeException if the slot was never added, so
            // UpdateAxisProvidersList must have created it.
            this._axisProviders[axisIndex] = mdxAxis;
        }

        private FlatDataAxisProvider GetAxisProvider(int axisIndex)
        {
            // An index beyond the current slots yields null instead of throwing, which callers
            // treat as "no provider".
            if (axisIndex < this._axisProviders.Count)
            {
                return this._axisProviders[axisIndex];
            }
            return null;
        }

        /// <summary>
        /// Queries members by level and returns the discovery task itself. The cache update runs as
        /// a separate continuation, so a caller awaiting the returned task may resume before the
        /// members are cached.
        /// </summary>
        public override Task<IEnumerable<Member>> GetMembersOfLevel(String levelUniqueName)
        {
            IList<KeyValueItem> restrictions = new List<KeyValueItem>();
            var levelName = levelUniqueName;
            restrictions.Add(new KeyValueItem { Key = "LEVEL_UNIQUE_NAME", Value = levelUniqueName });
            var memberTask = ((IOlapDiscoverDataProvider)this.DataProvider).DiscoverMembersAsync(null, restrictions);
            // If the discovery faults, reading Result throws inside this continuation, so no
            // member is added and the level is not marked loaded.
            memberTask.ContinueWith(t =>
            {
                System.Threading.Monitor.Enter(_locker);
                try
                {
                    foreach (Member member in t.Result)
                    {
                        base.CubeCache.AddMember(member);
                    }
                    base.CubeCache.SetIsLevelLoaded(levelName);
                }
                finally
                {
                    System.Threading.Monitor.Exit(_locker);
                }
            });
            return memberTask;
        }

        /// <summary>
        /// Needs at least two name parts. The restriction is the first two parts joined by a dot,
        /// so deeper names are narrowed to their hierarchy. The cache is updated and the hierarchy
        /// marked loaded after the returned task completes.
        /// </summary>
        public override Task<IEnumerable<Member>> GetMembersOfHierarchy(String hierarchyUniqueName)
        {
            var hierarchyName = hierarchyUniqueName;
            var parts = new CoreOlapElementParser(hierarchyUniqueName).GetPartNames();
            if (parts.Count < 2)
                throw new ArgumentException("Specified value: " + hierarchyUniqueName + " is not valid.", hierarchyUniqueName);
            KeyValueItem restrictionItem = new KeyValueItem() { Key = "HIERARCHY_UNIQUE_NAME", Value = parts[0] + "." + parts[1] };
            IList<KeyValueItem> restrictions = new List<KeyValueItem>();
            restrictions.Add(restrictionItem);
            var memberTask = ((IOlapDiscoverDataProvider)this.DataProvider).DiscoverMembersAsync(null, restrictions);
            memberTask.ContinueWith(t =>
            {
                System.Threading.Monitor.Enter(_locker);
                try
                {
                    foreach (Member member in t.Result)
                    {
                        base.CubeCache.AddMember(member);
                    }
                    base.CubeCache.SetIsHierarchyLoaded(hierarchyName);
                }
                finally
                {
                    System.Threading.Monitor.Exit(_locker);
                }
            });
            return memberTask;
        }

        public override Task<IEnumerable<Member>> GetMembersOfMember(String memberUniqueName)
        {
            var parts = new CoreOlapElementParser(memberUniqueName).GetPartNames();
            KeyValueItem restrictionItem = new KeyValueItem();
            // With at least three parts guaranteed by this check, the switch builds a level
            // restriction from the first three parts.
            if (parts.Count < 3)
                throw new ArgumentException("Specified value: " + memberUniqueName + " is not valid.", memberUniqueName);
            switch (parts.Count)
            {
                case 1:
                    restrictionItem.Key = "DIMENSION_UNIQUE_NAME";
                    restrictionItem.Value = parts[0];
                    break;
                case 2:
                    restrictionItem.Key = "HIERARCHY_UNIQUE_NAME";
                    restrictionItem.Value = parts[0] + "." + parts[1];
                    break;
                default:
                    restrictionItem.Key = "LEVEL_UNIQUE_NAME";
                    restrictionItem.Value = parts[0] + "." + parts[1] + "." + parts[2];
                    break;
            }
            IList<KeyValueItem> restrictions = new List<KeyValueItem>();
            restrictions.Add(restrictionItem);
            // The member's own unique name is added as a second restriction next to the level one.
            // This continuation adds members to the cache but sets no loaded flag.
            restrictions.Add(new KeyValueItem { Key = "MEMBER_UNIQUE_NAME", Value = memberUniqueName });
            var memberTask = ((IOlapDiscoverDataProvider)this.DataProvider).DiscoverMembersAsync(null, restrictions);
            memberTask.ContinueWith(t =>
                {
                    System.Threading.Monitor.Enter(_locker);
                    try
                    {
                        foreach (Member member in t.Result)
                        {
                            base.CubeCache.AddMember(member);
                        }
                    }
                    finally
                    {
                        System.Threading.Monitor.Exit(_locker);
                    }
                });
            return memberTask;
        }

        /// <summary>
        /// Marks the columns dirty, keeps the provider slots in step, refreshes the column filter
        /// and measure-list state, and drops pending positions that this change has moved.
        /// </summary>
        void ColumnsAxisChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            this.IsColumnsAxisChanged = true;
            this.UpdateAxisProvidersList(0, this.ColumnAxis, this.RowAxis);
            this.UpdateAxisState(e, this.ColumnFilters);
            this.UpdateMeasureListIndex(e, this.ColumnAxis);

            if (e.Action != NotifyCollectionChangedAction.Reset && this.ColumnAxis != null)
            {
                // The larger starting index marks the first member slot the change touched. For an
                // insert at 1, NewStartingIndex is 1 and OldStartingIndex is -1, so pending Axis0
                // positions with MemberIndex 1 or more are dropped. A Reset carries -1 indices and
                // skips this step.
                int validToIndex = Math.Max(e.NewStartingIndex, e.OldStartingIndex);
                this.UpdateExpandCollapseCache("Axis0", validToIndex);
            }
        }

        void RowsAxisChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            this.IsRowsAxisChanged = true;
            // Rows pass index 1, so a second slot is added after the column slot when both axes
            // have items.
            this.UpdateAxisProvidersList(1, this.RowAxis, this.ColumnAxis);
            this.UpdateAxisState(e, this.RowFilters);
            this.UpdateMeasureListIndex(e, this.RowAxis);

            if (e.Action != NotifyCollectionChangedAction.Reset && this.RowAxis != null)
            {
                // The name is chosen to match the row axis position used in OnUpdate.
                String axisName = this.ColumnAxis == null ? "Axis0" : "Axis1";
                int validToIndex = Math.Max(e.NewStartingIndex, e.OldStartingIndex);
                this.UpdateExpandCollapseCache(axisName, validToIndex);
            }
        }

        /// <summary>
        /// Keeps the slot count equal to the number of non-empty row/column axes. It runs on every
        /// change, and the count checks make repeated calls for an already non-empty axis do
        /// nothing.
        /// </summary>
        private void UpdateAxisProvidersList(int mdxAxisIndex, 
            IList<ICoreOlapElement> axisToManage, 
            IList<ICoreOlapElement> opositeAxisToManage)
        {
            if (axisToManage.Count > 0)
            {
                if (opositeAxisToManage.Count > 0)
                {
                    if (this._axisProviders.Count < 2)
                    {
                        // For example, with rows holding slot 0 and columns getting their first
                        // item, Insert(0, null) moves the row provider to slot 1, which matches
                        // rows becoming "Axis1".
                        this._axisProviders.Insert(mdxAxisIndex, null);
                    }
                }
                else
                {
                    if (_axisProviders.Count == 0)
                    {
                        this._axisProviders.Insert(0, null);
                    }
                }
            }
            else
            {
                if (this._axisProviders.Count > 0)
                {
                    // When both slots exist, the slot of the axis that became empty is removed, so
                    // the other axis's provider shifts to slot 0 if needed.
                    if (this._axisProviders.Count > 1)
                    {
                        this._axisProviders.RemoveAt(mdxAxisIndex);
                    }
                    else
                    {
                        this._axisProviders.RemoveAt(0);
                    }
                }
            }
        }

        /// <summary>
        /// Drops pending expand and collapse positions on the named axis whose MemberIndex is at or
        /// after validToIndex. The members at those positions may have moved.
        /// </summary>
        private void UpdateExpandCollapseCache(String axisName, int validToIndex)
        {
            IList<PositionInfo> positionsToExpand = GetPositionsToExpand();
            IList<PositionInfo> positionsToCollapse = GetPositionsToCollapse();

            // Walking backwards lets RemoveAt run without skipping the entry that would move into
            // the removed index.
            for (int i = positionsToCollapse.Count - 1; i >= 0; --i)
            {
                PositionInfo positionInfo = positionsToCollapse[i];
                if (positionInfo.AxisName == axisName && positionInfo.MemberIndex >= validToIndex)
                {
                    positionsToCollapse.RemoveAt(i);
                }
            }
            for (int i = positionsToExpand.Count - 1; i >= 0; --i)
            {
                PositionInfo positionInfo = positionsToExpand[i];
                if (positionInfo.AxisName == axisName && positionInfo.MemberIndex >= validToIndex)
                {
                    positionsToExpand.RemoveAt(i);
                }
            }
        }

        void FiltersAxisChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // Filter changes only set the flag and refresh the filter state. No provider slot
            // depends on the filters.
            this.IsFiltersAxisChanged = true;
            this.UpdateAxisState(e, this.FilterFilters);
        }

        void MeasuresAxisChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // Only the flag and the measure list are updated here. OnUpdate uses the flag to clear
            // cached positions and rebuild the provider that hosts the measure list.
            this.IsMeasuresAxisChanged = true;
            this.UpdateMeasureList();
        }
    }
}
