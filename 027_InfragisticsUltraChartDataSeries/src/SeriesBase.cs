namespace Infragistics.UltraChart.Data.Series
{	
	using System;
	using System.ComponentModel;
	using System.Drawing.Design;
    using System.Data;
    using System.Collections;

	using Infragistics.Shared;
	using Infragistics.UltraChart.Resources;
	using Infragistics.UltraChart.Resources.Editor;
	using Infragistics.UltraChart.Resources.Appearance;
    using Infragistics.UltraChart.Shared.Styles;
	using Infragistics.UltraChart.Core.Primitives;
	using Infragistics.UltraChart.Layout;
	using Infragistics.UltraChart.Layout.Core;
	using Infragistics.UltraChart.Shared.Provider;
	using Infragistics.UltraChart.Shared;
	using Infragistics.Win.UltraWinChart;

	/// <summary>
	/// Abstract ISeries implementation.
	/// </summary>
	[Editor("Infragistics.UltraChart.Resources.Editor.DataPointCollectionEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(System.Drawing.Design.UITypeEditor))]
	[TypeConverterAttribute(typeof(Infragistics.UltraChart.Resources.Editor.ChartCollectionObjectConverter))]
	public abstract class SeriesBase : ISeries, ICloneable, IProvideChartComponent
	{				
		#region Private Variables
		
		private IChartComponent _ChartComponent = null;

		#endregion			
	
		#region override methods
		/// <summary>
		/// Returns a copy (clone) of this ISeries object.
		/// </summary>
		protected abstract ISeries OnClone();
		
		/// <summary>
		/// method the returns the DataPoints contained in this series.
		/// </summary>
		/// <returns>An IProvidePoints object.</returns>
		abstract public IProvideDataPoints ProvidePoints();


		/// <summary>
		/// Returns the SeriesDataAppearance for this ISeries.
		/// </summary>
		protected abstract Data.Series.SeriesDataAppearance GetDataAppearance();

		#endregion

		#region Key

		string _Key = "";

		/// <summary>
		/// The key of the series. The key is used to uniquely identify the series, which
		/// simplifies configuring the chart after it has been bound to the data.
		/// </summary>
		[
		LocalizedDescription("SR_20053_31"),
		DefaultValue(""),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
		]
		[PersistenceMode(PersistenceMode.Attribute)]
		[NotifyParentPropertyAttribute(true)]
		public virtual string Key
		{
			get
			{
				return _Key;
			}
			set
			{
				_Key = value;
			}
		}

		#endregion Key

        #region Constructors

        /// <summary>
		/// Constructs a SeriesBase object.
		/// </summary>
		protected SeriesBase() : this(null)
		{			
		}

		/// <summary>
		/// Constructs a SeriesBase object for the specified chart component.
		/// </summary>
		/// <param name="chartComponent">The owning chart component.</param>
		protected SeriesBase(IChartComponent chartComponent)
		{
			_ChartComponent = chartComponent;
			// The palette gets the same component as the series, so its paint elements take part
			// in the same chart.
			_Palette = new PaintElementCollection(chartComponent);
		}

		#endregion
		#region Private Variables
		
		private string _Label = "";	

		#endregion		
	
		#region ListChanged

		System.Collections.ArrayList ListChangedDelegates = new System.Collections.ArrayList();

		/// <summary>
		/// Handlers are attached to the source table's DefaultView; when the data source is not a
		/// DataTable, adding or removing a handler does nothing.
		/// </summary>
		event ListChangedEventHandler ListChanged
		{
			add
			{
				DataView view = GetSourceDataView( );

				if ( null != view )
				{
					view.ListChanged += value;

					// The handlers added to the DataView are tracked so that they
					// can be removed again later.
					//
					ListChangedDelegates.Add( value );
				}
			}
			remove
			{
				DataView view = GetSourceDataView( );

				if ( null != view )
				{
					view.ListChanged -= value;

					// The handlers added to the DataView are tracked so that they
					// can be removed again later.
					//
					ListChangedDelegates.Remove( value );
				}
			}
		}

        /// <summary>
        /// Detaches every tracked handler from the current view, then forgets them all, so a new
        /// bind does not stack duplicate refresh handlers.
        /// </summary>
        internal void ClearListChangedEventHandlers()
        {
            DataView view = GetSourceDataView();

            if (null != view)
            {
                foreach (ListChangedEventHandler handler in ListChangedDelegates)
                    view.ListChanged -= handler;
            }

            // The list is cleared even when there is no view, so the handlers are forgotten
            // anyway.
            ListChangedDelegates.Clear();
        }

        private void BindingListChanged(object sender, ListChangedEventArgs e)
		{
			if (null != ChartComponent) 
            {
                // Any change in the bound table drops the layer cache, so the chart is redrawn
                // from the new data.
                this.ChartComponent.Invalidate(CacheLevel.LayerLevelCache);
            }
		}
		#endregion

		#region Visible

		private bool _Visible = true;

		/// <summary>
		/// Specifies whether the ISeries should be displayed.
		/// </summary>
		[DefaultValue(true)]
		[NotifyParentPropertyAttribute(true)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		[PersistenceMode(PersistenceMode.Attribute)]
		[LocalizedDescription("SR_20063_01")]
		public virtual bool Visible
		{
			get
			{
				return _Visible;
			}
			set
			{
				_Visible = value;
				// Changing visibility drops the layer cache so the chart is redrawn without or
				// with this series.
				this.Invalidate();
			}
		}
		#endregion Visible

        #region Invalidate
        /// <summary>
        /// Invalidates this objects respective cache.
        /// </summary>
        protected virtual void Invalidate()
        {
            if (null != ChartComponent) 
            {
                ChartComponent.Invalidate(CacheLevel.LayerLevelCache);
            }
        }
        #endregion Invalidate

        #region InitializeData

        /// <summary>
		/// Overridable method that provides the opportunity to configure a collection before it
		/// is bound to a data source.
		/// </summary>
		protected virtual void InitializeData( )
		{
			IProvideDataPoints pd = this.ProvidePoints( );

			// Data bound points from a previous binding are removed.
			//
			DataPointCollection pdc = pd as DataPointCollection;
			if ( null != pdc )
			{
				// Count is read again on each pass, since points are removed inside the loop.
				for ( int i = 0; i < pd.Count; i++ )
				{
                    Infragistics.UltraChart.Resources.Appearance.DataPointBase basePoint = pd[i] as Infragistics.UltraChart.Resources.Appearance.DataPointBase;
                    if ( null != basePoint && basePoint.DataBound )
                    {
                        pdc.Remove( basePoint );
						// After a removal the next point moves into this index, so the index steps
						// back to check it too.
						i--;
					}
				}
			}
		}

		#endregion InitializeData

		#region PEs

		/// <summary>
		/// Solely used for internal purposes.
		/// </summary>
		protected void SetPEs( PaintElementCollection pes ) 
		{
			_Palette = pes;
			// The given palette is tied to this series' chart component, replacing whatever
			// component it had.
			_Palette.Component = this.ChartComponent;
		}

		private PaintElementCollection _Palette;

		/// <summary>
		/// A PaintElementCollection used to customize the appearance of series data points.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[PersistenceMode(PersistenceMode.InnerProperty)]
		[LocalizedDescription("SR_20053_32")]
		[Editor("Infragistics.UltraChart.Resources.Editor.PaintElementCollectionEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
		public virtual PaintElementCollection PEs 
		{
			get 
			{				
				return _Palette;
			}
		}
		#endregion

		#region ChartComponent

		/// <summary>
		///    <para>Gets or sets the host chart object.</para>
		/// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public IChartComponent ChartComponent
		{
			get
			{
				return _ChartComponent;
			}
			set
			{
				_ChartComponent = value;

                // The palette takes the new component only when it has none, so a palette already
                // tied to a component keeps it.
                if (null == this.PEs.Component) {
					this.PEs.Component = value;
				}

				// The point collection is given the same chart component, when it can take one.
				IProvideChartComponent ipcc = this.ProvidePoints( ) as IProvideChartComponent;
				if ( null != ipcc )
					ipcc.ChartComponent = this.ChartComponent;
			}
		}

		#endregion

		#region ToString

		/// <summary>
		/// Returns the string representation of this Series object.
		/// </summary>
		/// <returns>The string representation of this object.</returns>
		public override string ToString()
		{
			// The series shows as its Key, which is an empty string by default.
			return this.Key;
		}

		#endregion // ToString

		#region ICloneable Members

		object ICloneable.Clone()
		{
			return OnClone();
		}		

		#endregion

		#region Label
	
		/// <summary>
		/// Specifies the text label to display with this series within the legend.
		/// </summary>
       [LocalizedDescription("SR_20053_33")]
		[DefaultValue("")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		[PersistenceMode(PersistenceMode.Attribute)]
		[Localizable(true)]
		[NotifyParentPropertyAttribute(true)]
		public virtual string Label 
		{
			get 
			{
				return _Label;
			}
			set 
			{
				_Label = value;
			}
		}
		#endregion Label

		#region IProvidePoints Members

		IProvideDataPoints Infragistics.UltraChart.Shared.Provider.ISeries.GetPoints()
		{
			return ProvidePoints();
		}

		/// <summary>
		/// Binds the series to its data source.
		/// </summary>
		virtual public void DataBind()
		{
			// Order matters: old bound points are removed first, then old handlers are detached,
			// and only then is a single new handler attached.
			this.InitializeData( );

			this.ClearListChangedEventHandlers( );
			
			this.ListChanged += new ListChangedEventHandler(BindingListChanged);
		}

        /// <summary>
        /// Method that gets the bound data source.
        /// </summary>
        /// <returns></returns>
        private DataView GetSourceDataView( ) 
		{
            Data.Series.SeriesDataAppearance appearance = this.GetDataAppearance();
			object ds = appearance.DataSource;
            
			if (ds is System.Data.DataTable)
			{
				System.Data.DataTable dt = (System.Data.DataTable)ds;
				// Only a DataTable is watched, through its DefaultView; any other source gets no
				// automatic refresh.
				return dt.DefaultView;
			}
			else
				return null;
		}
		#endregion

		#region SetNoUpdate

		/// <summary>
		/// This is a method that can only be used internally by UltraWinChart.
		/// </summary>
		virtual public void SetNoUpdate(bool noUpdate)
		{
			// Only point collections derived from DataPointCollection can be told to hold updates;
			// other providers ignore the call.
			DataPointCollection points = this.ProvidePoints() as DataPointCollection;
			if (null != points)
				points.SetNoUpdate(noUpdate);
		}
		#endregion SetNoUpdate
    }
}
