namespace Infragistics.UltraChart.Data.Series
{
	using System;
	using Infragistics.Shared;
	using Infragistics.UltraChart.Resources;
   using Infragistics.UltraChart.Resources.Appearance;

	/// <summary>
	/// An ordered collection of <see cref="DataPoint"/>s.
	/// </summary>	
    public class TreeMapDataPointCollection : DataPointCollection
	{
		#region Constructor
		
		/// <summary>
		/// Constructor
		/// </summary>
		public TreeMapDataPointCollection() : this(null)
		{						
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="chartComponent">A ChartComponent object.</param>
		public TreeMapDataPointCollection(IChartComponent chartComponent) : base(chartComponent)
		{
		}

		#endregion Constructor

		#region Methods

		#region ToArray
		
		/// <summary>
		/// Returns an array of DataPoint objects in the collection.
		/// </summary>
		virtual public TreeMapDataPoint[] ToArray()
		{
			// The array is sized to Count and then filled, so an empty collection gives an empty
			// array, not null.
			TreeMapDataPoint[] array = new TreeMapDataPoint[this.Count];
			this.CopyTo(array, 0);

			return array;
		}

		#endregion ToArray

		#region AddRange

		/// <summary>
		/// Adds the specified array of DataPoints to the collection.
		/// </summary>
		/// <param name="points">An array of DataPoint objects.</param>
		public virtual void AddRange(TreeMapDataPoint[] points)
		{									
			// Each point goes through Add and so through AddPoint, one by one; a null array throws
			// before anything is added.
			foreach (TreeMapDataPoint dataPoint in points) 
				this.Add(dataPoint);						
		}

		#endregion AddRange

		#region Contains
		
		/// <summary>
		/// Determines whether the specified DataPoint exists in the collection.
		/// </summary>
		/// <param name="point">A DataPoint object.</param>
		/// <returns>True if the DataPoint exists, false otherwise.</returns>
		virtual public bool Contains( TreeMapDataPoint point ) 
		{
			// Membership is checked by the underlying list, so it follows the point's own
			// equality.
			return this.List.Contains( point );
		}

		#endregion Contains
		#endregion Methods

		#region Properties

		#region Indexer

		/// <summary>
		/// Returns the DataPoint at the specified index.
		/// </summary>
		/// <value>The DataPoint at the specified index.</value>
		public TreeMapDataPoint this[int index]
		{
			get
			{
				// The cast uses "as", so an item that is not a TreeMapDataPoint reads back as null
				// instead of throwing.
				return this.List[index] as TreeMapDataPoint;
			}

			set
			{
				this.List[index] = value;
			}
		}

		#endregion Indexer

		#region IList Implementation

		/// <summary>
		/// Adds a new DataPoint to the collection.
		/// </summary>
		/// <param name="point">A DataPoint object.</param>
		/// <returns>The index of the newly added DataPoint.</returns>
		public int Add( TreeMapDataPoint point ) 
		{			
			return this.AddPoint( point );				
		}

		#endregion IList Implementation

		#endregion Properties

		#region base class overrides
		/// <summary>
		/// Returns a copy (clone) of this DataPointCollection object.
		/// </summary>
		protected override DataPointCollection OnClone()
		{
			// The base clone hook returns the typed deep copy below, so both clone paths give the
			// same result.
			return this.Clone();
		}

		#endregion

		#region Clone

		/// <summary>
		/// Returns a copy (clone) of this DataPointCollection object.
		/// </summary>
		public TreeMapDataPointCollection Clone()
		{			
			// The clone is built without a chart component, so it is not tied to this collection's
			// owner.
			TreeMapDataPointCollection clone = new TreeMapDataPointCollection();
			
			for (int i = 0; i < this.Count; i++ ) {
				// Each point is cloned, so editing the copy never changes the points in this
				// collection.
				TreeMapDataPoint point = this[i].Clone();
				clone.Add(point);
			}

			return clone;
		}

		#endregion Clone

		#region OnAddNew

		/// <summary>
		///  Called when new item is added to the collection
		/// </summary>
		/// <returns></returns>
		protected override object OnAddNew()
		{
			// Add returns the new index, and the indexer reads the point back from there so the
			// caller gets the stored item.
			return this[Add(new TreeMapDataPoint())];
		}

		#endregion OnAddNew

        #region Sort

        /// <summary>
        /// Compares two points by SizeValue for Sort.
        /// </summary>
        internal class ValueComparer : System.Collections.IComparer
        {
            #region IComparer Members

            int System.Collections.IComparer.Compare(object a, object b)
            {
                TreeMapDataPoint dpa = a as TreeMapDataPoint;
                TreeMapDataPoint dpb = b as TreeMapDataPoint;
                // The same reference, including two nulls, is treated as equal before any cast
                // result is used.
                if (a == b)
                {
                    return 0;
                }
                else
                {
                    // When either item is not a TreeMapDataPoint the pair counts as equal, so Sort
                    // does not throw on mixed items.
                    if (dpa != null && dpb != null)
				        return dpa.SizeValue.CompareTo(dpb.SizeValue);
                    return 0;
                }
            }

            #endregion
        }

        /// <summary>
        /// Sort this collection by TreeMapDataPoint.SizeValue in ascending order.
        /// </summary>
        public virtual void Sort()
        {            
            // Sorting is ascending by SizeValue; the sort is not stable, so points with equal
            // sizes may change their order.
            List.Sort(new ValueComparer());
        }

        #endregion

        #region Reverse

        /// <summary>
        /// Reverse the elements in the collection.
        /// </summary>
        public virtual void Reverse()
        {            
            // Sort followed by Reverse gives descending SizeValue order.
            List.Reverse();
        }

        #endregion
	}
}
