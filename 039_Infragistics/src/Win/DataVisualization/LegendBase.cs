/*
 * Wraps a chart legend object in a Windows Forms Panel and forwards the legend properties and
 * IChartLegend calls to it. The constructor stores the wrapped legend and sets its ExternalObject
 * back to this panel, so each side holds the other; InternalObject returns the wrapped legend.
 * ShouldSerialize and Reset methods let the designer write owners only when they are set, and
 * Reset clears both owners. PropertyChanged is raised locally, while PropertyUpdated relays events
 * from the wrapped legend and subscribes to it only while at least one handler is attached.
 */
using System;
using System.Windows.Forms;
using Infragistics.Controls.Charts;

using System.ComponentModel;
using Infragistics.Portable.Framework;
using Infragistics.Portable.DataVisualization;
using Infragistics.Portable.Foundation;
using Infragistics.Portable.Runtime;
using Infragistics.Portable.Services;
namespace Infragistics.Win.DataVisualization
{
	/// <summary>
	/// Base class for Legend controls.
	/// </summary>
	[ToolboxItem(false)]
	[EditorBrowsable(EditorBrowsableState.Never)]
	public abstract class LegendBase : Panel, IChartLegend, IWidgetExternalObject
	{
		/// <summary>
		/// Set once in the constructor and never replaced; both Implementation and the subclass's
		/// typed property read this field.
		/// </summary>
		internal readonly Infragistics.Controls.Charts.LegendBase _implementation;

		#region Constructor
		internal LegendBase(Infragistics.Controls.Charts.LegendBase impl)
		{
			this._implementation = impl;
			// The inner legend gets its reference to this panel before any derived constructor
			// body runs.
			this._implementation.ExternalObject = this;
		}
		#endregion //Constructor

		#region Base Class Overrides

		#region AutoSize

		/// <summary>
		/// Overridden only to declare true as the default, matching InitLayout, so the designer
		/// does not write AutoSize = true into generated code.
		/// </summary>
		[DefaultValue( true )]
		public override bool AutoSize
		{
			get
			{
				return base.AutoSize;
			}
			set
			{
				base.AutoSize = value;
			}
		}

		#endregion // AutoSize

		#region InitLayout

		/// <summary>
		/// Turns AutoSize on each time the control is placed in a container, after the base layout
		/// setup has run.
		/// </summary>
		protected override void InitLayout()
		{
			base.InitLayout();

			// AutoSize by default for all legends
			this.AutoSize = true;
		}

		#endregion // InitLayout

		#region Dispose

		protected override void Dispose( bool disposing )
		{
			// Child controls are cleared only on an explicit Dispose, not from the finalizer,
			// where other managed objects must not be touched.
			if ( disposing )
			{
				this.Controls.Clear( );
			}

			base.Dispose( disposing );
		}

		#endregion // Dispose

		#region OnBackgroundImageLayoutChanged

		protected override void OnBackgroundImageLayoutChanged( EventArgs e )
		{
			// Passing true also repaints child controls, so the children drawn over the background
			// show the new layout.
			this.Invalidate( true );

			base.OnBackgroundImageLayoutChanged( e );
		}

		#endregion // OnBackgroundImageLayoutChanged

		#endregion //Base Class Overrides

		#region IChartLegend Members
		#region ChartOwner
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ILegendOwner ChartOwner
		{
			get
			{
				// The owner is not stored here; reads and writes go straight to the inner legend.
				return this.Implementation.ChartOwner;
			}
			set
			{
				this.Implementation.ChartOwner = value;
			}
		}

		/// <summary>
		/// Returns a boolean that determines whether the ChartOwner property should be serialized.
		/// </summary>
		/// <returns>Whether the property should be serialized</returns>
		protected bool ShouldSerializeChartOwner()
		{
			// Written by the designer only when an owner is set, and ResetChartOwner restores
			// null, so the two agree on null as the default.
			return this.ChartOwner != null;
		}

		/// <summary>
		/// Resets the ChartOwner Property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetChartOwner()
		{
			this.ChartOwner = null;
		}
		#endregion //ChartOwner

		#region Implementation
		internal Infragistics.Controls.Charts.LegendBase Implementation { get { return this._implementation; } }
		#endregion // Implementation

		#region IsFinancial
		[LocalizedDescription("LD_LegendBase_P_IsFinancial")]
		public bool IsFinancial { get { return this.Implementation.IsFinancial; } }
		#endregion //IsFinancial 

		#region IsItemwise
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool IsItemwise { get { return this.Implementation.IsItemwise; } }
		#endregion //IsItemwise

		#region IsScale
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool IsScale { get { return this.Implementation.IsScale; } }
		#endregion //IsScale

		#region InternalObject
		/// <summary>
		/// Explicit member handing out the wrapped legend, the counterpart of the ExternalObject
		/// link set in the constructor.
		/// </summary>
		object IWidgetExternalObject.InternalObject
		{
			get { return this.Implementation; }
		}
		#endregion // InternalObject

		#region SeriesOwner
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ILegendOwner SeriesOwner
		{
			get
			{
				return this.Implementation.SeriesOwner;
			}
			set
			{
				this.Implementation.SeriesOwner = value;
			}
		}

		/// <summary>
		/// Returns a boolean that determines whether the SeriesOwner property should be serialized.
		/// </summary>
		/// <returns>Whether the property should be serialized</returns>
		protected bool ShouldSerializeSeriesOwner()
		{
			return this.SeriesOwner != null;
		}

		/// <summary>
		/// Resets the SeriesOwner Property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSeriesOwner()
		{
			this.SeriesOwner = null;
		}
		#endregion //SeriesOwner

		#region ClearLegendItemsForSeries
		public void ClearLegendItemsForSeries(ILegendSeries itemsHost)
		{
			this.Implementation.ClearLegendItemsForSeries(itemsHost);
		}
		#endregion // ClearLegendItemsForSeries

		#region ExportSerializedVisualData
		public string ExportSerializedVisualData()
		{
			return this.Implementation.ExportSerializedVisualData();
		}
		#endregion // ExportSerializedVisualData

		#region ExportVisualData
		public Portable.Charts.VisualData.LegendVisualData ExportVisualData()
		{
			return this.Implementation.ExportVisualData();
		}
		#endregion // ExportVisualData

		/// <summary>
		/// Each explicit IChartLegend member casts the inner legend to the interface, so the call
		/// reaches its interface implementation even if that implementation is explicit.
		/// </summary>
		void IChartLegend.AddChildInOrder(object legendItem, ILegendSeries series)
		{
			((IChartLegend)this.Implementation).AddChildInOrder(legendItem, series);
		}

		bool IChartLegend.ContainsChild(object child)
		{
			return ((IChartLegend)this.Implementation).ContainsChild(child);
		}

		void IChartLegend.RemoveChild(object child)
		{
			((IChartLegend)this.Implementation).RemoveChild(child);
		}
		#endregion //IChartLegend Members

		#region Reset
		/// <summary>
		/// Clears both owners; derived classes override this, reset their own properties and then
		/// call this base version.
		/// </summary>
		public virtual void Reset()
		{
			this.ResetChartOwner();
			this.ResetSeriesOwner();
		} 
		#endregion // Reset

		#region PropertyChanged and PropertyUpdated
		/// <summary>
		/// Backing delegates for the two events; whether _propertyUpdated is null also decides
		/// whether this control listens to the inner legend.
		/// </summary>
		private PropertyChangedEventHandler _propertyChanged;
		private PropertyUpdatedEventHandler _propertyUpdated;

		/// <summary>
		/// Event that is raised when a property on this instance is updated
		/// </summary>
		protected virtual void OnPropertyChanged( string propertyName )
		{
			// The handler is copied to a local first, so a handler removed between the null check
			// and the call cannot lead to invoking null.
			PropertyChangedEventHandler handler = _propertyChanged;

			if ( null != handler )
			{
				handler( this, new PropertyChangedEventArgs( propertyName ) );
			}
		}

		/// <summary>
		/// Event that is raised when a property on this series is updated
		/// </summary>
		[LocalizedDescription("LD_LegendBase_E_PropertyChanged")]
		public event PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				this._propertyChanged += value;
			}
			remove
			{
				this._propertyChanged -= value;
			}
		}

		/// <summary>
		/// Attached to the inner legend's event: converts its arguments with
		/// WidgetUtilities.ToExternalObject and raises them again through the overridable overload,
		/// with this control as the sender.
		/// </summary>
		private void OnPropertyUpdated( object sender, Infragistics.Controls.Charts.PropertyUpdatedEventArgs e )
		{
			this.OnPropertyUpdated( (PropertyUpdatedEventArgs)WidgetUtilities.ToExternalObject( e ) );
		}

		/// <summary>
		/// Event that is raised when a property update occurs on this instance.
		/// </summary>
		protected virtual void OnPropertyUpdated( PropertyUpdatedEventArgs e )
		{
			PropertyUpdatedEventHandler handler = _propertyUpdated;

			if ( null != handler )
				handler( this, e );
		}

		/// <summary>
		/// Event that is raised when a property update occurs on this instance.
		/// </summary>
		[LocalizedDescription("LD_LegendBase_E_PropertyUpdated")]
		public event PropertyUpdatedEventHandler PropertyUpdated
		{
			add
			{
				// Subscribes to the inner legend only when the handler list goes from empty to
				// non-empty. The first add attaches once; a second add finds prev already non-null
				// and attaches nothing, so the inner event never holds duplicates.
				PropertyUpdatedEventHandler prev = _propertyUpdated;
				_propertyUpdated += value;

				if ( null != _propertyUpdated && null == prev )
					this.Implementation.PropertyUpdated += this.OnPropertyUpdated;
			}
			remove
			{
				// Detaches only when the last handler goes. Removing a handler that was never
				// added leaves the list as it was, so nothing is detached.
				PropertyUpdatedEventHandler prev = _propertyUpdated;
				_propertyUpdated -= value;

				if ( null == _propertyUpdated && null != prev )
					this.Implementation.PropertyUpdated -= this.OnPropertyUpdated;
			}
		}
		#endregion //PropertyChanged and PropertyUpdated
	}
}
