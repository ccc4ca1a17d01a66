using System.Collections.Generic;
using Infragistics.Olap;
using Infragistics.Olap.Core.Data;
using Infragistics.Shared;
using System;


namespace Infragistics.Win.UltraWinPivotGrid.Data
{
    /// <summary>
    /// A collection of PivotCellColumn objects
    /// </summary>
    public class PivotGridColumnsCollection : ImmutableIndexedCollectionBase<PivotGridColumn>
	{
        #region Member variables

        private Axis columnAxis;
		private PivotGridData data;

        /// <summary>
        /// lookup table containing the keys (a concatenation of the names of all of the MembersTree's meta data uniquely identifies 
        /// a member -- FYI individual MemberTree's don't know their own name so we can't type member.Key -- we need to use a
        /// lookup table/dictionary)
        /// </summary>
        private Dictionary<string, int> keyLookup;

		#endregion // Member variables

		#region Constructor

		/// <summary>
		/// The base count is read from columnAxis before the null check runs, so a null axis with
		/// isEmpty false throws a NullReferenceException, not the ArgumentNullException below.
		/// </summary>
		internal PivotGridColumnsCollection(PivotGridData data, Axis columnAxis, bool isEmpty = false)
            : base( isEmpty ? 0 : columnAxis.Tuples.Count )
        {
			if (!isEmpty)
			{
				if (null == columnAxis)
					throw new System.ArgumentNullException("columnAxis");

				if (null == data)
					throw new System.ArgumentNullException("data");

				this.data = data;
				this.columnAxis = columnAxis;
			}
			
        }

		// Creates an empty collection
		internal PivotGridColumnsCollection()
			: this(null, null, true)
		{
		}

        #endregion // Constructor

        #region Non-public

        #region Data

		internal PivotGridData Data
        {
            get
            {
                return this.data;
            }
        }

        #endregion //Data

        #endregion // Non-public 

        #region Methods

        #region Protected Methods
        #region CreateItem

        /// <summary>
        /// creates the column item at the index passed in
        /// </summary>
        /// <param name="index"></param>
        /// <param name="forceCreate"></param>
        /// <returns></returns>
        protected override PivotGridColumn CreateItem( int index, bool forceCreate )
        {
            if (null == this.data)
                throw new System.InvalidOperationException( );

            var view = this.data.View;
			var header = view.GetPrimaryColumnHeader(index);
			
			// Only create the column is forceCreate is true
			PivotGridColumn column = forceCreate
				? new PivotGridColumn(this, view.AxisFromName(header.AxisName), header)
				: null;

			var pivotGrid = view.PivotGrid;
			var cache = pivotGrid.AxisItemCache;

			PivotGridColumn cached = null;

			if ( null != cache )
			{
				// Initialize the item based on updates done through the public API.
				string key = column != null
					? column.Key
					: PivotGridAxisItemBase.GetKey(pivotGrid, AxisType.Column, index);

				// Cached settings are copied into the new column, and the column itself is stored
				// back in the cache under the same key, replacing the settings-only copy.
				if ( cache.TryGetColumn(key, out cached) )
				{
					if (column == null)
						column = new PivotGridColumn(this, view.AxisFromName(header.AxisName), header);

					column.InitializeFrom(cached);
					cache.CacheColumn(key, column);
				}
			}

			if ( null != column )
				column.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			return column;
		}
		#endregion //CreateItem

		#endregion Protected Methods

		#region Public Methods

		#region Private/Internal Methods

        #region KeyLookup

        /// <summary>
        /// creates a lookup table containing the keys (a concatenation of the names of
        /// all of the MembersTree's meta data uniquely identifies a member -- FYI individual
        /// MemberTree's don't know their own name so we can't type member.Key -- we need
        /// to use a lookup table/dictionary)
        /// </summary>
        internal IDictionary<string, int> KeyLookup
        {
            get
            {
                // Built once on first use and never rebuilt, so it reflects the keys at that
                // moment.
                if ( null == this.keyLookup )
                {
                    var count = this.Count;

                    this.keyLookup = new Dictionary<string, int>( count );

					var pivotGrid = null != this.data ? this.data.PivotGrid : null;
					for ( int i = 0; i < count; ++i )
					{
						var key = PivotGridAxisItemBase.GetKey(pivotGrid, AxisType.Column, i);

						// When two indexes give the same key, the lowest index is kept.
						if ( !this.keyLookup.ContainsKey( key ) )
							this.keyLookup.Add( key, i );
					}
				}

                return this.keyLookup;
            }
        }

		#endregion KeyLookup

		#endregion //Private/Internal Methods	

		#endregion Public Methods

		#endregion Methods

		#region Events

		#region SubObject Events
		
		/// <summary>
		/// Called when a property on a dependant subobject is changed.
		/// </summary>
		/// <param name="propChange">Subobject property change details.</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			PropertyIds propId = PropertyIds.None;
			object source = propChange != null ? propChange.Source : null;

			// Any column change is reported as an Item change; other sources are still forwarded
			// unwrapped.
			if ( source is PivotGridColumn )
			{
				propId = PropertyIds.Item;
			}

			// If we're indicating some change (this should always be the case)...
			if ( propId != PropertyIds.None )
			{
				propChange = new PropChangeInfo( this, propId, propChange );
			}

			this.NotifyPropChange( propChange );
		}

		#endregion Subobject Events

		#endregion Events
	}
}
