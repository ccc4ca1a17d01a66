namespace Infragistics.UltraChart.Data.Series
{
	using Infragistics.Shared;
	using Infragistics.UltraChart.Resources;
   using Infragistics.UltraChart.Resources.Appearance;

	/// <summary>
	/// Class that represents a collection of XYDataPoint objects.
	/// </summary>	
	public class XYDataPointCollection : DataPointCollection
	{
		
		#region Constructor
		
		/// <summary>
		/// Constructs a XYDataPointCollection 
		/// </summary>
		public XYDataPointCollection() : this(null)
		{						
		}	

		/// <summary>
		/// Constructs a XYDataPointCollection using the specified
		/// ChartArea as the owning parent of this collection.
		/// </summary>
		/// <param name="component">The owning ChartArea for this collection.</param>
		public XYDataPointCollection(IChartComponent component) : base(component)
		{
		}

		#endregion // Constructor
		
		#region Indexer
		
		///<summary>
		/// Returns the XYDataPoint at the specified index.
		///</summary>
		public XYDataPoint this[int index] {
			get
			{
				// The cast uses "as", so an item of another type reads back as null instead of
				// throwing.
				return this.List[ index ] as XYDataPoint;
			}
			set
			{
				this.List[index] = value;
			}
		}

		#endregion // Indexer

		#region IList Methods
		
		/// <summary>
		/// Adds a new XYDataPoint to the collection.
		/// </summary>
		/// <param name="point">A XYDataPoint object.</param>
		/// <returns>The index of the newly added XYDataPoint.</returns>
		public int Add( XYDataPoint point ) 
		{			
			return this.AddPoint( point );
		}

		#endregion // IList Methods

		#region Base Class Overrides

		/// <summary>
		/// Returns a copy (clone) of this XYDataPointCollection object.
		/// </summary>
		protected override DataPointCollection OnClone()
		{
			// The base clone hook returns the typed copy below, so both clone paths give the same
			// result.
			return this.Clone();
		}

		#endregion // Base Class Overrides

		#region Clone

		/// <summary>
		/// Returns a copy of this XYDataPointCollection instance.
		/// </summary>
		/// <returns>A copy of this XYDataPointCollection object.</returns>
		public XYDataPointCollection Clone()
		{			
			// The copy is built without a chart component, so it is not tied to this collection's
			// owner.
			XYDataPointCollection clone = new XYDataPointCollection();
			
			for (int i = 0; i < this.Count; i++ ) {
				// Points are cloned one by one, so the copy shares no point objects with this
				// collection.
				XYDataPoint point = this[i].Clone();
				clone.Add(point);
			}

			return clone;
		}
		
		#endregion // Clone
		
		#region OnAddNew

		/// <summary>
		/// Called automatically when a new XYDataPoint object is 
		/// added to the collection.
		/// </summary>
		protected override object OnAddNew()
		{
			// Add returns the index, which is used to return the point as it is stored.
			return this[Add(new XYDataPoint())];
		}

		#endregion // OnAddNew
	}
}
