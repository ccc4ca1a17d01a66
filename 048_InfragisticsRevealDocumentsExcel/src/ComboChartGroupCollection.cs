using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Infragistics.Reveal.Documents.Excel.Charts;

namespace Infragistics.Reveal.Documents.Excel
{
    /// <summary>
    /// Groups are keyed by ComboChartGroup.BuildKey(chartType, axisGroup). There is at most one
    /// group per chart type and axis pair.
    /// </summary>
    public class ComboChartGroupCollection :
        ChartObject,
        IEnumerable<ComboChartGroup>
    {
        #region Constants

        private const int AddID = 0;
        private const int RemoveID = 1;
        /// <summary>
        /// CreateChangeInfos allocates its array with a literal size of 2. A new ID also needs that
        /// size raised.
        /// </summary>
        private const int NextID = 2; // This is the next index to be used if we need to add
                                      // another ChangeInfo to the _ChangeInfos array.

      #endregion  // Constants

      #region Member Variables

        private static readonly ChangeInfo[] _ChangeInfos;
        private Dictionary<string, ComboChartGroup> _table;

      #endregion  // Member Variables

      #region Constructor

        static ComboChartGroupCollection()
        {
            // All instances share these two change descriptors, and AddID and RemoveID index into
            // them.
            _ChangeInfos = CreateChangeInfos();
        }

        internal ComboChartGroupCollection(
            IChartObject owner )
            : base( owner )
        {
            _table = new Dictionary<string, ComboChartGroup>();
        }

      #endregion  // Constructor

      #region Properties

        #region Public Properties

          #region Count

        public int Count
        {
            get { return _table.Count; }
        }

          #endregion  // Count

          #region this[ChartType,AxisGroup]

        /// <summary>
        /// Returns the group for the specified <see cref="ChartType"/> and <see cref="AxisGroup"/>.
        /// </summary>
        /// <param name="chartType">The <see cref="ChartType"/> of the group.</param>
        /// <param name="axisGroup">The <see cref="AxisGroup"/> of the group.</param>
        /// <returns>The matching <see cref="ComboChartGroup"/>, or null if there is none.</returns>
        /// <exception cref="System.ArgumentException">
        /// Thrown when <paramref name="chartType"/> is invalid for a grouped chart.
        /// </exception>
        public ComboChartGroup this[ ChartType chartType, AxisGroup axisGroup ]
        {
            get
            {
                // An invalid type throws here, before any lookup, so the indexer returns null only
                // for a valid type with no group.
                ComboChartGroup.VerifyChartType( chartType );

                string key = ComboChartGroup.BuildKey( chartType, axisGroup );

                return this[ key ];
            }
        }

          #endregion  // this[ChartType,AxisGroup]

          #region IsReadOnly

        public bool IsReadOnly
        {
            get
            {
                Workbook wb = this.Workbook;
                // With no workbook the collection is writable. It is read-only only when a
                // workbook exists and reports charts unsupported.
                return wb != null && !wb.AreChartsSupported;
            }
        }

          #endregion  // IsReadOnly

        #endregion  // Public Properties

        #region Internal Properties

          #region this[string]

        internal ComboChartGroup this[ string key ]
        {
            get
            {
                ComboChartGroup result = null;
                // A missing key leaves result null instead of throwing.
                _table.TryGetValue( key, out result );

                return result;
            }
        }

          #endregion  // this[string]

        #endregion  // Internal Properties

      #endregion  // Properties

      #region Methods

        #region Public Methods

          #region Add

        /// <summary>
        /// Adds a chart grouping for the specified <see cref="ChartType"/>
        /// </summary>
        /// <param name="chartType">The <see cref="ChartType"/> whose group is being added.</param>
        /// <param name="axisGroup">The <see cref="AxisGroup"/> for the group.</param>
        /// <returns>The new <see cref="ComboChartGroup"/>.</returns>
        /// <exception cref="System.ArgumentException">
        /// Thrown when <paramref name="chartType"/> is invalid for a grouped chart.
        /// </exception>
        /// <exception cref="System.NotSupportedException">
        /// Thrown when the collection is read-only. This maybe due to the 
        /// collection being part of a workbook that was built in the client 
        /// version built for metered deployment.
        /// </exception>
        public ComboChartGroup Add(
            ChartType chartType,
            AxisGroup axisGroup )
        {
            // The type is checked before mutability, so an invalid type reports ArgumentException
            // even on a read-only collection.
            ComboChartGroup.VerifyChartType( chartType );
            this.VerifyIsMutable();

            string key = ComboChartGroup.BuildKey( chartType, axisGroup );
            ComboChartGroup group;
            // Adding an existing type and axis pair returns the existing group unchanged and
            // records no change.
            if ( !_table.TryGetValue( key, out group ) )
            {
                group = new ComboChartGroup( this, chartType, axisGroup, false );
                this.InternalInsert( group, key );
            }

            return group;
        }

          #endregion

        /// <summary>
        /// This does nothing if the key is already present. Undo re-insertion also comes through
        /// here.
        /// </summary>
        private void InternalInsert(
            ComboChartGroup group,
            string key,
            bool notify = true)
        {
            ComboChartGroup existingGroup = 
                null;

            if ( _table.TryGetValue( key, out existingGroup ) )
                return;

            Workbook wb = ( (IWorkbookProvider)this ).Workbook;
            Sheet sheet = ( (ISheetProvider)this ).Sheet;

            // if there is a workbook (and not loading) we want to do change handling
            CollectionChangeContext context = new CollectionChangeContext( this, group );

            // get the changeinfo
            ChangeInfo info = null;
            object tag = null;

            // Change tracking runs only with a workbook that is neither loading nor initializing.
            // Otherwise the group is added without an undo entry.
            if ( null != wb && false == wb.IsLoading && !IsInitializing )
            {
                info = _ChangeInfos[ AddID ];
                // OnBeforeChange must run before the table is modified. Its tag is handed back to
                // OnAfterChange once the change is processed.
                tag = info.OnBeforeChange( wb, sheet, info.Name );
            }

            _table.Add( key, group );

            // do undoable stuff 
            if ( null != info )
            {
                // The old value is null and the new value is the group. Undoing runs UndoAdd,
                // which removes context._group.
                info.OnChangeProcessed<CollectionChangeContext, ComboChartGroup>( context, null, group );

                if ( null != tag )
                    info.OnAfterChange( wb, tag );
            }

            ( (IChartObject)this ).OnPropertyChanged();
        }

        /// <summary>
        /// Removes all groups from the chart.
        /// </summary>
        /// <exception cref="System.NotSupportedException">
        /// Thrown when the collection is read-only. This maybe due to the 
        /// collection being part of a workbook that was built in the client 
        /// version built for metered deployment.
        /// </exception>
        public void Clear()
        {
            this.VerifyIsMutable();

            // A transaction is opened only when more than one group will be removed, so the
            // removals undo as one step. With zero or one group the tag stays null.
            object transactionTag = this.Count > 1
                ? this.OnTransactionalChangeBegin( ExcelChangeAction.ChartModify )
                : null;

            // Copy all of the groups to a list first since we'll be modifying the collection while
            // we're enuerating.
            List<ComboChartGroup> list = new List<ComboChartGroup>( _table.Count );

            foreach ( ComboChartGroup group in _table.Values )
            {
                list.Add( group );
            }

            for ( int i = list.Count - 1; 0 <= i; i-- )
            {
                ComboChartGroup group = list[ i ];

                // Each group came from the table, so Remove finds it under its own key.
                if ( null != group )
                    this.Remove( group );
            }

            this.OnTransactionalChangeEnd( transactionTag );
        }

        /// <summary>
        /// Returns an enumerator that can be used to iterate through the grouped series within the chart.
        /// </summary>
        /// <returns>
        /// An <see cref="System.Collections.Generic.IEnumerator{ComboChartGroup}"/> that can be used to iterate
        /// through the collection.
        /// </returns>
        public IEnumerator<ComboChartGroup> GetEnumerator()
        {
            return _table.Values.GetEnumerator();
        }

          #region Remove

        /// <summary>
        /// Removes an existing combo chart group.
        /// </summary>
        /// <param name="comboChartGroup">Grouping of series to remove.</param>
        /// <returns><b>true</b> if the group has been successfully removed; <b>false</b> otherwise.</returns>
        /// <exception cref="System.ArgumentNullException">
        /// Thrown if <paramref name="comboChartGroup"/> is null.
        /// </exception>
        /// <exception cref="System.NotSupportedException">
        /// Thrown when the collection is read-only. This maybe due to the 
        /// collection being part of a workbook that was built in the client 
        /// version built for metered deployment.
        /// </exception>
        public bool Remove( ComboChartGroup comboChartGroup )
        {
            // This overload returns true or throws and never returns false.
            if ( null == comboChartGroup )
                throw new ArgumentNullException( "comboChartGroup" );

            this.VerifyIsMutable();

            string key = ComboChartGroup.BuildKey( comboChartGroup.ChartType, comboChartGroup.AxisGroup );
            ComboChartGroup existingGroup;            
            // The match is by reference. A different group object with the same type and axis is
            // treated as absent.
            if ( false == _table.TryGetValue( key, out existingGroup ) ||
                 comboChartGroup != existingGroup )
            {
                throw new Exception( Utilities.GetString( "LE_ComboChartGroupCollection_DoesNotExist" ) );
            }

            RemoveInternal( comboChartGroup );

            return true;
        }

        /// <summary>
        /// Removes an existing combo chart group.
        /// </summary>
        /// <param name="chartType">ChartType of a pre-existing group.</param>
        /// <param name="axisGroup">AxisGroup of a pre-existing group.</param>
        /// <returns><b>true</b> if the group has been successfully removed; <b>false</b> otherwise.</returns>
        /// <exception cref="System.ArgumentException">
        /// Thrown when <paramref name="chartType"/> is invalid for a grouped chart.
        /// </exception>
        /// <exception cref="System.NotSupportedException">
        /// Thrown when the collection is read-only. This maybe due to the 
        /// collection being part of a workbook that was built in the client 
        /// version built for metered deployment.
        /// </exception>
        public bool Remove( ChartType chartType, AxisGroup axisGroup )
        {
            // Unlike Add, mutability is checked before the chart type here.
            this.VerifyIsMutable();
            ComboChartGroup.VerifyChartType( chartType );

            ComboChartGroup comboChartGroup = this[ chartType, axisGroup ];
            // A missing group gives false here, while Remove(ComboChartGroup) throws.
            if ( null == comboChartGroup )
                return false;

            RemoveInternal( comboChartGroup );

            return true;
        }

        /// <summary>
        /// This performs no mutability or existence check. Callers must pass a group that is in the
        /// table.
        /// </summary>
        internal void RemoveInternal( ComboChartGroup group )
        {
            Workbook wb = ( (IWorkbookProvider)this ).Workbook;
            Sheet sheet = ( (ISheetProvider)this ).Sheet;

            // get the changeinfo
            ChangeInfo info = _ChangeInfos[ RemoveID ];
            CollectionChangeContext context = new CollectionChangeContext( this, group );

            // The tag stays null whenever tracking is off, and the same condition guards
            // OnChangeProcessed below.
            object tag = null == wb || wb.IsLoading || IsInitializing
                ? null 
                : info.OnBeforeChange( wb, sheet, info.Name );

            ChartType type = group.ChartType;
            AxisGroup axisGroup = group.AxisGroup;
            // The key is rebuilt from the group's current ChartType and AxisGroup. It must equal
            // the key used at insertion, or nothing is removed.
            string key = ComboChartGroup.BuildKey( type, axisGroup );
            _table.Remove( key );

            // do undoable stuff 
            if ( null != wb && false == wb.IsLoading && !IsInitializing )
            {
                info.OnChangeProcessed<CollectionChangeContext, ComboChartGroup>( context, null, group );

                if ( null != tag )
                    info.OnAfterChange( wb, tag );
            }

            ( (IChartObject)this ).OnPropertyChanged();
        }

          #endregion  // Remove

        #endregion  // Public Methods

        #region Private Methods

          #region Static Helpers

              #region CreateChangeInfo<TValue>

        private static ChangeInfo CreateChangeInfo<TValue>(
            string name,
            ExcelChangeAction changeType,
            Func<CollectionChangeContext, TValue> getter,
            Action<CollectionChangeContext, TValue> setter,
            Action<CollectionChangeContext, TValue> setterCore = null,
            bool isUndoable = true,
            bool isTransactional = true,
            WorksheetPermissions permissionsRequired = WorksheetPermissions.FormatCells )
        {
            return new ChangeInfo<CollectionChangeContext, TValue>(
                name, 
                changeType, 
                getter,
                setter,
                setterCore,
                isUndoable, 
                permissionsRequired, 
                isTransactional );
        }

              #endregion  // CreateChangeInfo<TValue>

              #region CreateChangeInfos

        private static ChangeInfo[] CreateChangeInfos()
        {
            ChangeInfo[] infos = new ChangeInfo[ 2 ];

            // The positions must match AddID and RemoveID. The setter of each entry reverses that
            // change: undoing an Add removes the group, and undoing a Remove re-inserts it.
            ChangeInfo.PopulateArray( infos, AddID, CreateChangeInfo<ComboChartGroup>(
                    "Add",
                    ExcelChangeAction.ChartModify,
                    d => d._group,
                    (d, v) => ComboChartGroupCollection.UndoAdd( d, v ) ) );

            ChangeInfo.PopulateArray( infos, RemoveID, CreateChangeInfo<ComboChartGroup>(
                    "Remove",
                    ExcelChangeAction.ChartModify,
                    d => d._group,
                    (d, v) => ComboChartGroupCollection.UndoRemove( d, v ) ) );

            return infos;
        }

              #endregion  // CreateChangeInfos

              #region UndoAdd

        /// <summary>
        /// This goes through the public Remove, which throws if the group is no longer in the
        /// collection. When tracking is active it records a Remove change.
        /// </summary>
        private static void UndoAdd(
            CollectionChangeContext context,
            ComboChartGroup oldComboChartGroup )
        {
            if ( null != context._group )
            {
                context._collection.Remove( context._group );
            }
        }

              #endregion  // UndoAdd

              #region UndoRemove

        private static void UndoRemove(
            CollectionChangeContext context,
            ComboChartGroup oldComboChartGroup )
        {
            // InternalInsert does nothing if another group now holds the same key. Otherwise it
            // records an Add change when tracking is active.
            var group = context._group;
            string key = ComboChartGroup.BuildKey( group.ChartType, group.AxisGroup );
            context._collection.InternalInsert( group, key );
        }

              #endregion  // UndoRemove

          #endregion  // Static Helpers

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return _table.Values.GetEnumerator();
        }

          #region CollectionChangeContext struct

        /// <summary>
        /// Captures the collection and the affected group, so the undo setters can act on them
        /// later.
        /// </summary>
        private struct CollectionChangeContext : IChangeInfoContext
        {
            internal readonly ComboChartGroupCollection _collection;
            internal readonly ComboChartGroup _group;

            internal CollectionChangeContext( ComboChartGroupCollection collection, ComboChartGroup group)
            {
                _collection = collection;
                _group = group;
            }

            public Workbook Workbook
            {
                get { return _collection.Workbook; }
            }

            public Sheet Sheet
            {
                get { return _collection.Sheet; }
            }

            #region IChangeInfoContext Members

            public object Source
            {
                // The change source is the owning chart, not this collection.
                get { return _collection.Chart; }
            }

            #endregion
        }
          #endregion  // CollectionChangeContext struct

        #endregion  // Private Methods

      #endregion  // Methods
    }
}
