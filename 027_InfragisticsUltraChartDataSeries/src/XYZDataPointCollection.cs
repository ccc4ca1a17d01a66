namespace Infragistics.UltraChart.Data.Series
{	
	using System;

	using Infragistics.Shared;
	using Infragistics.UltraChart.Resources;
   using Infragistics.UltraChart.Resources.Appearance;

	/// <summary>
	/// Class that represents a collection of XYZDataPoint objects.
	/// </summary>	
	public class XYZDataPointCollection : DataPointCollection
	{
		
		#region Constructor
		
		/// <summary>
		/// Constructs a XYZDataPointCollection 
		/// </summary>
		public XYZDataPointCollection() : this(null)
		{						
		}	

		/// <summary>
		/// Constructs a XYZDataPointCollection using the specified
		/// ChartArea as the owning parent of this collection.
		/// </summary>
		/// <param name="component">The owning ChartArea for this collection.</param>
		public XYZDataPointCollection(IChartComponent component) : base(component)
		{
		}

		#endregion // Constructor
		
		#region Indexer
		
		///<summary>
		/// Returns the XYZDataPoint at the specified index.
		///</summary>
		public XYZDataPoint this[int index] {
			get
			{
				// The cast uses "as", so an item of another type reads back as null instead of
				// throwing.
				return this.List[ index ] as XYZDataPoint;
			}
			set
			{
				this.List[index] = value;
			}
		}

		#endregion // Indexer

		#region IList Methods
		
		/// <summary>
		/// Adds a new XYZDataPoint to the collection.
		/// </summary>
		/// <param name="point">A XYZDataPoint object.</param>
		/// <returns>The index of the newly added XYZDataPoint.</returns>
		public int Add( XYZDataPoint point ) 
		{			
			return this.AddPoint( point );
		}

		#endregion // IList Methods

		#region Base Class Overrides

		/// <summary>
		/// Returns a copy (clone) of this XYZDataPointCollection object.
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
		/// Returns a copy of this XYZDataPointCollection instance.
		/// </summary>
		/// <returns>A copy of this XYZDataPointCollection object.</returns>
		public XYZDataPointCollection Clone()
		{			
			// The copy is built without a chart component, so it is not tied to this collection's
			// owner.
			XYZDataPointCollection clone = new XYZDataPointCollection();
			
			for (int i = 0; i < this.Count; i++ ) 
			{
				// The clone goes through ICloneable and an "as" cast, so a clone of another type
				// is added as null.
				XYZDataPoint point = ((ICloneable)this[i]).Clone() as XYZDataPoint;
				clone.Add(point);
			}

			return clone;
		}
		
		#endregion // Clone
		
		#region OnAddNew

		/// <summary>
		/// Called automatically when a new XYZDataPoint object is 
		/// added to the collection.
		/// </summary>
		protected override object OnAddNew()
		{
			// Add returns the index, which is used to return the point as it is stored.
			return this[Add(new XYZDataPoint())];
		}

		#endregion // OnAddNew
	}
}
