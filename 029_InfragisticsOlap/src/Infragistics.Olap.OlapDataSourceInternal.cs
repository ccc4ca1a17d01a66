/*
 * Forms the abstract core of an OLAP data source. It holds the cube and measure-group selection,
 * the row, column, filter and measure axes, the per-hierarchy member selections and any pending
 * expand or collapse requests, and turns them into asynchronous metadata and query-result tasks.
 * Initialize and Update return the task already in flight instead of starting a second one.
 * SetCube and SetMeasureGroup require a finished initialization: OnSetCube caches the cube's
 * metadata and then chains into OnSetMeasureGroup, which builds the metadata tree. When more than
 * one measure is chosen, a MeasureList element is kept on the column or row axis at
 * MeasureListIndex.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using System.Threading.Tasks;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap
{
    /// <summary>
    /// Derived classes supply the provider factory, cube metadata caching, initialization and query
    /// execution. This base class sequences those steps and keeps the axis and filter state
    /// consistent between them.
    /// </summary>
    internal abstract class OlapDataSourceInternal : IOlapDataSource
    {
        /// <summary>
        /// Signature used by the InitializationError event, which passes subscribers the exception
        /// through RaiseInitializationError.
        /// </summary>
        internal delegate void InitializationErrorHandler( Exception exception );

        /// <summary>
        /// Filled lazily by the DataProviderFactory getter. Assigning null makes the next read
        /// create a fresh factory.
        /// </summary>
        private IOlapDataProviderFactory _dataProviderFactory;

        /// <summary>
        /// Works as a toggle set of member unique names whose selection changed. Adding a name that
        /// is already present removes it instead, so a member that is selected and then deselected
        /// leaves no entry. For example, AddFilterMember("m") stores "m", and a following
        /// RemoveFilterMember of "m" takes it out again.
        /// </summary>
        protected IList<string> MembersSelectionChangedList = new List<string>();

        #region Properties

        public bool IsInitialized { get; protected set; }
        public IList<Catalog> Catalogs { get; protected set; }
        public ArrayListCollection<Cube> Cubes { get; protected set; }
        public Cube Cube { get; protected set; }
        public MeasureGroup MeasureGroup { get; protected set; }
        public IList<MeasureGroup> MeasureGroups { get; protected set; }
        public DataSourceBaseOptions SourceOptions { get; protected set; }
        /// <summary>
        /// On first read the factory comes from the derived CreateOlapDataProviderFactory and is
        /// reused afterwards. LoadCubes and LoadMeasureGroups both reach providers through this
        /// getter.
        /// </summary>
        public IOlapDataProviderFactory DataProviderFactory
        {
            get
            {
                if (this._dataProviderFactory == null)
                {
                    this._dataProviderFactory = this.CreateOlapDataProviderFactory();
                }
                return this._dataProviderFactory;
            }
            set { this._dataProviderFactory = value; }
        }
        public MetadataTreeItem MetadataTree { get; protected set; }

        public IList<ICoreOlapElement> RowAxis { get; private set; }
        public IList<ICoreOlapElement> ColumnAxis { get; private set; }
        public IList<Hierarchy> Filters { get; private set; }
        public IList<Measure> Measures { get; private set; }

        /// <summary>
        /// The constructor sets this to -1, so the field's initial 0 only matters while that
        /// constructor runs. UpdateMeasureList writes the backing field directly when it has to
        /// clamp the index, which avoids re-entering this setter.
        /// </summary>
        private int _measureListIndex = 0;
        public int MeasureListIndex
        {
            get { return this._measureListIndex; }
            set
            {
                // The flag is raised around UpdateMeasureList so that UpdateAxisState, seeing the
                // MeasureList removed from an axis during the move, does not clear Measures.
                if (this._measureListIndex != value)
                {
                    this.IsMeasureListIndexChanging = true;
                    this._measureListIndex = value;
                    this.UpdateMeasureList();
                    this.IsMeasureListIndexChanging = false;
                }
            }
        }

        private MeasureListLocation _measureListLocation;
        public MeasureListLocation MeasureListLocation
        {
            get { return this._measureListLocation; }
            set
            {
                // Order matters here. RemoveMeasureList reads the current location to find the
                // axis to take the list from, so it has to run before the field changes.
                // UpdateMeasureList then rebuilds the list on the new axis.
                if (this._measureListLocation != value)
                {
                    this.RemoveMeasureList();
                    this._measureListLocation = value;
                    this.UpdateMeasureList();
                }
            }
        }

        /// <summary>
        /// Starts as an empty Result from the constructor. ExpandTupleMember, CollapseTupleMember
        /// and LoadExpandedMemberSiblings resolve their tuple indices against whatever Result holds
        /// at that moment.
        /// </summary>
        public Result Result { get; protected set; }

        protected ResultView ResultView { get; set; }
        /// <summary>
        /// Must be filled before any GetCoreElements, TryGetMember or AddFilterMember call, because
        /// those read it without a null check. ClearCubeCache sets it back to null.
        /// </summary>
        protected CubeMetaItemsCache CubeCache { get; set; }

        /// <summary>
        /// Member selections per hierarchy, one AxisElement for each hierarchy placed on columns,
        /// rows or the filter axis. FindAxisElement searches these three lists in that order.
        /// </summary>
        protected IList<AxisElement> ColumnFilters { get; set; }
        protected IList<AxisElement> RowFilters { get; set; }
        protected IList<AxisElement> FilterFilters { get; set; }

        // used to prevent the double initialization
        protected bool IsInitializing { get; set; }
        /// <summary>
        /// Holds the task that concurrent Initialize calls receive while IsInitializing is true. It
        /// is set back to null once that task completes.
        /// </summary>
        protected Task<MetadataTreeItem> InitializeTask { get; set; }

        // used to prevent the double updating
        protected bool IsUpdating { get; set; }
        /// <summary>
        /// Holds the task that concurrent Update calls receive while IsUpdating is true. It is set
        /// back to null once that task completes.
        /// </summary>
        protected Task<Result> UpdateTask { get; set; }

        // optimization: used to prevent the unnecessary updates of the query result
        protected bool IsColumnsAxisChanged { get; set; }
        /// <summary>
        /// These flags let InitializeAxes skip the query when nothing changed. UpdateAxisState also
        /// checks the measure-related ones to decide whether a removed MeasureList should empty
        /// Measures.
        /// </summary>
        protected bool IsRowsAxisChanged { get; set; }
        protected bool IsFiltersAxisChanged { get; set; }
        protected bool IsMeasuresAxisChanged { get; set; }
        /// <summary>
        /// Set by RemoveMeasureList just before it takes the MeasureList off an axis.
        /// </summary>
        protected bool IsMeasureListLocationChanged { get; set; }
        protected bool IsMeasureListIndexChanging { get; set; }

        #endregion Properties

        /// <summary>
        /// Every collection is created before MeasureListLocation and MeasureListIndex are
        /// assigned, because those setters call RemoveMeasureList and UpdateMeasureList, which walk
        /// ColumnAxis, RowAxis and Measures.
        /// </summary>
        protected OlapDataSourceInternal(DataSourceBaseOptions options)
        {

            this.ColumnFilters = new List<AxisElement>();
            this.RowFilters = new List<AxisElement>();
            this.FilterFilters = new List<AxisElement>();
            this.IsInitializing = false;
            this.InitializeTask = null;
            this.IsUpdating = false;
            this.UpdateTask = null;
            this.IsInitialized = false;
            this.IsColumnsAxisChanged = false;
            this.IsRowsAxisChanged = false;
            this.IsFiltersAxisChanged = false;
            this.IsMeasuresAxisChanged = false;
            this.IsMeasureListLocationChanged = false;
            this.IsMeasureListIndexChanging = false;

            this.Catalogs = new ArrayListCollection<Catalog>();
            this.Cubes = new ArrayListCollection<Cube>();
            this.MeasureGroups = new ArrayListCollection<MeasureGroup>();

            this.RowAxis = new ArrayListCollection<ICoreOlapElement>();
            this.ColumnAxis = new ArrayListCollection<ICoreOlapElement>();
            this.Filters = new ArrayListCollection<Hierarchy>();
            this.Measures = new ArrayListCollection<Measure>();
            this.MeasureListLocation = MeasureListLocation.OnColumns;
            // Changing the index from 0 to -1 runs UpdateMeasureList once. With Measures still
            // empty, nothing is inserted. Later, -1 means "append the list at the end of the
            // axis".
            this.MeasureListIndex = -1;

            this.SourceOptions = options;
            // An empty, non-null Result lets GetResultAxis run before the first query; it returns
            // null because there are no axes.
            this.Result = new Result();
            this.Result.IsEmpty = true;
        }

        #region Methods

        /// <summary>
        /// Implementations are expected to load members into CubeCache, since TryGetMember and
        /// AddFilterMember look members up there afterwards.
        /// </summary>
        public abstract Task<IEnumerable<Member>> GetMembersOfLevel( string levelUniqueName );

        public abstract Task<IEnumerable<Member>> GetMembersOfHierarchy( string hierarchyUniqueName );

        public abstract Task<IEnumerable<Member>> GetMembersOfMember( string memberUniqueName );


        #region abstract

        /// <summary>
        /// Initialize wraps this and tracks the task it returns.
        /// </summary>
        protected abstract Task<MetadataTreeItem> OnInitialize();

        /// <summary>
        /// Update and InitializeAxes both call this once their preloading tasks are chained.
        /// </summary>
        protected abstract Task<Result> OnUpdate();

        protected abstract IOlapDataProviderFactory CreateOlapDataProviderFactory();

        /// <summary>
        /// OnSetCube calls this before it builds any measure group, so the tree is created from a
        /// filled cache.
        /// </summary>
        protected abstract Task CacheCubeMetaItems();

        #endregion abstract

        #region Metadata

        /// <summary>
        /// Set a cube as current cube and load its metadata. Must be run when the datasource is initialized.
        /// </summary>
        /// <param name="cubeName">The name of the cube to be set.</param>
        public Task<MetadataTreeItem> SetCube( string cubeName )
        {
            // Calling this before Initialize completes throws, even if the cube list is already
            // loaded. OnSetCube itself has no such check and can be used during initialization.
            if ( !this.IsInitialized )
            {
                throw new InvalidOperationException( "Data source is not initialized." );
            }

            return this.OnSetCube( cubeName );
        }

        /// <summary>
        /// Set a measures group name and rebuild the metadata tree for it. Must be run when the datasource is initialized.
        /// </summary>
        /// <param name="measureGroupName">The name of the measures group to be set.</param>
        public Task<MetadataTreeItem> SetMeasureGroup( string measureGroupName )
        {
            // Same precondition as SetCube. OnSetMeasureGroup additionally throws when no cube is
            // set.
            if ( !this.IsInitialized )
            {
                throw new InvalidOperationException( "Data source is not initialized." );
            }

            return this.OnSetMeasureGroup( measureGroupName );
        }

        #endregion Metadata

        public virtual ICoreOlapElement GetCoreElement( Func<ICoreOlapElement, bool> predicate, Type elementType )
        {
            // A MeasureList request ignores the predicate. It returns the first MeasureList on the
            // axis chosen by MeasureListLocation, or null if that axis has none.
            if ( elementType == typeof( MeasureList ) )
            {
                IList<ICoreOlapElement> axisWithMeasureList;

                if ( this.MeasureListLocation == MeasureListLocation.OnColumns )
                {
                    axisWithMeasureList = this.ColumnAxis;
                }
                else
                {
                    axisWithMeasureList = this.RowAxis;
                }
                MeasureList measureList = null;
                // measureList keeps the last item cast, so it stays null when the loop finishes
                // without finding a MeasureList.
                foreach ( ICoreOlapElement item in axisWithMeasureList )
                {
                    measureList = item as MeasureList;
                    if ( measureList != null )
                    {
                        break;
                    }
                }

                return measureList;
            }

            // Each other type goes through GetCoreElements, and the first match is returned, or
            // null when nothing matches.
            return this.GetCoreElements( predicate, elementType ).FirstOrDefault();
        }

        public virtual IEnumerable<ICoreOlapElement> GetCoreElements( Func<ICoreOlapElement, bool> predicate, Type elementType )
        {
            // Types are compared for exact equality, so a subclass of one of the listed types
            // falls through to NotSupportedException. Each branch returns a new list copied from
            // the cache, so callers can change it freely.
            if ( elementType == typeof( Dimension ) )
            {
                // The Func<ICoreOlapElement,bool> predicate runs on every cached item of the
                // requested kind, in cache order.
                IEnumerable<Dimension> se = CubeCache.DimensionItems.Where( d => predicate( d ) );
                return this.ToArrayListCollection( se );
            }
            else if ( elementType == typeof( Hierarchy ) )
            {
                IEnumerable<Hierarchy> re = CubeCache.HierarchyItems.Where( d => predicate( d ) );
                return this.ToArrayListCollection( re );
            }
            else if ( elementType == typeof( Level ) )
            {
                IEnumerable<Level> le = CubeCache.LevelItems.Where( d => predicate( d ) );
                return this.ToArrayListCollection( le );
            }
            else if ( elementType == typeof( Measure ) )
            {
                IEnumerable<Measure> me = CubeCache.Measures.Where( d => predicate( d ) );
                return this.ToArrayListCollection( me );
            }
            else if ( elementType == typeof( KpiMeasure ) )
            {
                IEnumerable<KpiMeasure> kme = CubeCache.KpiMeasures.Where( d => predicate( d ) );
                return this.ToArrayListCollection( kme );
            }
            else if ( elementType == typeof( Kpi ) )
            {
                IEnumerable<Kpi> kme = CubeCache.Kpis.Where( d => predicate( d ) );
                return this.ToArrayListCollection( kme );
            }
            else
            {
                throw new NotSupportedException( "Supported types are Dimension, Hierarchy, Level and Measure" );
            }
        }

        /// <summary>
        /// Collects a request for the tuple member expanding (showing its children). Changes are applyed on the next query execution.
        /// </summary>
        /// <param name="axisName">The name of axis with the tuple member specified.</param>
        /// <param name="tupleIndex">The index of a tuple containing member.</param>
        /// <param name="memberIndex">The index of a member to expand.</param>
        public virtual void ExpandTupleMember( string axisName, int tupleIndex, int memberIndex )
        {
            // Works as a toggle. The first call for an axis, tuple and member adds an expand
            // request, and a second identical call withdraws it. For example, calling it twice
            // with ("Axis0", 2, 0) leaves no request. Requests take effect when Update and the
            // derived OnUpdate run.
            Infragistics.Olap.Core.Data.Axis resultAxis = this.GetResultAxis( axisName, this.Result );
            if ( resultAxis == null )
            {
                throw new InvalidOperationException( "No axis found for the specified index." );
            }

            // Indices outside the current Result throw from VerifyAxisMember. A member that is not
            // expandable is ignored silently and queues nothing.
            if ( !VerifyAxisMember( tupleIndex, memberIndex, resultAxis ) )
                return;

            // making request for a node to expand
            PositionInfo positionToExpand = _positionsToExpand.Where( pi => pi.AxisName == axisName && pi.TupleIndex == tupleIndex && pi.MemberIndex == memberIndex ).FirstOrDefault();
            if ( positionToExpand == null )
            {
                positionToExpand = new PositionInfo()
                {
                    AxisName = axisName,
                    MemberIndex = memberIndex,
                    TupleIndex = tupleIndex
                };

                _positionsToExpand.Add( positionToExpand );
                return;
            }

            _positionsToExpand.Remove( positionToExpand );
        }

        /// <summary>
        /// Pending requests stay here until ClearPendingChanges. Update reads the expand list only
        /// to preload child levels and does not empty it. Derived classes reach both lists through
        /// GetPositionsToExpand and GetPositionsToCollapse.
        /// </summary>
        private IList<PositionInfo> _positionsToExpand = new List<PositionInfo>();
        private IList<PositionInfo> _positionsToCollapse = new List<PositionInfo>();

        /// <summary>
        /// Collects a request for the tuple member collapsing (hiding its children). Changes are applyed on the next query execution.
        /// </summary>
        /// <param name="axisName">The name of axis with the tuple member specified.</param>
        /// <param name="tupleIndex">The index of a tuple containing member.</param>
        /// <param name="memberIndex">The index of a member to collapse.</param>
        public virtual void CollapseTupleMember( string axisName, int tupleIndex, int memberIndex )
        {
            // Indices are checked the same way as for expanding.
            Infragistics.Olap.Core.Data.Axis resultAxis = this.GetResultAxis( axisName, this.Result );
            if ( resultAxis == null )
            {
                throw new InvalidOperationException( "No axis found for the specified index." );
            }

            if ( !VerifyAxisMember( tupleIndex, memberIndex, resultAxis ) )
                return;

            // The search runs over the pending expand requests. A match means collapsing cancels
            // an expand that has not been applied yet, so it is removed and no collapse request is
            // added.
            PositionInfo positionToExpand = _positionsToExpand.Where( pi => pi.AxisName == axisName && pi.TupleIndex == tupleIndex && pi.MemberIndex == memberIndex ).FirstOrDefault();
            if ( positionToExpand == null )
            {  // making request for a node to collapse
                positionToExpand = new PositionInfo()
                {
                    AxisName = axisName,
                    MemberIndex = memberIndex,
                    TupleIndex = tupleIndex
                };

                // Any other case appends a collapse request. Repeated calls append repeated
                // entries.
                _positionsToCollapse.Add( positionToExpand );
                return;
            }

            // removing request for a node to expand
            _positionsToExpand.Remove( positionToExpand );
        }

        public virtual void ClearPendingChanges()
        {
            // Empties both request lists. It does not touch _hierarchiesToLoad or
            // MembersSelectionChangedList.
            _positionsToCollapse.Clear();
            _positionsToExpand.Clear();
        }

        /// <summary>
        /// Hierarchies whose selected filter members are not in CubeCache yet, queued by
        /// AddFilterMember with no duplicates. Update loads them and empties the list.
        /// </summary>
        private List<string> _hierarchiesToLoad = new List<string>();

        /// <summary>
        /// Execute update of the result with the changes (set during runtime).
        /// </summary>
        public Task<Result> Update()
        {
            // A call made while an update is running receives the same in-flight task, so pending
            // changes added meanwhile are only applied by a later call.
            if ( this.IsUpdating )
            {
                return this.UpdateTask;
            }

            this.IsUpdating = true;

            Task task1 = null;
            // Step one: when expand requests are pending, start loading the child levels they
            // need, so OnUpdate finds those members cached.
            if ( _positionsToExpand.Count > 0 )
            {
                task1 = LoadExpandedMemberSiblings( _positionsToExpand );
            }

            if ( _hierarchiesToLoad.Count > 0 )
            {
                // ContinueWhenAll fires once every load has finished, whether it succeeded or
                // faulted. tcs1 then completes with the task array, so a failed load does not
                // fault the chain by itself.
                TaskCompletionSource<Task[]> tcs1 = new TaskCompletionSource<Task[]>();
                Task[] loadTasks = new Task[_hierarchiesToLoad.Count];
                for ( int i = 0; i < loadTasks.Length; i++ )
                {
                    loadTasks[i] = this.GetMembersOfHierarchy(_hierarchiesToLoad[i]);
                }
                // The queue is emptied as soon as the loads start, so hierarchies queued during
                // this update wait for the next Update call.
                _hierarchiesToLoad.Clear();

                TaskFactory task2 = new TaskFactory();
                task2.ContinueWhenAll( loadTasks, tcs1.SetResult );

                // The steps are chained in order: level loads, then hierarchy loads, then
                // OnUpdate. With nothing to preload, OnUpdate is started directly.
                if (task1 != null)
                {
                    task1 = task1.ContinueWithTask( t => tcs1.Task );    
                }
                else
                {
                    task1 = tcs1.Task;
                }
            }
            
            if (task1 != null)
            {
                task1 = task1.ContinueWithTask( t => this.OnUpdate() );
            }
            else
            {
                task1 = this.OnUpdate();
            }

            this.UpdateTask = (Task<Result>)task1;

            // A plain ContinueWith runs after success, fault or cancellation alike, so the
            // re-entry guard is always released.
            this.UpdateTask.ContinueWith( t =>
            {
                this.IsUpdating = false;
                this.UpdateTask = null;
            } );

            // The local is returned instead of UpdateTask because the continuation above may
            // already have reset UpdateTask to null if the task finished quickly.
            return (Task<Result>)task1;
        }

        /// <summary>
        /// Initialize and return a task to observe initialize status.
        /// </summary>
        public Task<MetadataTreeItem> Initialize()
        {
            // While initialization runs, every caller shares one task instead of starting
            // OnInitialize again.
            if ( this.IsInitializing )
            {
                return this.InitializeTask;
            }

            this.IsInitializing = true;
            this.InitializeTask = this.OnInitialize();
            // Captured in a local because the continuation below may set InitializeTask to null
            // before this method returns.
            Task<MetadataTreeItem> resultTask = this.InitializeTask;

            this.InitializeTask.ContinueWith( t =>
            {
                this.IsInitializing = false;
                this.InitializeTask = null;
            } );

            return resultTask;
        }

        public void AddFilterMember( string hierarchyUniqueName, string memberUniqueName )
        {
            IList<AxisElement> filtersCollection;
            // filtersCollection tells which of ColumnFilters, RowFilters or FilterFilters holds
            // the hierarchy's selection.
            AxisElement existingAxisElement = this.FindAxisElement( hierarchyUniqueName, out filtersCollection );
            if ( existingAxisElement == null )
            {
                existingAxisElement = new AxisElement( hierarchyUniqueName, new ArrayListCollection<String>() { memberUniqueName } );
                filtersCollection.Add( existingAxisElement );
            }

            // A member that is already selected changes nothing, so duplicates never enter
            // MemberNames and never toggle the change list.
            if ( !existingAxisElement.MemberNames.Contains( memberUniqueName ) )
            {
                existingAxisElement.MemberNames.Add( memberUniqueName );
                if ( this.MembersSelectionChangedList.Contains( memberUniqueName ) )
                {
                    this.MembersSelectionChangedList.Remove( memberUniqueName );
                }
                else
                {
                    this.MembersSelectionChangedList.Add( memberUniqueName );
                }
            }


            Member m;
            // Members missing from CubeCache cause their whole hierarchy to be queued once, so the
            // next Update loads it before running the query.
            if ( !this.CubeCache.TryGetMember( memberUniqueName, out m ) )
            {
                // we haven't loaded member in cache 
                if ( !_hierarchiesToLoad.Contains( hierarchyUniqueName ) )
                {
                    _hierarchiesToLoad.Add( hierarchyUniqueName );
                }
            }

        }

        public IEnumerable<string> GetFilterMemberNames(string hierarchyUniqueName)
        {
            IList<AxisElement> filtersCollection;
            AxisElement existingAxisElement = this.FindAxisElement( hierarchyUniqueName, out filtersCollection );
            // Returns a copy of the selected names, so callers cannot change the stored selection.
            // A hierarchy that is on no axis yields an empty list.
            if ( existingAxisElement != null )
            {
                return this.ToArrayListCollection( existingAxisElement.MemberNames );
            }

            return new ArrayListCollection<string>();
        }

        public void RemoveFilterMember( string hierarchyUniqueName, string memberUniqueName )
        {
            IList<AxisElement> filtersCollection;
            AxisElement existingAxisElement = this.FindAxisElement( hierarchyUniqueName, out filtersCollection );
            if ( existingAxisElement == null )
            {
                return;
            }

            // The change list is toggled only when the member was really selected. Removing an
            // unknown name has no effect.
            if ( existingAxisElement.MemberNames.Remove( memberUniqueName ) )
            {
                if ( this.MembersSelectionChangedList.Contains( memberUniqueName ) )
                {
                    this.MembersSelectionChangedList.Remove( memberUniqueName );
                }
                else
                {
                    this.MembersSelectionChangedList.Add( memberUniqueName );
                }
            }
        }

        public void RemoveAllFilterMembers( string hierarchyUniqueName )
        {
            IList<AxisElement> filtersCollection;
            AxisElement existingAxisElement = this.FindAxisElement( hierarchyUniqueName, out filtersCollection );
            if ( existingAxisElement == null )
            {
                return;
            }

            // Walking backwards keeps RemoveAt from shifting names that have not been visited yet.
            // Each removed name is toggled in the change list. The AxisElement itself stays, now
            // with no members.
            for ( int i = existingAxisElement.MemberNames.Count - 1; i >= 0; i-- )
            {
                string memberUniqueName = existingAxisElement.MemberNames[i];
                existingAxisElement.MemberNames.RemoveAt( i );

                if ( this.MembersSelectionChangedList.Contains( memberUniqueName ) )
                {
                    this.MembersSelectionChangedList.Remove( memberUniqueName );
                }
                else
                {
                    this.MembersSelectionChangedList.Add( memberUniqueName );
                }

            }
        }

        /// <summary>
        /// The base version returns an empty list. LoadCubes and LoadMeasureGroups pass the result
        /// to discovery calls, so derived providers can override it.
        /// </summary>
        public virtual IList<KeyValueItem> GetProviderDefaultProperties()
        {
            return new List<KeyValueItem>();
        }

        public virtual IList<KeyValueItem> GetProviderDefaultRestrictions()
        {
            return new List<KeyValueItem>();
        }

        /// <summary>
        /// Answers from CubeCache only; no request is made to the provider.
        /// </summary>
        public bool TryGetMember( string memberUniqueName, out Member member )
        {
            return CubeCache.TryGetMember( memberUniqueName, out member );
        }

        public bool TryGetMembersForLevel( string levelUniqueName, out IList<Member> members )
        {
            return CubeCache.TryGetMembersForLevel( levelUniqueName, out members );
        }

        protected virtual Task<MetadataTreeItem> OnSetCube(string cubeName)
        {
            // A null name throws ArgumentNullException, and an empty string throws
            // InvalidOperationException.
            if ( string.IsNullOrEmpty( cubeName ) )
            {
                if (cubeName == null)
                {
                    throw new ArgumentNullException( "cubeName" ); 
                }
                else
                {
                    throw new InvalidOperationException( "cubeName cannot be empty." );
                }
            }

            // Picking the cube that is already current completes at once with the existing tree.
            // Any other name first clears all cube state, including the axes.
            TaskCompletionSource<MetadataTreeItem> resultTaskSource = new TaskCompletionSource<MetadataTreeItem>();
            // if the new cube is the same as existing one stop the execution
            if ( this.Cube != null )
            {
                if ( this.Cube.Name == cubeName )
                {
                    resultTaskSource.SetResult( this.MetadataTree );
                    return resultTaskSource.Task;
                }
                else
                { // clean up the loaded cube information
                    this.ClearCubeCache();
                }
            }

            // try to find the cube with the name specified
            foreach ( Cube cube in this.Cubes )
            {
                // Names are matched with ordinal string equality, and the first cube with that
                // name in Cubes wins.
                if ( cube.Name == cubeName )
                {
                    this.Cube = cube;
                    break;
                }
            }

            // Metadata has to be cached before the measure group is set, because
            // CreateMetadataTree reads from CubeCache.
            Task cacheCubeTask = this.CacheCubeMetaItems();

            // before initialization is completed use the measure group from the options
            if ( !this.IsInitialized )
            {
                // Only during initialization is the MeasureGroup option applied. Once initialized,
                // switching cubes always resets to the whole cube.
                string measureGroupName = this.SourceOptions.MeasureGroup;
                if ( !String.IsNullOrEmpty( measureGroupName ) )
                {
                    return cacheCubeTask.ContinueWithTask( t => this.OnSetMeasureGroup( measureGroupName ) );
                }
            }

            // A null group name makes CreateMetadataTree build the tree from the whole cube
            // instead of one measure group.
            return cacheCubeTask.ContinueWithTask( t1 => this.OnSetMeasureGroup( null ) );
        }

        /// <summary>
        /// Turns the Columns, Rows, Filters and Measures option strings into axis contents. An
        /// AxisElement is recorded as a selection even when its hierarchy cannot be resolved, while
        /// only resolved hierarchies are placed on an axis. Predefined members are recorded as
        /// selection changes, and their hierarchies are preloaded before the first query.
        /// </summary>
        protected virtual Task<MetadataTreeItem> InitializeAxes()
        {
            IList<AxisElement> columnAxisElements = null;
            IList<AxisElement> rowAxisElements = null;
            IList<AxisElement> filterAxisElements = null;
            IList<AxisElement> defaultMemberAxisElements = new List<AxisElement>();

            // parsing columns
            if ( !string.IsNullOrEmpty( this.SourceOptions.Columns ) )
            {
                // Columns, rows, filters and measures each get their own AxisDefinitionParser over
                // the matching option string. An empty or null string leaves that list null.
                AxisDefinitionParser cap = new AxisDefinitionParser( this.SourceOptions.Columns );
                columnAxisElements = cap.Parse();
            }

            // parsing rows
            if ( !string.IsNullOrEmpty( this.SourceOptions.Rows ) )
            {
                AxisDefinitionParser rap = new AxisDefinitionParser( this.SourceOptions.Rows );
                rowAxisElements = rap.Parse();
            }

            // parsing filter axis
            if ( !string.IsNullOrEmpty( this.SourceOptions.Filters ) )
            {
                AxisDefinitionParser fap = new AxisDefinitionParser( this.SourceOptions.Filters );
                filterAxisElements = fap.Parse();
            }

            if ( columnAxisElements != null && columnAxisElements.Count > 0 )
            {
                foreach ( AxisElement ae in columnAxisElements )
                {
                    // The name is resolved as a Hierarchy through CubeCache and is skipped when
                    // unknown or already on the axis. This method does not set the axis-change
                    // flags checked further down.
                    this.AddCoreElementToAxis<ICoreOlapElement>( ae.Name, this.ColumnAxis, typeof( Hierarchy ) );

                    // add item to the filters collecction
                    this.ColumnFilters.Add( ae );

                    // if ae has predefined members add it to the list for initial filtering
                    if ( ae.MemberNames.Count > 0 )
                    {
                        defaultMemberAxisElements.Add( ae );
                        foreach ( string a in ae.MemberNames )
                        {
                            // Names are added without the toggle check used by AddFilterMember, so
                            // each predefined member is recorded as changed.
                            this.MembersSelectionChangedList.Add( a );
                        }
                    }
                }
            }

            if ( rowAxisElements != null && rowAxisElements.Count > 0 )
            {
                foreach ( AxisElement ae in rowAxisElements )
                {
                    this.AddCoreElementToAxis<ICoreOlapElement>( ae.Name, this.RowAxis, typeof( Hierarchy ) );

                    // add item to the filters collecction
                    this.RowFilters.Add( ae );

                    // if ae has predefined members add it to the list for initial filtering
                    if ( ae.MemberNames.Count > 0 )
                    {
                        defaultMemberAxisElements.Add( ae );
                        foreach ( string a in ae.MemberNames )
                        {
                            this.MembersSelectionChangedList.Add( a );
                        }
                    }
                }
            }

            if ( filterAxisElements != null && filterAxisElements.Count > 0 )
            {
                foreach ( AxisElement ae in filterAxisElements )
                {
                    // The filter axis holds hierarchies only, so the typed Filters list is filled
                    // directly.
                    this.AddCoreElementToAxis<Hierarchy>( ae.Name, this.Filters, typeof( Hierarchy ) );
                    // add item to the filters collecction
                    this.FilterFilters.Add( ae );

                    // if ae has predefined members add it to the list for initial filtering
                    if ( ae.MemberNames.Count > 0 )
                    {
                        defaultMemberAxisElements.Add( ae );
                        foreach ( string a in ae.MemberNames )
                        {
                            this.MembersSelectionChangedList.Add( a );
                        }
                    }
                }
            }

            // measures axis definition
            IList<AxisElement> measuresAxisElements = null;
            if ( !string.IsNullOrEmpty( this.SourceOptions.Measures ) )
            {
                AxisDefinitionParser map = new AxisDefinitionParser( this.SourceOptions.Measures );
                measuresAxisElements = map.Parse();
            }

            if ( measuresAxisElements != null && measuresAxisElements.Count > 0 )
            {
                foreach ( AxisElement ae in measuresAxisElements )
                {
                    // Measure names resolve through CubeCache.Measures. KPI measures are not
                    // looked up on this path.
                    this.AddCoreElementToAxis<Measure>( ae.Name, this.Measures, typeof( Measure ) );
                }
            }

            // check if any axis is modified
            if ( this.IsColumnsAxisChanged || this.IsRowsAxisChanged || this.IsFiltersAxisChanged || this.IsMeasuresAxisChanged || this.IsMeasureListIndexChanging )
            {
                // When a query is due, every hierarchy with predefined members is loaded first, so
                // OnUpdate can resolve those member names.
                if ( defaultMemberAxisElements.Count > 0 )
                {
                    Task[] getMemberChildren = new Task[defaultMemberAxisElements.Count];
                    for ( int i = 0; i < defaultMemberAxisElements.Count; i++ )
                    {
                        string hierarchyUniqueName = defaultMemberAxisElements[i].Name;
                        getMemberChildren[i] = this.GetMembersOfHierarchy(hierarchyUniqueName);
                    }

                    TaskCompletionSource<MetadataTreeItem> tcs1 = new TaskCompletionSource<MetadataTreeItem>();
                    TaskFactory tf = new TaskFactory();
                    // This runs after all loads finish, failed ones included. tcs1 completes only
                    // after OnUpdate's task has finished, which is also when IsInitialized becomes
                    // true.
                    tf.ContinueWhenAll( getMemberChildren, t =>
                    {
                        this.OnUpdate().ContinueWith(t1 =>
                            {
                                this.InitializeCompleted();
                                tcs1.SetResult( this.MetadataTree );
                            });
                    });

                    return tcs1.Task;
                }
                else
                {
                    // With no preloading needed, OnUpdate starts at once. Initialization is marked
                    // complete after it, and the task ends with the metadata tree.
                    return this.OnUpdate().ContinueWithTask(t =>
                        {
                            this.InitializeCompleted();
                            TaskCompletionSource<MetadataTreeItem> tcs2 = new TaskCompletionSource<MetadataTreeItem>();
                            tcs2.SetResult(this.MetadataTree);

                            return tcs2.Task;
                        });
                }
            }

            // With no axis changes, no query runs. Initialization completes synchronously and the
            // returned task is already finished.
            this.InitializeCompleted();
            TaskCompletionSource<MetadataTreeItem> tcs = new TaskCompletionSource<MetadataTreeItem>();
            tcs.SetResult( this.MetadataTree );
            return tcs.Task;
        }

        private void AddCoreElementToAxis<TItem>(string elementUniqueName, IList<TItem> axisItems, Type elementType)
            where TItem : class, ICoreOlapElement
        {
            // The lambda takes object, so delegate contravariance lets it be passed where a
            // Func<ICoreOlapElement,bool> is expected. The cast to TItem assumes every candidate
            // in the searched cache is a TItem.
            Func<object, bool> predicate = ce => ((TItem)ce).UniqueName == elementUniqueName;
            object coreElement = this.GetCoreElement( predicate, elementType );

            // Contains stops the same element from being added twice, for example when a hierarchy
            // is listed twice in an option string.
            if ( coreElement != null && !axisItems.Contains( coreElement ) )
            {
                axisItems.Add( (TItem)coreElement );
            }            
        }

        /// <summary>
        /// Loads a result with certain tuple members expanded to show their children.
        /// </summary>
        /// <param name="positionsToExpand">Hierarchy members to be expanded to show one more level of details (their children).</param>
        private Task<Task[]> LoadExpandedMemberSiblings( IList<PositionInfo> positionsToExpand )
        {
            // For every pending expansion, it finds the level one deeper than the member in the
            // same hierarchy and collects the distinct levels not yet loaded. For example, two
            // members at LevelNumber 1 of one hierarchy both need the Depth 2 level, which is
            // loaded once.
            IList<string> listLevelsToLoad = new List<string>();

            foreach ( PositionInfo position in positionsToExpand )
            {
                //Check whether the level already loaded in request... if not, add to list of levels to load.
                AxisMember member = this.GetResultAxis( position.AxisName, this.Result ).Tuples[position.TupleIndex].Members[position.MemberIndex];
                //Get the next child level from the cached level information
                Level nextChildLevel = (Level)this.GetCoreElement( l => ( (Level)l ).HierarchyUniqueName == member.HierarchyUniqueName && ( (Level)l ).Depth == member.LevelNumber + 1, typeof( Level ) );

                // nextChildLevel should not be null here, but it can be
                if ( nextChildLevel != null && nextChildLevel != null && !this.CubeCache.IsLevelLoaded( nextChildLevel.UniqueName ) )
                {
                    if ( !listLevelsToLoad.Contains( nextChildLevel.UniqueName ) )
                    {
                        listLevelsToLoad.Add( nextChildLevel.UniqueName );
                    }
                }
            }

            // Each needed level is loaded in parallel through GetMembersOfLevel. The returned task
            // ends with the array once all of them have finished, failed or not.
            if ( listLevelsToLoad.Count > 0 )
            {
                Task[] loadTasks = new Task[listLevelsToLoad.Count];

                for ( int i = 0; i < listLevelsToLoad.Count; i++ )
                {
                    loadTasks[i] = GetMembersOfLevel( listLevelsToLoad[i] );
                }

                TaskFactory tf = new TaskFactory();
                return tf.ContinueWhenAll( loadTasks, t => t );
            }

            // With nothing to load, the task returned is already complete and holds an empty
            // array, so Update's chain needs no special case.
            TaskCompletionSource<Task[]> tcs = new TaskCompletionSource<Task[]>();
            tcs.SetResult( new Task[0] );
            return tcs.Task;
        }

        protected virtual Task<IList<Cube>> LoadCubes( string catalogName )
        {
            // Each call creates a new provider from the factory. Reading t.Result inside the
            // continuation rethrows a discovery failure as an AggregateException from the returned
            // task.
            IOlapDiscoverDataProvider dataProvider = this.DataProviderFactory.CreateDataProvider();
            IList<KeyValueItem> restrictions = this.GetProviderDefaultRestrictions();
            IList<KeyValueItem> properties = this.GetProviderDefaultProperties();

            return dataProvider.DiscoverCubesAsync( properties, restrictions ).ContinueWith( t =>
            {
                // Cubes is replaced with a copied list rather than filled in place.
                this.Cubes = this.ToArrayListCollection( t.Result );
                return (IList<Cube>)this.Cubes;
            } );
        }

        protected virtual Task<IList<MeasureGroup>> LoadMeasureGroups()
        {
            // Works like LoadCubes. OnSetMeasureGroup relies on MeasureGroups being replaced here
            // before it retries.
            IOlapDiscoverDataProvider dataProvider = this.DataProviderFactory.CreateDataProvider();
            
            IList<KeyValueItem> restrictions = this.GetProviderDefaultRestrictions();
            IList<KeyValueItem> properties = this.GetProviderDefaultProperties();

            return dataProvider.DiscoverMeasureGroupsAsync( properties, restrictions ).ContinueWith( t =>
            {
                this.MeasureGroups = this.ToArrayListCollection( t.Result );
                return (IList<MeasureGroup>)this.MeasureGroups;
            } );
        }

        protected virtual void InitializeCompleted()
        {
            // Marks the end of initialization. SetCube and SetMeasureGroup check the flag, and
            // UpdateAxisState creates AxisElements only once it is set.
            this.IsInitialized = true;
        }

        protected virtual void ClearCubeCache()
        {
            // The axes are cleared in place, so code holding references to those lists sees them
            // empty. MeasureGroups is swapped for a new, empty list.
            this.Cube = null;
            this.MeasureGroups = new ArrayListCollection<MeasureGroup>();

            this.Filters.Clear();
            this.RowAxis.Clear();
            this.ColumnAxis.Clear();
            this.Measures.Clear();

            this.CubeCache = null;

            // The measure-group part is reset last. A derived override can extend either step.
            this.ClearMeasureGroupCache();
        }

        /// <summary>
        /// Clean up the internal state of the data source's collections related to measure group cache.
        /// </summary>
        protected virtual void ClearMeasureGroupCache()
        {
            // Clearing the tree and group makes the next OnSetMeasureGroup rebuild them, even for
            // the same group name.
            this.MeasureGroup = null;
            this.MetadataTree = null;
        }

        protected virtual Task<MetadataTreeItem> OnSetMeasureGroup( String measureGroupName )
        {
            // A cube must be chosen first, because the tree's root and its contents come from the
            // current cube and CubeCache.
            if ( this.Cube == null )
            {
                throw new InvalidOperationException( "Data source has no Cube set." );
            }

            TaskCompletionSource<MetadataTreeItem> tcs = new TaskCompletionSource<MetadataTreeItem>();

            // Asking again for the current group completes at once with the existing tree.
            if ( this.MeasureGroup != null )
            {
                if ( this.MeasureGroup.Name == measureGroupName )
                {
                    tcs.SetResult( this.MetadataTree );
                    return tcs.Task;
                }
                else
                {
                    this.ClearMeasureGroupCache();
                }
            }


            // Before measure groups are loaded, a named group cannot be matched. For example,
            // asking for "Sales" with an empty MeasureGroups loads the list and retries. If the
            // list is still empty, it falls back to the whole cube, so the retry cannot loop.
            if ( !string.IsNullOrEmpty( measureGroupName ) && this.MeasureGroups.Count == 0 )
            {
                // measure group name is set but Measure groups has not been loaded
                // in this case we'll try to load all measure groups to try to find measure in measure group
                return this.LoadMeasureGroups().ContinueWithTask( t =>
                    {
                        if ( this.MeasureGroups.Count != 0 )
                        {
                            return this.OnSetMeasureGroup( measureGroupName );
                        }
                        else // give a chance to load listserver anyway
                        {
                            return this.OnSetMeasureGroup( null );
                        }
                    } );
            }
            else
            {
                // If no group matches, MeasureGroup stays null, but the tree below is still built
                // from the requested name.
                foreach ( MeasureGroup mg in this.MeasureGroups )
                {
                    if ( mg.Name == measureGroupName )
                    {
                        this.MeasureGroup = mg;
                        break;
                    }
                }
            }


            this.MetadataTree = this.CreateMetadataTree( measureGroupName );
            tcs.SetResult( this.MetadataTree );

            return (Task<MetadataTreeItem>)tcs.Task;
        }

        protected virtual MetadataTreeItem CreateMetadataTree( String measureGroupName )
        {
            // The root item stands for the current cube and uses the default MetadataTreeItemType.
            // Dimensions, measures and KPIs become its children.
            MetadataTreeItem metaObject = new MetadataTreeItem() { Type = default( MetadataTreeItemType ), Caption = Cube.Caption, Item = this.Cube };

            IEnumerable<Dimension> dimensions;
            IEnumerable<Measure> measures;
            IEnumerable<Kpi> kpis;
            bool createMeasures = true;

            // Without a group name, the whole cube's dimensions, measures and KPIs are used, and
            // measure items are created. With a name, only that group's items are used, and
            // createMeasures is false.
            if (string.IsNullOrEmpty(measureGroupName) || this.MeasureGroups == null)
            {
                dimensions = this.CubeCache.DimensionItems;
                measures = this.CubeCache.Measures;
                kpis = this.CubeCache.Kpis;
            }
            else
            {
                createMeasures = false;
                dimensions = this.CubeCache.MeasureGroupDimensionsCache.GetMeasureGroupDimensions(measureGroupName);
                measures = this.CubeCache.MeasureGroupDimensionsCache.GetMeasureGroupMeasures(measureGroupName);
                kpis = this.CubeCache.MeasureGroupDimensionsCache.GetMeasureGroupKpis(measureGroupName);
            }

            // MetaTreeHelper receives the hierarchy and level caches too, so it can nest levels
            // under hierarchies under dimensions.
            IList<MetadataTreeItem> metaDims = MetaTreeHelper.GetDimensionMetaItems(dimensions, measures, kpis, this.CubeCache.HierarchyItems, this.CubeCache.LevelItems, createMeasures, this.CubeCache, this.MeasureGroups);
            MetaTreeHelper.SetMetaItemChildren( metaObject, metaDims );
            return metaObject;
        }

        protected Infragistics.Olap.Core.Data.Axis GetResultAxis( String axisName, Result result )
        {
            // Returns null when there is no result, no axes, or no axis with that name. Expand and
            // collapse turn that null into an InvalidOperationException.
            if ( result != null && result.Axes.Count > 0 )
            {
                return result.Axes.Where<Infragistics.Olap.Core.Data.Axis>( ax => ax.Name == axisName ).FirstOrDefault();
            }

            return null;
        }

        /// <summary>
        /// Keeps the selection lists in step with axis collection changes. Hierarchies added after
        /// initialization get an empty AxisElement; before that, InitializeAxes records the
        /// elements itself. A removed hierarchy has every selected member deselected, which toggles
        /// the change list, and its element dropped.
        /// </summary>
        protected void UpdateAxisState( NotifyCollectionChangedEventArgs changedEventArgs, IList<AxisElement> filters )
        {
            switch ( changedEventArgs.Action )
            {
                case NotifyCollectionChangedAction.Add:
                    foreach ( object newItem in changedEventArgs.NewItems )
                    {
                        Hierarchy hierarchy = newItem as Hierarchy;
                        if ( hierarchy != null )
                        {
                            if ( IsInitialized )
                            {
                                filters.Add( new AxisElement( hierarchy.UniqueName, new ArrayListCollection<String>() ) );
                            }
                        }
                    }
                    break;


                case NotifyCollectionChangedAction.Remove:
                    foreach ( object oldItem in changedEventArgs.OldItems )
                    {
                        Hierarchy hierarchy = oldItem as Hierarchy;
                        if ( hierarchy != null )
                        {
                            AxisElement filterElement = filters.Where<AxisElement>( ae => ae.Name == hierarchy.UniqueName ).FirstOrDefault();
                            if ( filterElement != null )
                            {
                                // The names are copied first because RemoveFilterMember removes
                                // them from MemberNames, which would otherwise change while the
                                // loop walks it.
                                IList<string> membersToRemove = new List<string>();
                                for ( int i = 0; i < filterElement.MemberNames.Count; i++ )
                                {
                                    membersToRemove.Add( filterElement.MemberNames[i] );
                                }

                                for ( int i = 0; i < membersToRemove.Count; i++ )
                                {
                                    string memberUniqueName = membersToRemove[i];
                                    this.RemoveFilterMember( filterElement.Name, memberUniqueName );
                                }

                                filters.Remove( filterElement );
                            }
                        }
                        else if ( ( oldItem is MeasureList ) && !this.IsMeasuresAxisChanged &&
                            !this.IsMeasureListLocationChanged && !this.IsMeasureListIndexChanging )
                        {
                            // Removing the MeasureList empties Measures only when the removal did
                            // not come from a measure-axis edit, a location move or an index move.
                            // Those paths rebuild the list, so clearing here would lose the
                            // selected measures.
                            this.Measures.Clear();
                        }
                    }
                    break;
            }
        }

        /// <summary>
        /// Keeps MeasureListIndex pointing at the MeasureList when hierarchies are inserted or
        /// removed before it. For example, with the list at 2, inserting a hierarchy at 1 or 2
        /// moves it to 3, and the setter then finds it already at 3 and moves nothing.
        /// </summary>
        protected void UpdateMeasureListIndex( NotifyCollectionChangedEventArgs changedEventArgs, IList<ICoreOlapElement> filters )
        {
            switch ( changedEventArgs.Action )
            {
                case NotifyCollectionChangedAction.Add:
                    foreach ( object newItem in changedEventArgs.NewItems )
                    {
                        if ( newItem is Hierarchy )
                        {
                            ICoreOlapElement measureList = filters.Where( x => x is MeasureList ).FirstOrDefault();
                            if ( measureList is MeasureList && this.MeasureListIndex >= changedEventArgs.NewStartingIndex )
                            {
                                this.MeasureListIndex += 1;
                            }
                        }
                    }
                    break;

                case NotifyCollectionChangedAction.Remove:
                    foreach ( object oldItem in changedEventArgs.OldItems )
                    {
                        if ( oldItem is Hierarchy )
                        {
                            ICoreOlapElement measureList = filters.Where( x => x is MeasureList ).FirstOrDefault();
                            // The comparison is strictly greater for removals. With the list at 3,
                            // removing the hierarchy at 1 shifts it to 2. Removing the hierarchy
                            // at 3 itself is not possible while the list sits there.
                            if ( measureList is MeasureList && this.MeasureListIndex > changedEventArgs.OldStartingIndex )
                            {
                                this.MeasureListIndex -= 1;
                            }
                        }
                    }
                    break;
            }
        }

        /// <summary>
        /// Keeps one MeasureList on the chosen axis at MeasureListIndex while more than one measure
        /// is selected, and removes it when there are zero or one. The new MeasureList shares the
        /// Measures list itself rather than a copy.
        /// </summary>
        protected void UpdateMeasureList()
        {
            IList<ICoreOlapElement> axisWithMeasureList = null;

            if ( this.MeasureListLocation == MeasureListLocation.OnColumns )
            {
                axisWithMeasureList = this.ColumnAxis;
            }
            else
            {
                axisWithMeasureList = this.RowAxis;
            }
            MeasureList measureList = null;
            // After the loop, i holds the list's position. When no list is found, i equals the
            // axis count.
            int i = 0;
            foreach ( ICoreOlapElement item in axisWithMeasureList )
            {
                measureList = item as MeasureList;
                if ( measureList != null )
                {
                    break;
                }
                i++;
            }

            if ( this.Measures.Count > 1 )
            {
                if ( measureList == null )
                {
                    measureList = new MeasureList()
                    {
                        Measures = this.Measures
                    };

                    // An index of -1 or one beyond the axis appends the list and writes the real
                    // position back. For example, with two hierarchies and index -1, the list goes
                    // to position 2 and the index becomes 2.
                    if ( this.MeasureListIndex < 0 || this.MeasureListIndex > axisWithMeasureList.Count )
                    {
                        this._measureListIndex = axisWithMeasureList.Count;
                        axisWithMeasureList.Add( measureList );
                    }
                    else
                    {
                        axisWithMeasureList.Insert( this.MeasureListIndex, measureList );
                    }
                }
                else
                {
                    // An existing list is moved only when it sits somewhere other than
                    // MeasureListIndex.
                    if ( i != this.MeasureListIndex )
                    {
                        axisWithMeasureList.RemoveAt( i );
                        // The count has already dropped by one after RemoveAt. With [H1, List, H2]
                        // and index 5, the list is removed from 1, then appended at 2, and the
                        // index becomes 2.
                        if ( this.MeasureListIndex > axisWithMeasureList.Count )
                        {
                            this._measureListIndex = axisWithMeasureList.Count;
                            axisWithMeasureList.Add( measureList );
                        }
                        else
                        {
                            axisWithMeasureList.Insert( this.MeasureListIndex, measureList );
                        }
                    }
                }
            }
            else
            {
                if ( measureList != null )
                {
                    axisWithMeasureList.RemoveAt( i );
                }
            }
        }

        protected IList<PositionInfo> GetPositionsToExpand()
        {
            // Returns the live list, not a copy, so derived code reads and changes the same
            // requests that ExpandTupleMember and CollapseTupleMember maintain.
            return this._positionsToExpand;
        }

        protected IList<PositionInfo> GetPositionsToCollapse()
        {
            // Also returns the live list.
            return this._positionsToCollapse;
        }
        #endregion Methods


        private void RemoveMeasureList()
        {
            // Must run while MeasureListLocation still names the old axis. The MeasureListLocation
            // setter calls it before assigning the new value.
            IList<ICoreOlapElement> axisWithMeasureList = null;

            if ( this.MeasureListLocation == MeasureListLocation.OnColumns )
            {
                axisWithMeasureList = this.ColumnAxis;
            }
            else
            {
                axisWithMeasureList = this.RowAxis;
            }

            if ( axisWithMeasureList == null )
            {
                return;
            }

            MeasureList measureList = null;
            int i = 0;
            foreach ( ICoreOlapElement item in axisWithMeasureList )
            {
                measureList = item as MeasureList;
                if ( measureList != null )
                {
                    break;
                }
                i++;
            }

            if (measureList != null)
            {
                // The flag is raised before RemoveAt so that the axis change reaching
                // UpdateAxisState does not clear Measures.
                this.IsMeasureListLocationChanged = true;
                axisWithMeasureList.RemoveAt(i);
            }
        }

        /// <summary>
        /// Copies the items into a new list, so later changes to the source do not show up in the
        /// copy.
        /// </summary>
        private ArrayListCollection<T> ToArrayListCollection<T>( IEnumerable<T> enumerable )
        {
            ArrayListCollection<T> result = new ArrayListCollection<T>();
            foreach ( T item in enumerable )
            {
                result.Add( item );
            }

            return result;
        }

        private AxisElement FindAxisElement( string hierarchyUniqueName, out IList<AxisElement> filtersCollection )
        {
            // The first match wins in the order columns, rows, filters. When none matches, both
            // the returned element and filtersCollection are null.
            AxisElement axisElement = this.ColumnFilters.Where<AxisElement>( ae => ae.Name == hierarchyUniqueName ).FirstOrDefault();
            if ( axisElement != null )
            {
                filtersCollection = this.ColumnFilters;
                return axisElement;
            }

            axisElement = this.RowFilters.Where<AxisElement>( ae => ae.Name == hierarchyUniqueName ).FirstOrDefault();
            if ( axisElement != null )
            {
                filtersCollection = this.RowFilters;
                return axisElement;
            }

            axisElement = this.FilterFilters.Where<AxisElement>( ae => ae.Name == hierarchyUniqueName ).FirstOrDefault();
            if ( axisElement != null )
            {
                filtersCollection = this.FilterFilters;
                return axisElement;
            }

            filtersCollection = null;
            return null;
        }

        private static bool VerifyAxisMember( int tupleIndex, int memberIndex, Infragistics.Olap.Core.Data.Axis resultAxis )
        {
            // Indices outside the tuple list or the tuple's members throw
            // ArgumentOutOfRangeException. A member that is in range but not expandable returns
            // false, which callers treat as "nothing to do".
            if ( tupleIndex < 0 || tupleIndex >= resultAxis.Tuples.Count )
            {
                throw new ArgumentOutOfRangeException( "tupleIndex" );
            }

            Infragistics.Olap.Core.Data.Tuple t = resultAxis.Tuples[tupleIndex];
            if ( memberIndex < 0 || memberIndex >= t.Members.Count )
            {
                throw new ArgumentOutOfRangeException( "memberIndex" );
            }

            if ( !t.Members[memberIndex].IsExpandable )
            {
                return false;
            }

            return true;
        }

        internal event InitializationErrorHandler InitializationError;
        /// <summary>
        /// Invokes subscribers with the exception. With none attached, the exception is dropped
        /// without effect.
        /// </summary>
        internal void RaiseInitializationError( Exception exception )
        {
            if ( this.InitializationError != null )
            {
                this.InitializationError( exception );
            }
        }
    }
}
