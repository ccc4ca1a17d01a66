/*
 * Implements the MDX side of an OLAP data source. It loads catalogs, cubes and cube metadata
 * through a discover provider and caches members in CubeCache. It then turns the column, row,
 * filter and measure collections into MDX queries whose results become Result and ResultView.
 * OnInitialize subscribes to collection changes and then chains catalog loading, OnCatalogChanged,
 * OnSetCube and InitializeAxes. OnUpdate uses the change flags and the pending expand and collapse
 * lists to choose one of four paths: return the current result, produce an empty one, run partial
 * queries that extend the cached view, or run a full query that replaces it. The _mdxAxes list
 * holds one provider slot per MDX axis, kept in step by the axis change handlers.
 */
using System;
using System.Threading.Tasks;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using System.Linq;

namespace Infragistics.Olap.Xmla
{
    /// <summary>
    /// Shared base for MDX data sources; it owns the axis-provider slots and the query pipeline,
    /// while catalog and cube discovery go through DataProviderFactory.
    /// </summary>
    internal abstract class MdxDataSourceInternal : OlapDataSourceInternal
    {
        #region Members

		/// <summary>
		/// Key looked up in MdxSourceOptions.ExecuteProperties by OnUpdate; when its value equals
		/// SubQuery_CalculatedMembersAndAscendants, CreateSlicerAxis keeps members that have a
		/// Scope.
		/// </summary>
		internal const string SubQueryKey = "DbpropMsmdSubQueries";
		internal const string SubQuery_CalculatedMembersAndAscendants = "2";

        /// <summary>
        /// When true and neither columns nor rows changed, OnUpdate serves drill requests by
        /// extending the cached ResultView instead of re-querying the whole grid.
        /// </summary>
        bool _useResultViewCache;

		/// <summary>
		/// Provider slots by MDX axis index: slot 0 is columns when columns exist, otherwise rows;
		/// slot 1 is rows when both exist. UpdateMdxAxesItems inserts slots as null and GetMdxAxis
		/// fills them on rebuild.
		/// </summary>
		IList<MdxDimensionAxisProvider> _mdxAxes = new List<MdxDimensionAxisProvider>();
		/// <summary>
		/// Guards CubeCache member writes made by discover continuations, which may run on pool
		/// threads, and the level-loaded check in PreloadLevelMembers.
		/// </summary>
		Object _locker = new Object();

        #endregion Members

        #region Constructor

        /// <summary>
        /// Copies settings, options and the provider factory; result caching defaults to true and
        /// then follows options.EnableResultCache.
        /// </summary>
        protected MdxDataSourceInternal(MdxDataSourceOptions options)
            : base(options)
        {
            this.MdxSettings = options.MdxSettings;
            this.MdxSourceOptions = options;
			
			this.DataProviderFactory = options.DataProviderFactory;

            _useResultViewCache = true;
            if (this.MdxSourceOptions != null)
            {
                _useResultViewCache = this.MdxSourceOptions.EnableResultCache;
            }            
        }

        #endregion Constructor

        #region Properties

        /// <summary>
        /// Options given to the constructor; later read for Catalog, Cube, EnableResultCache and
        /// ExecuteProperties.
        /// </summary>
        public MdxDataSourceOptions MdxSourceOptions
        {
            get;
            private set;
        }

        /// <summary>
        /// Supplies per-axis settings when GetMdxAxis rebuilds providers and configures every
        /// MdxQueryBuilder made in OnUpdate.
        /// </summary>
        public MdxSettings MdxSettings
        {
            get;
            set;
        }

        /// <summary>
        /// Set by OnCatalogChanged from the loaded Catalogs and cleared by ClearCatalogCache; while
        /// it is null, restrictions carry no catalog or cube name and OnSetCube and
        /// OnSetMeasureGroup throw.
        /// </summary>
        public Catalog Catalog
        {
            get;
            protected set;
        }

        #endregion Properties

        #region Methods

        /// <summary>
        /// Sets the catalog.
        /// </summary>
        /// <param name="catalogName">Name of the catalog.</param>
        /// <returns></returns>
        /// <exception cref="System.InvalidOperationException">Data source is not initialized.</exception>
        public Task<IList<Cube>> SetCatalog(string catalogName)
        {
            // OnCatalogChanged searches the Catalogs list that is filled during initialization, so
            // switching catalogs is refused until initialization has finished.
            if (!IsInitialized)
            {
                throw new InvalidOperationException("Data source is not initialized.");
            }

            return OnCatalogChanged(catalogName);
        }         

		/// <summary>
		/// Builds filtered copies of the column, row and filter-axis selections, keeping only
		/// member names that CubeCache knows. Unless forceAddCalculatedMembers is true, members
		/// whose Scope is non-null are dropped. Every source element yields one output element with
		/// the same Name, even if all its names were dropped. For example, a filter holding [A, B]
		/// where only A is cached becomes [A].
		/// </summary>
		private MdxSlicerAxisProvider CreateSlicerAxis(IList<AxisElement> columnsFilters, IList<AxisElement> rowsFilters, IList<AxisElement> filterFilters, MdxSettings mdxSettings, bool forceAddCalculatedMembers)
		{
			IList<AxisElement> mdxAdaptedFiltersAxis = new List<AxisElement>();

			// copy the filter components
			foreach (AxisElement filterAxisElement in filterFilters)
			{
				AxisElement axisElement = new AxisElement(filterAxisElement.Name, new List<string>());
				for (int i = 0; i < filterAxisElement.MemberNames.Count; i++)
				{
					string memberName = filterAxisElement.MemberNames[i];
					Member snapMember;
					// Names not yet in the cache are skipped silently, so a member must have been
					// loaded before it can reach the slicer.
					if (CubeCache.TryGetMember(memberName, out snapMember))
					{
						if (!forceAddCalculatedMembers)
						{
							// Members with a Scope are left out unless the execute properties
							// asked for calculated members.
							if(snapMember.Scope != null)
								continue;
						}

						axisElement.MemberNames.Add(memberName);
					}
				}
				mdxAdaptedFiltersAxis.Add(axisElement);
			}

            // Same cache and Scope filtering as above, applied to the row selections.
            IList<AxisElement> mdxAdaptedRowsAxis = new List<AxisElement>();

            // copy the row components
            foreach (AxisElement component in rowsFilters)
            {
                AxisElement axisElement = new AxisElement(component.Name, new List<string>());
                for (int i = 0; i < component.MemberNames.Count; i++)
                {
                    string memberName = component.MemberNames[i];
					Member snapMember;
					if (this.CubeCache.TryGetMember(memberName, out snapMember))
                    {
						if (!forceAddCalculatedMembers)
						{
							if(snapMember.Scope != null)
								continue;
						}
	
						axisElement.MemberNames.Add(memberName);
                    }
                }
                mdxAdaptedRowsAxis.Add(axisElement);
            }

            // Same filtering again, for the column selections.
            IList<AxisElement> mdxAdaptedColumnsAxis = new List<AxisElement>();

            // copy the column components
            foreach (AxisElement component in columnsFilters)
            {
                AxisElement axisElement = new AxisElement(component.Name, new List<string>());
				for (int i = 0; i < component.MemberNames.Count; i++)
				{
					string memberName = component.MemberNames[i];
					Member snapMember;
					if (CubeCache.TryGetMember(memberName, out snapMember))
					{
						if (!forceAddCalculatedMembers)
						{
							if(snapMember.Scope != null)
								continue;
						}

						axisElement.MemberNames.Add(memberName);
					}
				}
                mdxAdaptedColumnsAxis.Add(axisElement);
            }

            // The provider takes columns, rows, filters in that order, which is the reverse of
            // this method's parameter order.
            return new MdxSlicerAxisProvider(this, mdxAdaptedColumnsAxis, mdxAdaptedRowsAxis, mdxAdaptedFiltersAxis, mdxSettings);
		}

        /// <summary>
        /// Gets the members of level.
        /// </summary>
        /// <param name="levelUniqueName">Name of the level.</param>
        /// <returns>Results of load of the meta data items.</returns>
        public override Task<IEnumerable<Member>> GetMembersOfLevel(string levelUniqueName)
        {
			// Discovers all members of one level, adds them to CubeCache and marks the level
			// loaded, so PreloadLevelMembers does not fetch it again.
			string levelName = levelUniqueName;
            IList<KeyValueItem> providerDefaultProperties = GetProviderDefaultProperties();
            IList<KeyValueItem> providerDefaultRestrictions = GetProviderDefaultRestrictions();

            // The level restriction is added only when the base returns a list; with null, the
            // discover call runs unrestricted.
            if (providerDefaultRestrictions != null)
            {
                providerDefaultRestrictions.Add
                (
                    new KeyValueItem()
                    {
                        Key = "LEVEL_UNIQUE_NAME",
                        Value = levelUniqueName
                    }
                );
            }

            // A new provider is created per call. The discover task itself is returned, not the
            // continuation, so a caller can receive the members before the cache is filled and the
            // level is marked loaded.
            Task<IEnumerable<Member>> task = this.DataProviderFactory.CreateDataProvider().DiscoverMembersAsync(providerDefaultProperties, providerDefaultRestrictions);

            task.ContinueWith
            (
                t =>
                {
					// Adding members and setting the loaded flag happen under one lock, so a
					// concurrent IsLevelLoaded check in PreloadLevelMembers cannot see the flag
					// set before all members are added.
					lock (_locker)
					{
						foreach (Member snapMember in t.Result)
						{
							this.CubeCache.AddMember(snapMember);
						}
						this.CubeCache.SetIsLevelLoaded(levelName);
					}
                }
            );

            return task;
        }

        /// <summary>
        /// Same pattern as GetMembersOfLevel, restricted by HIERARCHY_UNIQUE_NAME and marking the
        /// hierarchy as loaded.
        /// </summary>
        public override Task<IEnumerable<Member>> GetMembersOfHierarchy(string hierarchyUniqueName)
        {
			string hierarchyName = hierarchyUniqueName;

            IList<KeyValueItem> providerDefaultProperties = GetProviderDefaultProperties();
            IList<KeyValueItem> providerDefaultRestrictions = GetProviderDefaultRestrictions();

            if (providerDefaultRestrictions != null)
            {
                providerDefaultRestrictions.Add
                (
                    new KeyValueItem()
                    {
                        Key = "HIERARCHY_UNIQUE_NAME",
                        Value = hierarchyUniqueName
                    }
                );
            }

            Task<IEnumerable<Member>> task = this.DataProviderFactory.CreateDataProvider().DiscoverMembersAsync(providerDefaultProperties, providerDefaultRestrictions);

            task.ContinueWith
            (
                t =>
                {
					lock (_locker)
					{
						foreach (Member snapMember in t.Result)
						{
							this.CubeCache.AddMember(snapMember);
						}

						this.CubeCache.SetIsHierarchyLoaded(hierarchyName);
					}
                }
            );

            return task;
        }

        /// <summary>
        /// Discovers members by MEMBER_UNIQUE_NAME together with a TREE_OP restriction, then starts
        /// a preload of the level those members belong to.
        /// </summary>
        public override Task<IEnumerable<Member>> GetMembersOfMember(string memberUniqueName)
        {
            IList<KeyValueItem> providerDefaultProperties = GetProviderDefaultProperties();
            IList<KeyValueItem> providerDefaultRestrictions = GetProviderDefaultRestrictions();

            // Both restrictions are skipped when the base returns no list.
            if (providerDefaultRestrictions != null)
            {
                providerDefaultRestrictions.Add
                (
                    new KeyValueItem()
                    {
                        Key = "MEMBER_UNIQUE_NAME",
                        Value = memberUniqueName
                    }
                );

                providerDefaultRestrictions.Add
                (
                    new KeyValueItem()
                    {
                        Key = "TREE_OP",
                        Value = "1"
                    }
                );
            }

            Task<IEnumerable<Member>> task = this.DataProviderFactory.CreateDataProvider().DiscoverMembersAsync(providerDefaultProperties, providerDefaultRestrictions);

			// The preload continuation is not returned; the caller gets the discover task, which
			// can finish before the level load starts or ends.
			task.ContinueWithTask(t => PreloadLevelMembers(t.Result));

            return task;
        }

		/// <summary>
		/// Looks only at the first member to find the level. If CubeCache has not loaded that
		/// level, it loads the whole level and resolves with the original members afterwards;
		/// otherwise, and for an empty sequence, it resolves at once.
		/// </summary>
		Task<IEnumerable<Member>> PreloadLevelMembers(IEnumerable<Member> members)
		{
			IList<Member> memberList = new List<Member>();
			lock (_locker)
			{
				// The loop with break takes only the first element without enumerating the rest of
				// the sequence.
				foreach (Member member in members)
				{
					memberList.Add(member);
					break;
				}

				if (memberList.Count > 0)
				{
					string levelName = memberList[0].LevelUniqueName;
					if (!this.CubeCache.IsLevelLoaded(levelName))
					{
						// ContinueWith maps the level task back to the original members, so the
						// caller's result is unchanged by the preload.
						return this.GetMembersOfLevel(levelName).ContinueWith(t1 => members);
					}
				}
			}

			// Already-completed task for the cases where no level load is needed.
			var completedTask = new TaskCompletionSource<IEnumerable<Member>>();
			completedTask.SetResult(members);
			return completedTask.Task;		
		}

#region Private methods

		/// <summary>
		/// Copies cached cube ordinals onto every axis member of the result so that sorting follows
		/// cube order. Members with no cached ordinal keep their current Ordinal, and empty results
		/// are skipped.
		/// </summary>
		void UpdateAxisMemberSortKeys(Result result)
        {
            if (result.IsEmpty)
                return;

            foreach (Axis axis in result.Axes)
            {
                List<Infragistics.Olap.Core.Data.Tuple> axisTuples = axis.Tuples;
                for (int i = 0; i < axisTuples.Count; i++)
                {
                    Infragistics.Olap.Core.Data.Tuple tuple = axisTuples[i];
                    ReadOnlyCollection<AxisMember> members = tuple.Members;

                    for (int index = 0; index < members.Count; index++)
                    {
                        AxisMember axisMember = members[index];
                        int memberOrdinal;
                        if (this.CubeCache.TryGetMemberOrdinal(axisMember.UniqueName, out memberOrdinal))
                        {
                            axisMember.Ordinal = memberOrdinal;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs when the measures collection changed. On the axis holding the measure list it
        /// prunes the cached position tree at index MeasureListIndex - 1 and clears the provider's
        /// built axis, so the next query rebuilds it. For example, a MeasureListIndex of 2 prunes
        /// nodes at index 1.
        /// </summary>
        void UpdateAxisProvidersCache(bool hasColumns, bool hasRows)
        {
			int axisIndexOffset = 0;
			int measureListIndex = this.MeasureListIndex;
			if (hasColumns)
            {
                MdxDimensionAxisProvider colMdxAxis = GetAxisProvider(axisIndexOffset);
                // Only the provider on the side named by MeasureListLocation is touched; an index
                // of -1 prunes nothing.
                if (colMdxAxis != null && this.MeasureListLocation == MeasureListLocation.OnColumns && measureListIndex > -1)
                {
                    PositionItemInfo<string, object> colPositionInfo = colMdxAxis.RootPositionInfo;
                    if (colPositionInfo != null)
                    {
						RemovePositionsAtIndex(colPositionInfo, measureListIndex-1);
                    }
                    colMdxAxis.ClearAxis();
                }

                // Rows use provider slot 1 only when a columns provider occupies slot 0.
                axisIndexOffset++;
            }

            if (hasRows)
            {
                MdxDimensionAxisProvider rowMdxAxis = GetAxisProvider(axisIndexOffset);
                if (rowMdxAxis != null && this.MeasureListLocation == MeasureListLocation.OnRows && measureListIndex > -1)
                {
                    PositionItemInfo<string, object> rowPositionInfo = rowMdxAxis.RootPositionInfo;
                    if (rowPositionInfo != null)
                    {
						RemovePositionsAtIndex(rowPositionInfo, measureListIndex - 1);
					}

                    rowMdxAxis.ClearAxis();
                }
            }
        }

		/// <summary>
		/// Walks the position tree depth-first and clears each node whose PositionItemIndex equals
		/// maxValidIndex, without visiting below a cleared node. With maxValidIndex 1, a root at
		/// index 0 is descended into and each child at index 1 is cleared.
		/// </summary>
		private void RemovePositionsAtIndex(PositionItemInfo<string, object> hostPosition, int maxValidIndex)
		{
			if(hostPosition.PositionItemIndex == maxValidIndex)
			{
				hostPosition.Clear();
			}
			else
			{
				foreach(PositionItemInfo<string, object> subPosition in hostPosition.Values)
				{
					RemovePositionsAtIndex(subPosition, maxValidIndex);
				}
			}
		}

		/// <summary>
		/// Gives each provider the position tree of the matching result axis and clears its built
		/// axis so it regenerates from the new expansion state. Axes match by position: columns at
		/// 0 when present, rows at the next index. A missing result axis leaves its provider
		/// unchanged. The parameter order is rows before columns, unlike the other overload.
		/// </summary>
		void UpdateAxisProvidersCache(Result result, bool hasRows, bool hasColumns)
		{
			int axisIndexOffset = 0;
			if (hasColumns)
			{
				Axis resultColAxis = axisIndexOffset < result.Axes.Count ? result.Axes[axisIndexOffset] : null;
				MdxDimensionAxisProvider colMdxAxis = resultColAxis != null ? GetAxisProvider(axisIndexOffset) : null;
                if (colMdxAxis != null)
                {
                    colMdxAxis.RootPositionInfo = resultColAxis.PositionResolver.RootPositionInfo;
                    colMdxAxis.ClearAxis();
                }

                axisIndexOffset++;
			}

            if (hasRows)
            {
                Axis resultRowAxis = axisIndexOffset < result.Axes.Count ? result.Axes[axisIndexOffset] : null;
                MdxDimensionAxisProvider rowMdxAxis = resultRowAxis != null ? GetAxisProvider(axisIndexOffset) : null;
                if (rowMdxAxis != null)
                {
                    rowMdxAxis.RootPositionInfo = resultRowAxis.PositionResolver.RootPositionInfo;
                    rowMdxAxis.ClearAxis();
                }

                axisIndexOffset++;
            }
        }

		/// <summary>
		/// Applies pending collapses first and then each pending expansion to the cached
		/// ResultView. It groups the expand requests per axis name into axisPositionsMap for
		/// OnUpdate, and returns partial MDX axes only for axes whose view could not expand from
		/// cached data. The useResultViewCahce flag affects only the collapse step; expansion
		/// always goes through ResultView.
		/// </summary>
		IList<IMdxAxis> ExpandCollapseTupleMembers(bool hasColumns, bool hasRows, bool useResultViewCahce, out IDictionary<string, IList<PositionInfo>> axisPositionsMap)
		{
			CollapseTupleMembers(hasColumns, hasRows, useResultViewCahce);

			Dictionary<string, bool> resetAxes = new Dictionary<string,bool>();
			IList<PositionInfo> positionsToExpand = GetPositionsToExpand();
			axisPositionsMap = new Dictionary<string,IList<PositionInfo>>();
			for (int position = 0; position < positionsToExpand.Count; position++)
			{
				PositionInfo positionInfo = positionsToExpand[position];
				IList<PositionInfo> addresses;
				if (!axisPositionsMap.TryGetValue(positionInfo.AxisName, out addresses))
				{
					addresses = new List<PositionInfo>();
					axisPositionsMap.Add(positionInfo.AxisName, addresses);
				}
				addresses.Add(positionInfo);

                // The view is created lazily from the current Result, which serves as both its
                // source and its visible result.
                if (this.ResultView == null)
                {
                    this.ResultView = new ResultView(this.Result, this.Result, hasColumns, hasRows);
                }

                // A null view means there are no cached source members for that position, so the
                // axis is flagged for a partial query further down.
                ResultView newCachedResultView = this.ResultView.ExpandTupleMember(positionInfo.AxisName, positionInfo.TupleIndex, positionInfo.MemberIndex);

                // no source members to expand. It is necessary to reset the whole axis
                if (newCachedResultView == null)
                {
                    resetAxes[positionInfo.AxisName] = true;
                }
                else
                {
                    // On a cached expansion, expansion state is copied from the old view and the
                    // position is marked expanded. Result, sort keys and provider trees are then
                    // refreshed from the new visible result.
                    ResultView oldCachedResultView = this.ResultView;
                    this.ResultView = newCachedResultView;

                    ResultViewHelper.SyncPositionExpansionState(positionInfo.AxisName, oldCachedResultView, this.ResultView);
                    ResultViewHelper.SetPositionIsExpaned(positionInfo, true, this.ResultView);

                    // reset cached items
                    this.Result = this.ResultView.VisibleResult;
                    UpdateAxisMemberSortKeys(this.Result);
                    UpdateAxisProvidersCache(this.ResultView.VisibleResult, hasRows, hasColumns);
                }
			}

			IList<IMdxAxis> partialAxisList = new List<IMdxAxis>();

            foreach (KeyValuePair<string, IList<PositionInfo>> kpaxisPosition in axisPositionsMap)
            {
                // The axis is looked up by name on the current Result, which may already be the
                // expanded visible result.
                Axis axisToPartiallyUpdate = GetResultAxis(kpaxisPosition.Key);

                if (axisToPartiallyUpdate != null)
                {
                    // Pending positions are registered before tuples are addressed by TupleIndex
                    // and MemberIndex.
                    if (axisToPartiallyUpdate.PositionResolver.HasUnregisterdPositions)
                    {
                        axisToPartiallyUpdate.PositionResolver.CompleteRegisterPositions();
                    }

                    IList<IPositionItem<string, object>> partialMembersToExpand = new List<IPositionItem<string, object>>();

                    // expanded positions to be modified
                    foreach (PositionInfo positionInfo in kpaxisPosition.Value)
                    {
                        // Requests that point past the axis's tuples are ignored.
                        if (positionInfo.TupleIndex < axisToPartiallyUpdate.Tuples.Count)
                        {
                            IPosition<string, object> partialTuple = axisToPartiallyUpdate.Tuples[positionInfo.TupleIndex];
                            IPositionItem<string, object> tupleMember = partialTuple[positionInfo.MemberIndex];
                            partialMembersToExpand.Add(tupleMember);
                        }
                    }

                    if (partialMembersToExpand.Count > 0)
                    {
                        // The provider slot is taken from the axis's index in Result.Axes, so the
                        // result axis order has to match the _mdxAxes slots.
                        int axisIndex = Result.Axes.IndexOf(axisToPartiallyUpdate);
                        MdxDimensionAxisProvider mdxAxisProvider = GetAxisProvider(axisIndex);
                        IMdxAxis mdxAxis = mdxAxisProvider.CreateAxis(axisIndex);

                        bool resetAxis = false;

                        // Only axes flagged in resetAxes get a partial axis; a cached expansion
                        // already holds its members and needs no query.
                        if (resetAxes.TryGetValue(axisToPartiallyUpdate.Name, out resetAxis) && resetAxis)
                        {
                            // update used cached provide to get the sort values, but generate a new axis
                            mdxAxisProvider = new MdxDimensionAxisProvider(axisToPartiallyUpdate, mdxAxisProvider.MdxSettings, partialMembersToExpand);
                            // The temporary provider is built from the result axis and the members
                            // to expand, and it extends the axis the stored provider created; it
                            // is not put into _mdxAxes.
                            IMdxAxis resetMdxAxis = mdxAxisProvider.ExtendAxis(mdxAxis, mdxAxis.AxisIndex);

                            partialAxisList.Add(resetMdxAxis);
                        }
                    }
                }
            }

			// Requests are consumed here, so each expansion is processed by only one OnUpdate.
			GetPositionsToExpand().Clear();
		    return partialAxisList;
		}

		/// <summary>
		/// Returns the MDX axis for axisIndex, or null when axisToUpdate is empty or the slot holds
		/// no provider. With rebuildAxis, a new provider replaces the slot and takes over the old
		/// provider's position tree so that expansion state survives the rebuild; otherwise the
		/// stored provider is reused.
		/// </summary>
		IMdxAxis GetMdxAxis(IList<ICoreOlapElement> axisToUpdate, bool rebuildAxis, int axisIndex)
		{
			MdxDimensionAxisProvider currentAxisProvider = null;
			if (axisToUpdate.Count > 0)
			{
				currentAxisProvider = GetAxisProvider(axisIndex);
				if (rebuildAxis)
				{
					PositionItemInfo<string, object> rootPositionInfo = null;
					if (currentAxisProvider != null)
                    {
						rootPositionInfo = currentAxisProvider.RootPositionInfo;
                    }

					MdxDimensionAxisSettings settings = axisIndex == 0 ? this.MdxSettings.ColumnsAxisSettings : this.MdxSettings.RowsAxisSettings;
					currentAxisProvider = new MdxDimensionAxisProvider(this, settings, axisToUpdate, rootPositionInfo);

					// SetAxisProvider indexes _mdxAxes directly, so UpdateMdxAxesItems must
					// already have created this slot.
					SetAxisProvider(axisIndex, currentAxisProvider);
				}
			}

			if (currentAxisProvider != null)
			{
				return currentAxisProvider.CreateAxis(axisIndex);
			}

			return null;
		}

		/// <summary>
		/// Applies pending collapse requests and then clears the built axis of every provider whose
		/// axis was touched. With the view cache, requests go through ResultView, and its visible
		/// result replaces Result. Without it, the matching position nodes in the axis's resolver
		/// are marked not expanded.
		/// </summary>
		void CollapseTupleMembers(bool hasColumns, bool hasRows, bool useResultViewCahce)
		{
			// While there is no Result, nothing is done and the pending collapses stay queued.
			if (this.Result != null)
			{
				IDictionary<string, IList<PositionInfo>> axisPositionsMap = new Dictionary<string, IList<PositionInfo>>();
				IList<PositionInfo> positionsToCollapse = GetPositionsToCollapse();
				for (int position = 0; position < positionsToCollapse.Count; position++)
				{
					PositionInfo positionInfo = positionsToCollapse[position];
					IList<PositionInfo> addresses;
					if (!axisPositionsMap.TryGetValue(positionInfo.AxisName, out addresses))
					{
						addresses = new List<PositionInfo>();
						axisPositionsMap.Add(positionInfo.AxisName, addresses);
					}
					addresses.Add(positionInfo);

                    if (useResultViewCahce)
                    {
                        if (this.ResultView == null)
                        {
                            this.ResultView = new ResultView(this.Result, this.Result, hasColumns, hasRows);
                        }
                        else
                        {
                            this.ResultView = this.ResultView.CollapseTupleMember(positionInfo.AxisName, positionInfo.TupleIndex, positionInfo.MemberIndex);
                            this.Result = this.ResultView.VisibleResult;
                            UpdateAxisMemberSortKeys(this.Result);
                            UpdateAxisProvidersCache(this.ResultView.VisibleResult, hasRows, hasColumns);
                        }
                    }
				}

                IList<Axis> collapsedAxes = new List<Axis>();

                foreach (KeyValuePair<string, IList<PositionInfo>> kpaxisPosition in axisPositionsMap)
                {
                    Axis axisToPartiallyUpdate = GetResultAxis(kpaxisPosition.Key);

                    if (axisToPartiallyUpdate != null)
                    {
                        if (axisToPartiallyUpdate.PositionResolver.HasUnregisterdPositions)
                        {
                            axisToPartiallyUpdate.PositionResolver.CompleteRegisterPositions();
                        }

                        if (!collapsedAxes.Contains(axisToPartiallyUpdate))
                        {
                            collapsedAxes.Add(axisToPartiallyUpdate);
                        }

                        if (!useResultViewCahce)
                        {
                            foreach (PositionInfo positionInfo in kpaxisPosition.Value)
                            {
                                if (positionInfo.TupleIndex < axisToPartiallyUpdate.Tuples.Count)
                                {
                                    IPosition<string, object> partialTuple = axisToPartiallyUpdate.Tuples[positionInfo.TupleIndex];
                                    IPositionItem<string, object> tupleMember = partialTuple[positionInfo.MemberIndex];

                                    // Among the children of the member's host position, only the
                                    // node whose Key equals the member's key is collapsed; a
                                    // missing node is ignored.
                                    PositionItemInfo<string, object> positionInfo2Collapse = axisToPartiallyUpdate.PositionResolver.GetHostPositionItemInfo(partialTuple, positionInfo.MemberIndex).Values.Where(pi => pi.Key == tupleMember.Key).FirstOrDefault();
                                    if (positionInfo2Collapse != null)
                                    {
                                        positionInfo2Collapse.IsExpanded = false;
                                    }
                                }
                            }
                        }
                    }
                }

                if (collapsedAxes.Count > 0)
                {
                    // Without the cache, provider trees are refreshed once from the modified
                    // Result; with the cache, this already happened per request.
                    if (!useResultViewCahce && !this.Result.IsEmpty)
                    {
                        UpdateAxisProvidersCache(this.Result, hasRows, hasColumns);
                    }

                    foreach (Axis axis in collapsedAxes)
                    {
                        // Maps the axis name to a provider slot. Axis1 is slot 1 only when rows
                        // exist, and every other case is slot 0. For example, with columns and
                        // rows, Axis1 maps to 1 and Axis0 to 0; with rows alone, Axis0 maps to 0.
                        int axisIndex = hasRows ? (axis.Name == "Axis1" ? 1 : 0) : 0;
                        GetAxisProvider(axisIndex).ClearAxis();
                    }
                }

				GetPositionsToCollapse().Clear();
			}
		}

        /// <summary>
        /// Resets catalog-dependent state so that a newly selected catalog starts with no cubes and
        /// no cached cube metadata.
        /// </summary>
        private void ClearCatalogCache()
        {
            this.Catalog = null;
            this.Cubes = new ArrayListCollection<Cube>();
            ClearCubeCache();
        }

        /// <summary>
        /// Discovers catalogs with the default properties and no restrictions, stores them in
        /// Catalogs, and passes the discover task through. Returns null when the provider returns
        /// no task.
        /// </summary>
        protected virtual Task<IEnumerable<Catalog>> LoadCatalogs()
        {
            IOlapDiscoverDataProvider provider = this.DataProviderFactory.CreateDataProvider();

            var olapProperties = GetProviderDefaultProperties();
            
            Task<IEnumerable<Catalog>> task2 = provider.DiscoverCatalogsAsync(olapProperties, null);

            Task<IEnumerable<Catalog>> task3 = null;

            if (task2 != null)
            {
                task3 = task2.ContinueWithTask
                (
                    t =>
                    {
                        this.Catalogs = ToArrayListCollection(t.Result);

                        return t;
                    }
                );
            }

            return task3;
        }

        /// <summary>
        /// Selects catalogName from the loaded Catalogs and resolves with its cubes. Selecting the
        /// current catalog again returns the held Cubes without any request. Switching clears the
        /// previous catalog's cubes and cube cache first. A name that is not in Catalogs leaves
        /// Catalog null.
        /// </summary>
        protected virtual Task<IList<Cube>> OnCatalogChanged(string catalogName)
        {
            // A null name gives ArgumentNullException; an empty string gives
            // InvalidOperationException.
            if (string.IsNullOrEmpty(catalogName))
            {
                if (catalogName == null)
                {
                    throw new ArgumentNullException("catalogName");
                }
                throw new InvalidOperationException("catalogName cannot be empty.");
            }

            TaskCompletionSource<IList<Cube>> setCatalogCompleted = new TaskCompletionSource<IList<Cube>>();

            if (this.Catalog != null)
            {
                if (this.Catalog.Name == catalogName)
                {
                    setCatalogCompleted.SetResult(this.Cubes);
                    return setCatalogCompleted.Task;
                }
                ClearCatalogCache();
            }

            foreach (Catalog cat in this.Catalogs)
            {
                if (cat.Name == catalogName)
                {
                    this.Catalog = cat;
                    break;
                }
            }

            // Cubes are loaded only when none are held; a catalog switch empties them through
            // ClearCatalogCache, so the new catalog always loads its own.
            if (this.Cubes == null || this.Cubes.Count == 0)
            {
                LoadCubes(catalogName).ContinueWith
                (
                    t1 =>
                    {
                        // Forwards LoadCubes' outcome to the returned task; a failure is passed on
                        // as the AggregateException from t1.Exception.
                        if (t1.Exception == null)
                        {
                            setCatalogCompleted.SetResult(t1.Result);
                        }
                        else
                        {
                            setCatalogCompleted.SetException(t1.Exception);
                        }
                    }
                );
            }
            else
            {
                setCatalogCompleted.SetResult(this.Cubes);
            }

            return setCatalogCompleted.Task;
        }
        #endregion Private methods

        #region Internal

        /// <summary>
        /// Subscribes to axis and measure changes and loads catalogs. With no configured catalog,
        /// it finishes with an empty result. Otherwise it selects the catalog; with no configured
        /// cube it again finishes empty, and otherwise it sets the cube and runs InitializeAxes,
        /// returning that task. A repeat call after initialization returns the existing
        /// MetadataTree.
        /// </summary>
        protected override Task<MetadataTreeItem> OnInitialize()
        {
            var tcs = new TaskCompletionSource<MetadataTreeItem>();

            if (IsInitialized)
            {
                tcs.SetResult(this.MetadataTree);
                return tcs.Task;
            }

            string catalogName = MdxSourceOptions.Catalog;
            string cubeName = MdxSourceOptions.Cube;

            // register internal events handlers
            ((INotifyCollectionChanged)ColumnAxis).CollectionChanged += ColumnsAxisChanged;
            ((INotifyCollectionChanged)RowAxis).CollectionChanged += RowsAxisChanged;
            ((INotifyCollectionChanged)Filters).CollectionChanged += FiltersAxisChanged;
            ((INotifyCollectionChanged)this.Measures).CollectionChanged += MeasuresAxisChanged;

            Task<IEnumerable<Catalog>> task = LoadCatalogs();

            // Without a catalog the source is usable but empty: initialization completes, Result
            // and ResultView hold a result marked IsEmpty, and the task resolves to null.
            if (string.IsNullOrEmpty(catalogName))
            {
                task.ContinueWith
                (
                    t =>
                    {
                        if (t.Exception == null)
                        {
                            this.InitializeCompleted();
                            var provideEmptyResult = new Result();
                            provideEmptyResult.IsEmpty = true;

                            this.ResultView = new ResultView(provideEmptyResult, provideEmptyResult, false, false);
                            this.Result = provideEmptyResult;

                            tcs.SetResult(null);
                        }
                        else
                        {
                            // A catalog discovery failure is raised as an initialization error and
                            // also faults the returned task.
                            this.RaiseInitializationError(t.Exception);

                            tcs.SetException(t.Exception);
                        }
                    }
                );

                return tcs.Task;
            }
            // A catalog load failure is forwarded as a faulted task so that the next continuation
            // sees t.Exception.
            var task2 = task.ContinueWithTask
            (
                t =>
                {
                    if (t.Exception == null)
                    {
                        return OnCatalogChanged(catalogName);
                    }


                    var completedTask = new TaskCompletionSource<IList<Cube>>();
                    completedTask.SetException(t.Exception);
                    return completedTask.Task;
                }
            );
           
            // Same empty completion as the no-catalog branch, reached once the catalog has been
            // selected.
            if (string.IsNullOrEmpty(cubeName))
            {
                task2.ContinueWith
                (
                    t =>
                    {
                        if (t.Exception == null)
                        {
                            this.InitializeCompleted();

                            var provideEmptyResult = new Result();
                            provideEmptyResult.IsEmpty = true;

                            this.ResultView = new ResultView(provideEmptyResult, provideEmptyResult, false, false);
                            this.Result = provideEmptyResult;

                            tcs.SetResult(null);
                        }
                        else
                        {
                            // On this path a failure only faults the returned task; no
                            // initialization error is raised.
                            tcs.SetException(t.Exception);
                        }
                    }
                );

                return tcs.Task;
            }

            var task3 = task2.ContinueWithTask
            (
                t =>
                {
                    return OnSetCube(cubeName);
                }
            );


            // InitializeAxes ends the chain, and its task is returned instead of tcs.
            return task3.ContinueWithTask
            (
                t =>
                {
                    return InitializeAxes();
                }
            );

        }

        /// <summary>
        /// Turns pending changes into a new Result. The steps run in order: the no-change shortcut,
        /// the all-empty shortcut, measure-list pruning, axis builds through GetMdxAxis, expand and
        /// collapse processing, and slicer construction. It then runs either partial queries that
        /// extend the cached view or one full query that replaces it.
        /// </summary>
        protected override Task<Result> OnUpdate()
        {
            // True whenever any axis change flag is set; it is read only in the shortcut test
            // below.
            var ensureMeasuresInSelection = IsColumnsAxisChanged || IsRowsAxisChanged || IsMeasuresAxisChanged ||
                                            IsFiltersAxisChanged;

            bool isDrillDownRequested = GetPositionsToExpand().Count > 0;
			bool isDrillUpRequested = GetPositionsToCollapse().Count > 0;
			bool isFilterRequested = this.MembersSelectionChangedList.Count > 0;
			
            // With no axis change and no drill or filter request, it resolves with the current
            // Result and sends no query.
            if
            (
                !ensureMeasuresInSelection
                && !IsColumnsAxisChanged
                && !IsRowsAxisChanged
                && !isDrillDownRequested
                && !isDrillUpRequested
				&& !isFilterRequested
            )
            {
                var task1 = new TaskCompletionSource<Result>();
                task1.SetResult(this.Result);

                return task1.Task;
            }

            bool hasColumns = ColumnAxis.Count > 0;
            bool hasRows = RowAxis.Count > 0;

            // With nothing on any axis, an empty result replaces the view and pending changes are
            // cleared without a query.
            if (RowAxis.Count == 0 && ColumnAxis.Count == 0 && Measures.Count == 0)
            {
                var provideEmptyResult = new Result();
                provideEmptyResult.IsEmpty = true;
                var task2 = new TaskCompletionSource<Result>();
                task2.SetResult(provideEmptyResult);

                this.ResultView = new ResultView(provideEmptyResult, provideEmptyResult, false, false);
                this.Result = provideEmptyResult;
                UpdateAxisMemberSortKeys(provideEmptyResult);
                UpdateAxisProvidersCache(this.ResultView.VisibleResult, hasRows, hasColumns);

                ClearPendingChanges();
                return task2.Task;
            }

            // Measure changes prune the measure-list level from the cached position trees before
            // any axis is built.
            if (IsMeasuresAxisChanged)
            {
                UpdateAxisProvidersCache(hasColumns, hasRows);
            }
            IsMeasuresAxisChanged = false;
            IsFiltersAxisChanged = false;
            IsMeasureListLocationChanged = false;


            bool useCache = false;
            // Partial queries are possible only with caching enabled and an unchanged axis layout,
            // for example a pure drill-down on a grid whose axes stayed the same.
            if (_useResultViewCache)
            {
                if (!IsColumnsAxisChanged && !IsRowsAxisChanged)
                {
                    useCache = true;
                }
            }

			IMdxAxis mdxColumsAxis = null;
			IMdxAxis mdxRowsAxis = null;

			int axisIndex = 0;
            // Columns always use index 0; rows take index 1 only when a columns axis was produced.
            mdxColumsAxis = GetMdxAxis(ColumnAxis, IsColumnsAxisChanged, axisIndex);
            IsColumnsAxisChanged = false;
            if (mdxColumsAxis != null)
            {
                axisIndex++;
            }

            // based on current dimension arrangement, get mdx axes
            mdxRowsAxis = GetMdxAxis(RowAxis, IsRowsAxisChanged, axisIndex);
            IsRowsAxisChanged = false;
            if (mdxRowsAxis != null)
            {
                mdxRowsAxis.AxisIndex = axisIndex;
                axisIndex++;
            }

			IDictionary<string, IList<PositionInfo>> allAxesPositions;
			// The collapses and expansions must run after the axes are built, because they read
			// and refresh the provider slots.
			IList<IMdxAxis> partialAxesList = ExpandCollapseTupleMembers(hasColumns, hasRows, useCache, out allAxesPositions);

			Dictionary<string, string> contextProps = (this.MdxSourceOptions != null) ? this.MdxSourceOptions.ExecuteProperties : null;
			// Only an exact match of the property value turns on calculated members in the slicer.
			bool addCalculatedMembersAndAscendants = contextProps != null && contextProps.ContainsKey(SubQueryKey) && contextProps[SubQueryKey] == SubQuery_CalculatedMembersAndAscendants;

			MdxSlicerAxisProvider provider = CreateSlicerAxis(this.ColumnFilters, this.RowFilters, this.FilterFilters, this.MdxSettings, addCalculatedMembersAndAscendants);
			IMdxAxis slicerAxis = provider.CreateAxis(axisIndex);

		    var builder = new MdxQueryBuilder(this.MdxSettings);

			var properties = GetProviderDefaultProperties();
			// Execute properties are appended after the defaults, so a key present in both is sent
			// twice.
			if (contextProps != null && contextProps.Count > 0)
			{
				foreach (KeyValuePair<string, string> property in contextProps)
				{
					properties.Add(new KeyValueItem() { Key = property.Key, Value = property.Value });
				}
			}
			var restrictions = GetProviderDefaultRestrictions();

			// The as-cast yields null when the factory's provider does not implement
			// IOlapExecuteCommandProvider.
			IOlapExecuteCommandProvider queryProvider = this.DataProviderFactory.CreateDataProvider() as IOlapExecuteCommandProvider;

            // Because | binds tighter than &&, this reads as useCache && !isFilterRequested &&
            // (isDrillUpRequested | isDrillDownRequested).
            if (useCache && !isFilterRequested && isDrillUpRequested | isDrillDownRequested)
            {
				Task<Result> task7 = null;
				if (mdxColumsAxis != null)
				{
					// A partial columns axis exists only when an expansion on columns could not be
					// served from the cached view.
					IMdxAxis partialColumnsAxis = partialAxesList.Where(a => a.AxisIndex == mdxColumsAxis.AxisIndex).FirstOrDefault();

					IList<PositionInfo> columnPositionsToExpand;
					// When a partial columns axis exists, this list holds the Axis0 requests that
					// produced it.
					allAxesPositions.TryGetValue("Axis0", out columnPositionsToExpand);

					if (partialColumnsAxis != null)
					{
						// Queries the partial columns against the full rows axis and the slicer,
						// with a fresh calculated-members cache.
						var queryText = builder.BuildMdxQuery(partialColumnsAxis, mdxRowsAxis, slicerAxis, new MdxCalculatedMembersCache(), this.Cube.Name);
						task7 = queryProvider.ExecuteStatementAsync(queryText, properties, restrictions);

						task7 = task7.ContinueWithTask
						(
							t =>
							{
								if (this.ResultView == null)
								{
									this.ResultView = new ResultView(this.Result, this.Result, hasColumns, hasRows);
								}

								ResultView oldCachedResultView = this.ResultView;
								// Extend merges the partial result into the view for Axis0.
								// Expansion state is then copied from the old view and each
								// requested position is marked expanded.
								this.ResultView = this.ResultView.Extend(t.Result, "Axis0");
								
								this.Result = this.ResultView.VisibleResult;
								UpdateAxisMemberSortKeys(this.Result);

								ResultViewHelper.SyncPositionExpansionState("Axis0", oldCachedResultView, this.ResultView);

								foreach (PositionInfo positionInfo in columnPositionsToExpand)
								{
									ResultViewHelper.SetPositionIsExpaned(positionInfo, true, this.ResultView);
								}

								UpdateAxisProvidersCache(this.ResultView.VisibleResult, hasRows, hasColumns);

								var taskCompletion = new TaskCompletionSource<Result>();
								taskCompletion.SetResult(this.ResultView.VisibleResult);
								return taskCompletion.Task;
							}
						);
					}
				}

				if (mdxRowsAxis != null)
				{
					IMdxAxis partialRowsAxis = partialAxesList.Where(a => a.AxisIndex == mdxRowsAxis.AxisIndex).FirstOrDefault();

					IList<PositionInfo> rowPositionsToExpand;
					// Rows are named Axis1 when the view has columns and Axis0 otherwise, matching
					// the names used in axisPositionsMap.
					string axisName = this.ResultView.HasColumns ? "Axis1" : "Axis0";
					allAxesPositions.TryGetValue(axisName, out rowPositionsToExpand);

					if (partialRowsAxis != null)
					{
						// When a columns query is already running, the rows query is chained after
						// it. It uses a columns axis rebuilt from the refreshed providers, so the
						// two partial updates apply in order.
						if (task7 != null)
						{
							task7 = task7.ContinueWithTask
							(
								t =>
								{
									mdxColumsAxis = GetMdxAxis(ColumnAxis, false, 0);

									var queryText = builder.BuildMdxQuery(mdxColumsAxis, partialRowsAxis, slicerAxis, new MdxCalculatedMembersCache(), this.Cube.Name);
									// The rows query's result becomes t.Result for the extend step
									// below.
									return queryProvider.ExecuteStatementAsync(queryText, properties, restrictions);
								}
							);
						}
						else
						{
							var queryText = builder.BuildMdxQuery(mdxColumsAxis, partialRowsAxis, slicerAxis, new MdxCalculatedMembersCache(), this.Cube.Name);
							task7 = queryProvider.ExecuteStatementAsync(queryText, properties, restrictions);
						}

						if (task7 != null)
						{
							task7 = task7.ContinueWithTask
							(
								t =>
								{
									if (this.ResultView == null)
									{
										this.ResultView = new ResultView(this.Result, this.Result, hasColumns, hasRows);
									}

									ResultView oldCachedResultView = this.ResultView;
									this.ResultView = this.ResultView.Extend(t.Result, axisName);
									
									this.Result = this.ResultView.VisibleResult;
									UpdateAxisMemberSortKeys(this.Result);

									ResultViewHelper.SyncPositionExpansionState(axisName, oldCachedResultView, this.ResultView);

									foreach (PositionInfo positionInfo in rowPositionsToExpand)
									{
										ResultViewHelper.SetPositionIsExpaned(positionInfo, true, this.ResultView);
									}

									UpdateAxisProvidersCache(this.ResultView.VisibleResult, hasRows, hasColumns);

									var taskCompletion = new TaskCompletionSource<Result>();
									taskCompletion.SetResult(this.ResultView.VisibleResult);
									return taskCompletion.Task;
								}
							);
						}
					}
				}

				// Resolves with the current Result when no partial query was needed, for example
				// when every drill was served from the cached view.
				if (task7 != null)
				{
					return task7;
				}

				var taskCompletion2 = new TaskCompletionSource<Result>();
				taskCompletion2.SetResult(this.Result);
				return taskCompletion2.Task;
            }
		    
			// clear filters list before build the new query
			if (isFilterRequested)
			{
				// Filter changes are consumed here, before the full query is built.
				this.MembersSelectionChangedList.Clear();				
			}

			// The axes are fetched again after expand and collapse processing so that the
			// providers' refreshed trees are used. Both change flags are already false, so the
			// stored providers are reused.
			axisIndex = 0;
			mdxColumsAxis = GetMdxAxis(ColumnAxis, IsColumnsAxisChanged, axisIndex);
			if (mdxColumsAxis != null)
            {
				axisIndex++;
            }

            // based on current dimension arrangement, get mdx axes
            mdxRowsAxis = GetMdxAxis(RowAxis, IsRowsAxisChanged, axisIndex);

			var queryText2 = builder.BuildMdxQuery(mdxColumsAxis, mdxRowsAxis, slicerAxis, new MdxCalculatedMembersCache(), this.Cube.Name);
		    Task<Result> task1F = queryProvider.ExecuteStatementAsync(queryText2, properties, restrictions);
			// Full query: its result becomes both the source and the visible result of a new view,
			// which drops cached expansions, and pending changes are cleared.
			return task1F.ContinueWith
                (
                    t =>
                    {
                        this.ResultView = new ResultView(t.Result, t.Result, hasColumns, hasRows);
                        this.Result = this.ResultView.VisibleResult;
                        UpdateAxisMemberSortKeys(this.Result);
                        UpdateAxisProvidersCache(this.ResultView.VisibleResult, hasRows, hasColumns);
                        ClearPendingChanges();
                        return Result;
                    }
                );
        }

        /// <summary>
        /// Discover restrictions are scoped by CATALOG_NAME, so a cube can only be set once a
        /// catalog is selected.
        /// </summary>
        protected override Task<MetadataTreeItem> OnSetCube(string cubeName)
        {
            if (this.Catalog == null)
            {
                throw new InvalidOperationException("Data source has no Catalog set.");
            }

            return base.OnSetCube(cubeName);
        }

        /// <summary>
        /// Same catalog requirement as OnSetCube.
        /// </summary>
        protected override Task<MetadataTreeItem> OnSetMeasureGroup(string measureGroupName)
        {
            if (this.Catalog == null)
            {
                throw new InvalidOperationException("Data source has no Catalog set.");
            }

            return base.OnSetMeasureGroup(measureGroupName);
        }

        /// <summary>
        /// Starts measure, KPI, dimension, hierarchy, level, measure-group-dimension and
        /// measure-group discovery at the same time. It installs a new CubeMetaItemsCache at once
        /// and fills it when all the tasks finish.
        /// </summary>
        protected override Task CacheCubeMetaItems()
        {
            // set the current cube for the cache

			List<Task> cacheTasks = new List<Task>();
            IList<KeyValueItem> olapProperties = GetProviderDefaultProperties();
            IList<KeyValueItem> olapRestrictions = GetProviderDefaultRestrictions();

            IOlapDiscoverDataProvider provider = this.DataProviderFactory.CreateDataProvider();

            // Each measure group is a child of cube and they're shown under the cube meta model.
            // so each measure group has no need to have a measure items cache.

            cacheTasks.Add(provider.DiscoverMeasuresAsync(olapProperties, olapRestrictions));
            cacheTasks.Add(provider.DiscoverKpisAsync(olapProperties, olapRestrictions));
            cacheTasks.Add(provider.DiscoverDimensionsAsync(olapProperties, olapRestrictions));
            cacheTasks.Add(provider.DiscoverHierarchiesAsync(olapProperties, olapRestrictions));
            cacheTasks.Add(provider.DiscoverLevelsAsync(olapProperties, olapRestrictions));
            cacheTasks.Add(provider.DiscoverMeasureGroupDimensionsAsync(olapProperties, olapRestrictions));
            // LoadMeasureGroups is added last; the casts below rely on the first six positions.
            cacheTasks.Add(LoadMeasureGroups());
			
			Task[] cacheTaskList = new Task[cacheTasks.Count];
			cacheTasks.CopyTo(cacheTaskList, 0);
			TaskFactory factory = new TaskFactory();
            
			CubeMetaItemsCache cache = new CubeMetaItemsCache();
            // CubeCache is replaced before the tasks finish, so reads during loading see an empty
            // cache.
            this.CubeCache = cache;
			
            return factory.ContinueWhenAll
            (
                cacheTaskList,
                t =>
                {
                    // These casts depend on the Add order above; reordering the list breaks them.
                    Task<IEnumerable<Measure>> task1 = (Task<IEnumerable<Measure>>)t[0];
                    Task<IEnumerable<Kpi>> task2 = (Task<IEnumerable<Kpi>>)t[1];
                    Task<IEnumerable<Dimension>> task3 = (Task<IEnumerable<Dimension>>)t[2];
                    Task<IEnumerable<Hierarchy>> task4 = (Task<IEnumerable<Hierarchy>>)t[3];
                    Task<IEnumerable<Level>> task5 = (Task<IEnumerable<Level>>)t[4];
                    Task<IEnumerable<MeasureGroupDimension>> task6 = (Task<IEnumerable<MeasureGroupDimension>>)t[5];

                    // Reading Result rethrows when a discover task faulted, which faults the
                    // returned task.
                    cache.Measures = task1.Result;
                    cache.DimensionItems = task3.Result;
                    cache.HierarchyItems = task4.Result;
                    cache.LevelItems = task5.Result;
                    cache.Kpis = task2.Result;

                    // Measure-group dimension data is kept only when measure groups were loaded.
                    if (this.MeasureGroups != null)
                    {
                        cache.MeasureGroupDimensions = task6.Result;
                    
                        // this cache is used when a measure group filter is set
                        cache.MeasureGroupDimensionsCache =
                            new MeasureGroupMetaItemsCache(cache.DimensionItems, cache.Measures, cache.Kpis, cache.MeasureGroupDimensions);
                    }
                }
            );
        }

		#endregion Internal

		#region Private

		/// <summary>
		/// Copies the sequence in order into a new collection; foreach over a null sequence throws.
		/// </summary>
		protected ArrayListCollection<T> ToArrayListCollection<T>(IEnumerable<T> enumerable)
        {
            ArrayListCollection<T> arrayListCollection = new ArrayListCollection<T>();

            foreach (T item in enumerable)
            {
                arrayListCollection.Add(item);
            }

            return arrayListCollection;
        }

        #endregion Private

        /// <summary>
        /// Returns the default list of KeyValueItems to be used as the restriction argument.
        /// <para/>This is usually done to narrow the search.
        /// </summary>
        /// <returns></returns>
        public override IList<KeyValueItem> GetProviderDefaultRestrictions()
        {
            // Adds CATALOG_NAME when a catalog is selected, and CUBE_NAME only when a cube is
            // selected as well. This narrows every discover and execute call built from these
            // restrictions.
            var restrictions0 = base.GetProviderDefaultRestrictions();

            if (this.Catalog != null)
            {
                restrictions0.Add
                (
                    new KeyValueItem()
                    {
                        Key = "CATALOG_NAME",
                        Value = this.Catalog.Name
                    }
                );

                if (this.Cube != null)
                {
                    restrictions0.Add
                    (
                        new KeyValueItem()
                        {
                            Key = "CUBE_NAME",
                            Value = this.Cube.Name
                        }
                    );
                }
            }

            return restrictions0;
        }

        #endregion Methods
        #region Event Handlers

        /// <summary>
        /// Marks columns changed, keeps the _mdxAxes slots in step with which axes are non-empty,
        /// and updates filters and the measure-list index. It also drops pending expand and
        /// collapse requests on Axis0 at or after the changed position.
        /// </summary>
        void ColumnsAxisChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
			this.IsColumnsAxisChanged = true;

			UpdateMdxAxesItems(0, this.ColumnAxis, this.RowAxis);

			base.UpdateAxisState(e, this.ColumnFilters);
            base.UpdateMeasureListIndex(e, this.ColumnAxis);

            if (e.Action != NotifyCollectionChangedAction.Reset && this.ColumnAxis != null)
            {
                // Takes the larger start index. For example, an Add at 2 has an old index of -1,
                // giving 2, so requests at member index 2 or higher are dropped.
                int changeStartIndex = Math.Max(e.NewStartingIndex, e.OldStartingIndex);
                UpdateExpandCollapseCache("Axis0", changeStartIndex);
            }
        }

        void RowsAxisChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            this.IsRowsAxisChanged = true;

			UpdateMdxAxesItems(1, this.RowAxis, this.ColumnAxis);

			base.UpdateAxisState(e, RowFilters);
            base.UpdateMeasureListIndex(e, RowAxis);

            if (e.Action != NotifyCollectionChangedAction.Reset && this.RowAxis != null)
            {
                // Rows are Axis0 when there are no column elements.
                string axisName = (this.ColumnAxis == null || this.ColumnAxis.Count == 0) ? "Axis0" : "Axis1";
                int changeStartIndex = Math.Max(e.NewStartingIndex, e.OldStartingIndex);
                UpdateExpandCollapseCache(axisName, changeStartIndex);
            }
        }

        /// <summary>
        /// Removes pending expand and collapse requests on axisName whose MemberIndex is
        /// validToIndex or higher.
        /// </summary>
        private void UpdateExpandCollapseCache(string axisName, int validToIndex)
        {	        
            IList<PositionInfo> positionsToCollapse = GetPositionsToCollapse();
            // The loop runs backwards so that RemoveAt does not shift entries that are still to be
            // checked.
            for (int position = positionsToCollapse.Count - 1; position >= 0; position--)
            {
                PositionInfo positionInfo = positionsToCollapse[position];
                if (positionInfo.AxisName == axisName && positionInfo.MemberIndex >= validToIndex)
                {
                    positionsToCollapse.RemoveAt(position);
                }
            }

            IList<PositionInfo> positionsToExpand = GetPositionsToExpand();
            for (int position = positionsToExpand.Count - 1; position >= 0; position--)
            {
                PositionInfo positionInfo = positionsToExpand[position];
                if (positionInfo.AxisName == axisName && positionInfo.MemberIndex >= validToIndex)
                {
                    positionsToExpand.RemoveAt(position);
                }
            }
        }

		/// <summary>
		/// Keeps one _mdxAxes slot per non-empty axis after one axis changes. If the changed axis
		/// has items and so does the other, a null slot is inserted at mdxAxisIndex while fewer
		/// than two exist. If it is alone, one slot at 0 is ensured. If it became empty, its slot
		/// is removed, or slot 0 when only one remains. For example, rows added to a grid with
		/// columns turn one slot into [columns, null].
		/// </summary>
		private void UpdateMdxAxesItems(int mdxAxisIndex, IList<ICoreOlapElement> axisToManageForMdx, IList<ICoreOlapElement> opositeAxisToManage)
		{
			if (axisToManageForMdx.Count > 0)
			{
				if (opositeAxisToManage.Count > 0)
				{
					if (_mdxAxes.Count < 2)
					{
						_mdxAxes.Insert(mdxAxisIndex, null);
					}
				}
				else if (_mdxAxes.Count == 0)
				{
					_mdxAxes.Insert(0, null);
				}
			}
			else if (_mdxAxes.Count > 0)
			{
				if (_mdxAxes.Count > 1)
				{
					_mdxAxes.RemoveAt(mdxAxisIndex);
				}
				else
				{
					_mdxAxes.RemoveAt(0);
				}
			}
		}

        /// <summary>
        /// Filter changes only set a flag and update filter state; OnUpdate reads the flag in its
        /// shortcut test.
        /// </summary>
        void FiltersAxisChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            this.IsFiltersAxisChanged = true;

			base.UpdateAxisState(e, this.FilterFilters);
        }

        /// <summary>
        /// Measure changes set a flag and refresh the measure list; OnUpdate then prunes the
        /// position trees through UpdateAxisProvidersCache.
        /// </summary>
        void MeasuresAxisChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            this.IsMeasuresAxisChanged = true;

            UpdateMeasureList();
        }

        #endregion Event Handlers

        #region Utility

        /// <summary>
        /// Adds key with value only when no entry has that key; an existing entry keeps its value.
        /// </summary>
        protected void EnsureEntryValue(IList<KeyValueItem> entries, string key, string value)
        {
            KeyValueItem item = null;

            foreach (KeyValueItem m in entries)
            {
                if (m.Key == key)
                {
                    item = m;
                    break;
                }
            }

            if (item == null)
            {
                entries.Add
                (
                    new KeyValueItem()
                    {
                        Key = key,
                        Value = value
                    }
                );
            }
        }

		/// <summary>
		/// Returns the first axis of Result with that name, or null when there is no Result, no
		/// axes or no match.
		/// </summary>
		Axis GetResultAxis(string axisName)
        {
			if (this.Result != null && this.Result.Axes.Count > 0)
			{
                return this.Result.Axes.Where(ax => ax.Name == axisName).FirstOrDefault();
			}

			return null;
        }

		/// <summary>
		/// Out-of-range indexes return null instead of throwing; a slot can also hold null until
		/// GetMdxAxis fills it.
		/// </summary>
		MdxDimensionAxisProvider GetAxisProvider(int axisIndex)
		{
			if (axisIndex < _mdxAxes.Count)
				return _mdxAxes[axisIndex];

			return null;
		}

		/// <summary>
		/// There is no bounds check, so the slot must already exist.
		/// </summary>
		void SetAxisProvider(int axisIndex, MdxDimensionAxisProvider mdxAxis)
		{
			_mdxAxes[axisIndex] = mdxAxis;
		}

        #endregion Utility
    }
}
