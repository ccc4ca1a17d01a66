using System;
using Infragistics.Win.DataVisualization;
using Infragistics.Controls.Charts;
using System.Windows;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Linq;
using System.Drawing.Design;
using Infragistics.Shared;
using Infragistics;
using Infragistics.Win;
using Infragistics.Portable.Runtime;
namespace Infragistics.Win.DataVisualization
{
	/// <summary>
	/// Represents the base class for charts that share a common "domain" or category; that is, their series share a common X or Y axis.
	/// </summary>
	public abstract partial class UltraDomainChart : DVBaseControl, Controls.Toolbar.IToolbarTarget, Portable.Runtime.IWidgetExternalObject, IUltraLicensedComponent
	{
		#region Public Members

        /// <summary>
        /// Returns a collection object that defines the initial grouping of data as set in code.
        /// </summary>
		[JsonAPITreatAsCollectionAttribute]
        public ChartSortDescriptionCollection InitialGroupDescriptions
        {
            get
            {
                // The engine collection is wrapped as its public counterpart by ToExternalObject.
                // The cast assumes the wrapper is a ChartSortDescriptionCollection. There is no
                // setter, so callers edit the returned collection instead of replacing it.
                return (ChartSortDescriptionCollection)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.InitialGroupDescriptions);
            }

        }

        /// <summary>
        /// Gets or sets a list of columns to group the data by and the direction to apply to each group.
        /// </summary>
        public string InitialGroups
        {
            get
            {
                return this.Implementation.InitialGroups;
            }
            set
            {
                this.Implementation.InitialGroups = value;
            }
        }

        /// <summary>
        /// Returns whether the Initial Groups property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeInitialGroups()
        {
            // Null, not an empty string, is treated as unset. An empty string is therefore
            // serialized.
            return this.InitialGroups != null;
        }

        /// <summary>
        /// Resets the <see cref="InitialGroups">InitialGroups</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetInitialGroups()
        {
            // Setting null clears grouping. It does not empty InitialGroupDescriptions itself.
            this.InitialGroups = null;
        }

        /// <summary>
        /// Returns a collection object that defines the initial sort order of the groups as set in code.
        /// </summary>
        [JsonAPITreatAsCollection]
        public ChartSortDescriptionCollection InitialGroupSortDescriptions
        {
            get
            {
                // The group sort descriptions are wrapped like InitialGroupDescriptions and are
                // read-only as a reference, so they are changed through the collection itself.
                return (ChartSortDescriptionCollection)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.InitialGroupSortDescriptions);
            }

        }

        /// <summary>
        /// Gets or sets a filter expression that determines which of the charted data is initially highlighted.
        /// </summary>
        public string InitialHighlightFilter
        {
            get
            {
                return this.Implementation.InitialHighlightFilter;
            }
            set
            {
                this.Implementation.InitialHighlightFilter = value;
            }
        }

        /// <summary>
        /// Returns whether the Initial Highlight Filter property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeInitialHighlightFilter()
        {
            // Only a null filter counts as unset, so an empty string is still saved.
            return this.InitialHighlightFilter != null;
        }

        /// <summary>
        /// Resets the <see cref="InitialHighlightFilter">InitialHighlightFilter</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetInitialHighlightFilter()
        {
            // Setting null clears the string filter only. InitialHighlightFilterExpressions is
            // left as is.
            this.InitialHighlightFilter = null;
        }

        /// <summary>
        /// Returns a collection object that defines the initial highlighting of data as set in code.
        /// </summary>
        [JsonAPITreatAsCollection]
        public Infragistics.Win.DataVisualization.DataSource.FilterExpressionCollection InitialHighlightFilterExpressions
        {
            get
            {
                // The filter expressions are returned from the engine directly, without
                // ToExternalObject, because the engine property already has the public collection
                // type.
                return this.Implementation.InitialHighlightFilterExpressions;
            }

        }

        /// <summary>
        /// Returns a collection object that defines the initial sort order of the charted data as set in code.
        /// </summary>
        [JsonAPITreatAsCollection]
        public ChartSortDescriptionCollection InitialSortDescriptions
        {
            get
            {
                // The initial sort descriptions are wrapped and cast like the other description
                // collections.
                return (ChartSortDescriptionCollection)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.InitialSortDescriptions);
            }

        }

        /// <summary>
        /// Gets or sets how chart data is sorted.
        /// </summary>
        /// <remarks>
        /// The value of this property is a string value that contains one or more column
        /// names, and optionally the corresponding sort orders each name in the group.
        /// </remarks>
        public string InitialSorts
        {
            get
            {
                return this.Implementation.InitialSorts;
            }
            set
            {
                this.Implementation.InitialSorts = value;
            }
        }

        /// <summary>
        /// Returns whether the Initial Sorts property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeInitialSorts()
        {
            // Only null is treated as the unset value for sorts.
            return this.InitialSorts != null;
        }

        /// <summary>
        /// Resets the <see cref="InitialSorts">InitialSorts</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetInitialSorts()
        {
            // Setting null clears the string form of the sorts.
            this.InitialSorts = null;
        }

        /// <summary>
        /// Gets or sets the summaries to calculate for the initially charted data.
        /// </summary>
        public string InitialSummaries
        {
            get
            {
                return this.Implementation.InitialSummaries;
            }
            set
            {
                this.Implementation.InitialSummaries = value;
            }
        }

        /// <summary>
        /// Returns whether the Initial Summaries property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeInitialSummaries()
        {
            // Only null is treated as the unset value for summaries.
            return this.InitialSummaries != null;
        }

        /// <summary>
        /// Resets the <see cref="InitialSummaries">InitialSummaries</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetInitialSummaries()
        {
            // Setting null clears the string form of the summaries.
            this.InitialSummaries = null;
        }

        /// <summary>
        /// Returns a collection object that defines the initial summaries of the charted data as set in code.
        /// </summary>
        [JsonAPITreatAsCollection]
        public ChartSummaryDescriptionCollection InitialSummaryDescriptions
        {
            get
            {
                // The summary collection is wrapped to ChartSummaryDescriptionCollection, not the
                // sort collection type.
                return (ChartSummaryDescriptionCollection)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.InitialSummaryDescriptions);
            }

        }

        /// <summary>
        /// Gets/sets the Action for invoking situations in which the Domain Chart's elements need to be invalidated.
        /// </summary>
        public System.Action InvalidateActions
        {
            get
            {
                return this.Implementation.InvalidateActions;
            }
            set
            {
                this.Implementation.InvalidateActions = value;
            }
        }

        /// <summary>
        /// Returns whether the Invalidate Actions property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeInvalidateActions()
        {
            // A delegate is treated as set whenever it is non-null.
            return this.InvalidateActions != null;
        }

        /// <summary>
        /// Resets the <see cref="InvalidateActions">InvalidateActions</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetInvalidateActions()
        {
            // Clearing the delegate leaves the engine with no invalidate action.
            this.InvalidateActions = null;
        }

        /// <summary>
        /// Returns if this object has been detached from its parent.
        /// </summary>
        public bool IsDetached
        {
            get
            {
                // This is read-only and reflects the engine's own state.
                return this.Implementation.IsDetached;
            }
        }

        /// <summary>
        /// Gets or sets whether the view can be zoomed horizontally.
        /// </summary>
        public bool IsHorizontalZoomEnabled
        {
            get
            {
                return this.Implementation.IsHorizontalZoomEnabled;
            }
            set
            {
                this.Implementation.IsHorizontalZoomEnabled = value;
            }
        }

        /// <summary>
        /// Returns whether the IsHorizontalZoomEnabled property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeIsHorizontalZoomEnabled()
        {
            // Horizontal zoom defaults to true, so the designer only needs to save it when it has
            // been turned off. That is why this returns the negation.
            return !this.IsHorizontalZoomEnabled;
        }

        /// <summary>
        /// Resets the <see cref="IsHorizontalZoomEnabled">IsHorizontalZoomEnabled</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetIsHorizontalZoomEnabled()
        {
            // True is the default that ShouldSerializeIsHorizontalZoomEnabled assumes. A reset
            // makes this property stop being serialized.
            this.IsHorizontalZoomEnabled = true;
        }

        /// <summary>
        /// Gets or sets whether series highlighting is enabled (true), or not (false).
        /// </summary>
        public bool IsSeriesHighlightingEnabled
        {
            get
            {
                return this.Implementation.IsSeriesHighlightingEnabled;
            }
            set
            {
                this.Implementation.IsSeriesHighlightingEnabled = value;
            }
        }

        /// <summary>
        /// Returns whether the IsSeriesHighlightingEnabled property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeIsSeriesHighlightingEnabled()
        {
            // Highlighting defaults to false, so returning the value itself means only an enabled
            // setting is saved.
            return this.IsSeriesHighlightingEnabled;
        }

        /// <summary>
        /// Resets the <see cref="IsSeriesHighlightingEnabled">IsSeriesHighlightingEnabled</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetIsSeriesHighlightingEnabled()
        {
            // False is the default checked by ShouldSerializeIsSeriesHighlightingEnabled.
            this.IsSeriesHighlightingEnabled = false;
        }

        /// <summary>
        /// Gets or sets whether the view can be zoomed vertically.
        /// </summary>
        public bool IsVerticalZoomEnabled
        {
            get
            {
                return this.Implementation.IsVerticalZoomEnabled;
            }
            set
            {
                this.Implementation.IsVerticalZoomEnabled = value;
            }
        }

        /// <summary>
        /// Returns whether the IsVerticalZoomEnabled property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeIsVerticalZoomEnabled()
        {
            // Vertical zoom defaults to true, so only false is serialized, mirroring the
            // horizontal case.
            return !this.IsVerticalZoomEnabled;
        }

        /// <summary>
        /// Resets the <see cref="IsVerticalZoomEnabled">IsVerticalZoomEnabled</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetIsVerticalZoomEnabled()
        {
            // True is the default checked by ShouldSerializeIsVerticalZoomEnabled.
            this.IsVerticalZoomEnabled = true;
        }

        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        {
            get
            {
                // This exposes the engine instance through the widget interface only. Callers must
                // cast to IWidgetExternalObject to reach it.
                return Implementation;
            }
        }

        /// <summary>
        /// Gets or sets the distance between the left edge of the control's client area and the edge of the content area.
        /// </summary>
        public double LeftMargin
        {
            get
            {
                return this.Implementation.LeftMargin;
            }
            set
            {
                this.Implementation.LeftMargin = value;
            }
        }

        /// <summary>
        /// Returns whether the Left Margin property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeLeftMargin()
        {
            // Double.Equals treats NaN as equal to NaN, unlike the == operator, where NaN == NaN
            // is false. Using == here would make this always return true and always serialize the
            // margin. With Equals, an unset NaN margin is skipped and any real number, including
            // 0, is saved.
            return !this.LeftMargin.Equals(Double.NaN);
        }

        /// <summary>
        /// Resets the <see cref="LeftMargin">LeftMargin</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetLeftMargin()
        {
            // NaN is the "not set" value that ShouldSerializeLeftMargin checks for. Resetting to 0
            // instead would count as an explicit margin and be serialized.
            this.LeftMargin = Double.NaN;
        }

        /// <summary>
        /// Gets or sets a reference to a legend component, which typically provides a visual representation of the data 
        /// in a view.
        /// </summary>
		[JsonAPITreatAsRefAttribute]
        public LegendBase Legend
        {
            get
            {
                // The engine's legend is wrapped back to the public LegendBase, so reading returns
                // the public object rather than the engine one.
                return (LegendBase)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.Legend);
            }
            set
            {
                // FromExternalObject unwraps the public legend to the engine's LegendBase before
                // it is stored. The cast expects that engine type.
                this.Implementation.Legend = (Infragistics.Controls.Charts.LegendBase)Infragistics.Portable.Runtime.WidgetUtilities.FromExternalObject(value);
            }
        }

        /// <summary>
        /// Returns whether the Legend property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeLegend()
        {
            // A null legend is the default, and only an attached legend is written out.
            return this.Legend != null;
        }

        /// <summary>
        /// Resets the <see cref="Legend">Legend</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetLegend()
        {
            // Setting null detaches the legend from the engine through FromExternalObject.
            this.Legend = null;
        }

        /// <summary>
        /// Gets or sets the behavior in the case of mouse over of items in the legend or hit testing of the legend.
        /// </summary>
        /// <value>
        /// 	<b>Type:</b> <see cref="LegendHighlightingMode"/>.
        /// </value>
        [LocalizedCategoryAttribute("LC_Behavior")]
        public LegendHighlightingMode LegendHighlightingMode
        {
            get
            {
                // The public and engine enums are converted by cast, so this relies on both having
                // the same underlying values.
                return (LegendHighlightingMode)this.Implementation.LegendHighlightingMode;
            }
            set
            {
                // The value is cast into the engine enum, so an out-of-range public value passes
                // through unchecked.
                this.Implementation.LegendHighlightingMode = (Infragistics.Controls.Charts.LegendHighlightingMode)value;
            }
        }

        /// <summary>
        /// Returns whether the Legend Highlighting Mode property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeLegendHighlightingMode()
        {
            // Auto is the default, and it must match ResetLegendHighlightingMode.
            return this.LegendHighlightingMode != Win.DataVisualization.LegendHighlightingMode.Auto;
        }

        /// <summary>
        /// Resets the <see cref="LegendHighlightingMode">LegendHighlightingMode</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetLegendHighlightingMode()
        {
            // Auto is the default checked by ShouldSerializeLegendHighlightingMode.
            this.LegendHighlightingMode = Win.DataVisualization.LegendHighlightingMode.Auto;
        }

		/// <summary>
		/// Gets or sets mode of the legend item badges.
		/// </summary>
		/// <value>
		/// 	<p class="body"><b>Type:</b> <see cref="LegendItemBadgeMode"/>.</p>
		/// </value>
		[LocalizedCategoryAttribute("LC_Appearance")]
		public LegendItemBadgeMode LegendItemBadgeMode
		{
			get
			{
				// The badge mode is passed through without any cast, so the public and engine
				// properties share one enum type.
				return this.Implementation.LegendItemBadgeMode;
			}
			set
			{
				this.Implementation.LegendItemBadgeMode = value;
			}
		}

		/// <summary>
		/// Returns whether the Legend Item Badge Mode property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeLegendItemBadgeMode()
		{
			// MatchSeries is the default and the reset target. Other modes are serialized.
			return this.LegendItemBadgeMode != LegendItemBadgeMode.MatchSeries;
		}

		/// <summary>
		/// Resets the <see cref="LegendItemBadgeMode">LegendItemBadgeMode</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetLegendItemBadgeMode()
		{
			// MatchSeries is the default checked by ShouldSerializeLegendItemBadgeMode.
			this.LegendItemBadgeMode = LegendItemBadgeMode.MatchSeries;
		}

		/// <summary>
		/// Gets or sets marker shape of the legend item badges.
		/// </summary>
		/// <value>
		/// 	<p class="body"><b>Type:</b> <see cref="LegendItemBadgeShape"/>.</p>
		/// </value>
		[LocalizedCategoryAttribute("LC_Appearance")]
		public LegendItemBadgeShape LegendItemBadgeShape
		{
			get
			{
				return this.Implementation.LegendItemBadgeShape;
			}
			set
			{
				this.Implementation.LegendItemBadgeShape = value;
			}
		}

		/// <summary>
		/// Returns whether the Legend Item Badge Shape property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeLegendItemBadgeShape()
		{
			// Automatic is the default badge shape and the reset target.
			return this.LegendItemBadgeShape != LegendItemBadgeShape.Automatic;
		}

		/// <summary>
		/// Resets the <see cref="LegendItemBadgeShape">LegendItemBadgeShape</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetLegendItemBadgeShape()
		{
			// Automatic is the default checked by ShouldSerializeLegendItemBadgeShape.
			this.LegendItemBadgeShape = LegendItemBadgeShape.Automatic;
		}

		/// <summary>
		/// Gets or sets how markers are automatically assigned to the series of the chart.
		/// </summary>
		public MarkerAutomaticBehavior MarkerAutomaticBehavior
		{
			get
			{
				// The marker behaviour enum is converted by value cast in both directions.
				return (MarkerAutomaticBehavior)this.Implementation.MarkerAutomaticBehavior;
			}
			set
			{
				this.Implementation.MarkerAutomaticBehavior = (Infragistics.Controls.Charts.MarkerAutomaticBehavior)value;
			}
		}

		/// <summary>
		/// Returns whether the Marker Automatic Behavior property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeMarkerAutomaticBehavior()
		{
			// Circle, not Auto, is this property's default, and it is matched by
			// ResetMarkerAutomaticBehavior.
			return this.MarkerAutomaticBehavior != Win.DataVisualization.MarkerAutomaticBehavior.Circle;
		}

		/// <summary>
		/// Resets the <see cref="MarkerAutomaticBehavior">MarkerAutomaticBehavior</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetMarkerAutomaticBehavior()
		{
			// Circle is the default checked by ShouldSerializeMarkerAutomaticBehavior.
			this.MarkerAutomaticBehavior = Win.DataVisualization.MarkerAutomaticBehavior.Circle;
		}

		/// <summary>
		/// Gets or sets how the markers of the chart's series are filled.
		/// </summary>
		public MarkerFillMode MarkerFillMode
		{
			get
			{
				// The fill mode is cast between the public and engine enums.
				return (MarkerFillMode)this.Implementation.MarkerFillMode;
			}
			set
			{
				this.Implementation.MarkerFillMode = (Infragistics.Controls.Charts.MarkerFillMode)value;
			}
		}

		/// <summary>
		/// Returns whether the Marker Fill Mode property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeMarkerFillMode()
		{
			// Auto is the default fill mode.
			return this.MarkerFillMode != Win.DataVisualization.MarkerFillMode.Auto;
		}

		/// <summary>
		/// Resets the <see cref="MarkerFillMode">MarkerFillMode</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetMarkerFillMode()
		{
			// Auto is the default checked by ShouldSerializeMarkerFillMode.
			this.MarkerFillMode = Win.DataVisualization.MarkerFillMode.Auto;
		}

		/// <summary>
		/// Gets or sets the opacity of the marker fills of the chart's series.
		/// </summary>
		public double MarkerFillOpacity
		{
			get
			{
				return this.Implementation.MarkerFillOpacity;
			}
			set
			{
				this.Implementation.MarkerFillOpacity = value;
			}
		}

		/// <summary>
		/// Returns whether the Marker Fill Opacity property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeMarkerFillOpacity()
		{
			// As with the margins, Equals is used so a NaN opacity counts as unset. A value of 0
			// is a real, fully transparent setting and is serialized.
			return !this.MarkerFillOpacity.Equals(Double.NaN);
		}

		/// <summary>
		/// Resets the <see cref="MarkerFillOpacity">MarkerFillOpacity</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetMarkerFillOpacity()
		{
			// NaN clears the explicit marker opacity.
			this.MarkerFillOpacity = Double.NaN;
		}

		/// <summary>
		/// Gets or sets the maximum number of markers displayed by the chart's series.
		/// </summary>
		public int MarkerMaxCount
		{
			get
			{
				return this.Implementation.MarkerMaxCount;
			}
			set
			{
				this.Implementation.MarkerMaxCount = value;
			}
		}

		/// <summary>
		/// Returns whether the Marker Max Count property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeMarkerMaxCount()
		{
			// 400 is the default marker cap, and it must match ResetMarkerMaxCount. Any other
			// count, including 0 or a negative, is serialized.
			return this.MarkerMaxCount != 400;
		}

		/// <summary>
		/// Resets the <see cref="MarkerMaxCount">MarkerMaxCount</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetMarkerMaxCount()
		{
			// Resetting to 400 makes ShouldSerializeMarkerMaxCount return false.
			this.MarkerMaxCount = 400;
		}

		/// <summary>
		/// Gets or sets how the markers of the chart's series are outlined.
		/// </summary>
		public MarkerOutlineMode MarkerOutlineMode
		{
			get
			{
				// The outline mode is cast between the public and engine enums.
				return (MarkerOutlineMode)this.Implementation.MarkerOutlineMode;
			}
			set
			{
				this.Implementation.MarkerOutlineMode = (Infragistics.Controls.Charts.MarkerOutlineMode)value;
			}
		}

		/// <summary>
		/// Returns whether the Marker Outline Mode property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeMarkerOutlineMode()
		{
			// Auto is the default outline mode.
			return this.MarkerOutlineMode != Win.DataVisualization.MarkerOutlineMode.Auto;
		}

		/// <summary>
		/// Resets the <see cref="MarkerOutlineMode">MarkerOutlineMode</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetMarkerOutlineMode()
		{
			// Auto is the default checked by ShouldSerializeMarkerOutlineMode.
			this.MarkerOutlineMode = Win.DataVisualization.MarkerOutlineMode.Auto;
		}

		/// <summary>
		/// Gets or sets the thickness of the markers of the chart's series.
		/// </summary>
		public double MarkerThickness
		{
			get
			{
				return this.Implementation.MarkerThickness;
			}
			set
			{
				this.Implementation.MarkerThickness = value;
			}
		}

		/// <summary>
		/// Returns whether the Marker Thickness property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeMarkerThickness()
		{
			// NaN means no explicit marker thickness. Equals rather than == is what lets NaN
			// compare as equal to the default.
			return !this.MarkerThickness.Equals(Double.NaN);
		}

		/// <summary>
		/// Resets the <see cref="MarkerThickness">MarkerThickness</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetMarkerThickness()
		{
			// NaN clears the explicit marker thickness.
			this.MarkerThickness = Double.NaN;
		}

		/// <summary>
		/// Gets or sets how the chart's series are outlined.
		/// </summary>
		public SeriesOutlineMode OutlineMode
		{
			get
			{
				// The series outline mode is cast between the public and engine enums.
				return (SeriesOutlineMode)this.Implementation.OutlineMode;
			}
			set
			{
				this.Implementation.OutlineMode = (Infragistics.Controls.Charts.SeriesOutlineMode)value;
			}
		}

		/// <summary>
		/// Returns whether the Outline Mode property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeOutlineMode()
		{
			// Auto is the default series outline mode.
			return this.OutlineMode != SeriesOutlineMode.Auto;
		}

		/// <summary>
		/// Resets the <see cref="OutlineMode">OutlineMode</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetOutlineMode()
		{
			// Auto is the default checked by ShouldSerializeOutlineMode.
			this.OutlineMode = SeriesOutlineMode.Auto;
		}

		/// <summary>
		/// Gets/sets bottom margin of the plot area.
		/// </summary>
		[LocalizedCategoryAttribute("LC_Behavior")]
		public double PlotAreaMarginBottom
		{
			get
			{
				return this.Implementation.PlotAreaMarginBottom;
			}
			set
			{
				this.Implementation.PlotAreaMarginBottom = value;
			}
		}

		/// <summary>
		/// Returns whether the Plot Area Margin Bottom property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializePlotAreaMarginBottom()
		{
			// NaN marks the bottom plot-area margin as unset. Double.Equals matches NaN with NaN,
			// so only real numbers are serialized.
			return !this.PlotAreaMarginBottom.Equals(Double.NaN);
		}

		/// <summary>
		/// Resets the <see cref="PlotAreaMarginBottom">PlotAreaMarginBottom</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetPlotAreaMarginBottom()
		{
			// NaN clears the explicit bottom plot-area margin.
			this.PlotAreaMarginBottom = Double.NaN;
		}

		/// <summary>
		/// Gets/sets left margin of the plot area.
		/// </summary>
		[LocalizedCategoryAttribute("LC_Behavior")]
		public double PlotAreaMarginLeft
		{
			get
			{
				return this.Implementation.PlotAreaMarginLeft;
			}
			set
			{
				this.Implementation.PlotAreaMarginLeft = value;
			}
		}

		/// <summary>
		/// Returns whether the Plot Area Margin Left property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializePlotAreaMarginLeft()
		{
			// Same NaN-as-default rule as the other plot-area margins. Any finite value, including
			// 0, is saved.
			return !this.PlotAreaMarginLeft.Equals(Double.NaN);
		}

		/// <summary>
		/// Resets the <see cref="PlotAreaMarginLeft">PlotAreaMarginLeft</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetPlotAreaMarginLeft()
		{
			// NaN clears the explicit left plot-area margin.
			this.PlotAreaMarginLeft = Double.NaN;
		}

		/// <summary>
		/// Gets/sets right margin of the plot area.
		/// </summary>
		[LocalizedCategoryAttribute("LC_Behavior")]
		public double PlotAreaMarginRight
		{
			get
			{
				return this.Implementation.PlotAreaMarginRight;
			}
			set
			{
				this.Implementation.PlotAreaMarginRight = value;
			}
		}

		/// <summary>
		/// Returns whether the Plot Area Margin Right property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializePlotAreaMarginRight()
		{
			// Same NaN-as-default rule as the other plot-area margins. Any finite value, including
			// 0, is saved.
			return !this.PlotAreaMarginRight.Equals(Double.NaN);
		}

		/// <summary>
		/// Resets the <see cref="PlotAreaMarginRight">PlotAreaMarginRight</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetPlotAreaMarginRight()
		{
			// NaN clears the explicit right plot-area margin.
			this.PlotAreaMarginRight = Double.NaN;
		}

		/// <summary>
		/// Gets/sets top margin of the plot area.
		/// </summary>
		[LocalizedCategoryAttribute("LC_Behavior")]
		public double PlotAreaMarginTop
		{
			get
			{
				return this.Implementation.PlotAreaMarginTop;
			}
			set
			{
				this.Implementation.PlotAreaMarginTop = value;
			}
		}

		/// <summary>
		/// Returns whether the Plot Area Margin Top property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializePlotAreaMarginTop()
		{
			// Same NaN-as-default rule as the other plot-area margins. Any finite value, including
			// 0, is saved.
			return !this.PlotAreaMarginTop.Equals(Double.NaN);
		}

		/// <summary>
		/// Resets the <see cref="PlotAreaMarginTop">PlotAreaMarginTop</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetPlotAreaMarginTop()
		{
			// NaN clears the explicit top plot-area margin.
			this.PlotAreaMarginTop = Double.NaN;
		}

		/// <summary>
		/// Gets or sets the Resolution for rendering the chart. If this value is NaN (the
		/// default), then automatic resolution is used. The default value is NaN.
		/// </summary>
		public double Resolution
		{
			get
			{
				return this.Implementation.Resolution;
			}
			set
			{
				this.Implementation.Resolution = value;
			}
		}

		/// <summary>
		/// Returns whether the Resolution property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeResolution()
		{
			// Per the summary, NaN means automatic resolution. Equals lets that default be
			// recognised, so only an explicit resolution is serialized.
			return !this.Resolution.Equals(Double.NaN);
		}

		/// <summary>
		/// Resets the <see cref="Resolution">Resolution</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetResolution()
		{
			// NaN restores automatic resolution.
			this.Resolution = Double.NaN;
		}

		/// <summary>
		/// Gets or sets the distance between the right edge of the control's client area and the edge of the content area.
		/// </summary>
		public double RightMargin
		{
			get
			{
				return this.Implementation.RightMargin;
			}
			set
			{
				this.Implementation.RightMargin = value;
			}
		}

		/// <summary>
		/// Returns whether the Right Margin property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeRightMargin()
		{
			// NaN is the unset default for the right margin, matching LeftMargin. Equals is needed
			// because == never matches NaN.
			return !this.RightMargin.Equals(Double.NaN);
		}

		/// <summary>
		/// Resets the <see cref="RightMargin">RightMargin</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetRightMargin()
		{
			// NaN clears the explicit right margin, matching ResetLeftMargin.
			this.RightMargin = Double.NaN;
		}

		/// <summary>
		/// Indicates if auto-padding of horizontal axis should be done.
		/// </summary>
		[LocalizedCategoryAttribute("LC_Behavior")]
		public SeriesPlotAreaMarginHorizontalMode SeriesPlotAreaMarginHorizontalMode
		{
			get
			{
				// The horizontal margin mode is cast between the public and engine enums.
				return (SeriesPlotAreaMarginHorizontalMode)this.Implementation.SeriesPlotAreaMarginHorizontalMode;
			}
			set
			{
				this.Implementation.SeriesPlotAreaMarginHorizontalMode = (Controls.Charts.SeriesPlotAreaMarginHorizontalMode)value;
			}
		}

		/// <summary>
		/// Returns whether the Series Plot Area Margin Horizontal Mode property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeSeriesPlotAreaMarginHorizontalMode()
		{
			// Auto is the default for horizontal auto-padding.
			return this.SeriesPlotAreaMarginHorizontalMode != Win.DataVisualization.SeriesPlotAreaMarginHorizontalMode.Auto;
		}

		/// <summary>
		/// Resets the <see cref="SeriesPlotAreaMarginHorizontalMode">SeriesPlotAreaMarginHorizontalMode</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetSeriesPlotAreaMarginHorizontalMode()
		{
			// Auto is the default checked by ShouldSerializeSeriesPlotAreaMarginHorizontalMode.
			this.SeriesPlotAreaMarginHorizontalMode = Win.DataVisualization.SeriesPlotAreaMarginHorizontalMode.Auto;
		}

		/// <summary>
		/// Indicates if auto-padding of vertical axis should be done.
		/// </summary>
		[LocalizedCategoryAttribute("LC_Behavior")]
		public SeriesPlotAreaMarginVerticalMode SeriesPlotAreaMarginVerticalMode
		{
			get
			{
				// The vertical margin mode is cast between the public and engine enums.
				return (SeriesPlotAreaMarginVerticalMode)this.Implementation.SeriesPlotAreaMarginVerticalMode;
			}
			set
			{
				this.Implementation.SeriesPlotAreaMarginVerticalMode = (Controls.Charts.SeriesPlotAreaMarginVerticalMode)value;
			}
		}

		/// <summary>
		/// Returns whether the Series Plot Area Margin Vertical Mode property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeSeriesPlotAreaMarginVerticalMode()
		{
			// Auto is the default for vertical auto-padding.
			return this.SeriesPlotAreaMarginVerticalMode != Win.DataVisualization.SeriesPlotAreaMarginVerticalMode.Auto;
		}

		/// <summary>
		/// Resets the <see cref="SeriesPlotAreaMarginVerticalMode">SeriesPlotAreaMarginVerticalMode</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetSeriesPlotAreaMarginVerticalMode()
		{
			// Auto is the default checked by ShouldSerializeSeriesPlotAreaMarginVerticalMode.
			this.SeriesPlotAreaMarginVerticalMode = Win.DataVisualization.SeriesPlotAreaMarginVerticalMode.Auto;
		}

		// Flag to avoid axis annotation collisions.
		/// <summary>
		/// Determines whether axis annotations can collide with other axis annotations.
		/// </summary>
		/// <value>
		/// 	<p class="body"><b>Type:</b> <see cref="Boolean"/>.</p>
		/// </value>
		[LocalizedCategoryAttribute("LC_Behavior")]
        public bool ShouldAvoidAxisAnnotationCollisions
		{
			get
			{
				return this.Implementation.ShouldAvoidAxisAnnotationCollisions;
			}
			set
			{
				this.Implementation.ShouldAvoidAxisAnnotationCollisions = value;
			}
		}

        /// <summary>
        /// Returns whether the Should Avoid Axis Annotation Collisions property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeShouldAvoidAxisAnnotationCollisions()
        {
            // The default is false, so returning the flag serializes only when collision avoidance
            // is switched on.
            return this.ShouldAvoidAxisAnnotationCollisions;
        }

        /// <summary>
        /// Resets the <see cref="ShouldAvoidAxisAnnotationCollisions">ShouldAvoidAxisAnnotationCollisions</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetShouldAvoidAxisAnnotationCollisions()
        {
            // False is the default checked by ShouldSerializeShouldAvoidAxisAnnotationCollisions.
            this.ShouldAvoidAxisAnnotationCollisions = false;
        }

		/// <summary>
		/// Gets or sets whether to display mock data.
		/// </summary>
		/// <returns>True to display mock data, False otherwise.</returns>
        public bool ShouldDisplayMockData
        {
            get
            {
                return this.Implementation.ShouldDisplayMockData;
            }
            set
            {
                this.Implementation.ShouldDisplayMockData = value;
            }
        }

        /// <summary>
        /// Returns whether the Should Display Mock Data property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeShouldDisplayMockData()
        {
            // Mock data is off by default, so only true is saved.
            return this.ShouldDisplayMockData;
        }

        /// <summary>
        /// Resets the <see cref="ShouldDisplayMockData">ShouldDisplayMockData</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetShouldDisplayMockData()
        {
            // False is the default checked by ShouldSerializeShouldDisplayMockData.
            this.ShouldDisplayMockData = false;
        }

		/// <summary>
		/// Determines whether the chart will pan along the axis or not when the maximum zoom is reached
		/// </summary>
		/// <value>
		/// 	<p class="body"><b>Type:</b> <see cref="Boolean"/></p>
		/// </value>
		public bool ShouldPanOnMaximumZoom
		{
			get
			{
				return this.Implementation.ShouldPanOnMaximumZoom;
			}
			set
			{
				this.Implementation.ShouldPanOnMaximumZoom = value;
			}
		}

		/// <summary>
		/// Returns whether the Should Pan On Maximum Zoom property should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeShouldPanOnMaximumZoom()
		{
			// Panning at maximum zoom defaults to true, so only false needs saving.
			return !this.ShouldPanOnMaximumZoom;
		}

		/// <summary>
		/// Resets the <see cref="ShouldPanOnMaximumZoom">ShouldPanOnMaximumZoom</see> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetShouldPanOnMaximumZoom()
		{
			// True is the default checked by ShouldSerializeShouldPanOnMaximumZoom.
			this.ShouldPanOnMaximumZoom = true;
		}

		/// <summary>
		/// Gets or sets whether default mock data styling should be used when displaying mock data.
		/// </summary>
		/// <returns>True to use default styling and False to use the styling set by your application.</returns>
        public bool ShouldUseSkeletonStyleForMockData
        {
            get
            {
                return this.Implementation.ShouldUseSkeletonStyleForMockData;
            }
            set
            {
                this.Implementation.ShouldUseSkeletonStyleForMockData = value;
            }
        }

        /// <summary>
        /// Returns whether the Should Use Skeleton Style For Mock Data property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeShouldUseSkeletonStyleForMockData()
        {
            // Skeleton styling is off by default, so only true is saved.
            return this.ShouldUseSkeletonStyleForMockData;
        }

        /// <summary>
        /// Resets the <see cref="ShouldUseSkeletonStyleForMockData">ShouldUseSkeletonStyleForMockData</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetShouldUseSkeletonStyleForMockData()
        {
            // False is the default checked by ShouldSerializeShouldUseSkeletonStyleForMockData.
            this.ShouldUseSkeletonStyleForMockData = false;
        }

        /// <summary>
        /// Gets a collection object that represents a list of columns to sort the data by, and the direction of that sort.
        /// </summary>
        /// <remarks>
        /// This returns the current sort descriptions collection and will be reflective of the values at run-time, NOT at design time.
        /// </remarks>
		[JsonAPITreatAsCollectionAttribute]
        public ChartSortDescriptionCollection SortDescriptions
        {
            get
            {
                // This is the live sort state read from the engine, as opposed to
                // InitialSortDescriptions. It has no ShouldSerialize method, so it is not saved by
                // the designer.
                return (ChartSortDescriptionCollection)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.SortDescriptions);
            }

        }

        /// <summary>
        /// Gets or sets the subtitle of the control.
        /// </summary>
        public string Subtitle
        {
            get
            {
                return this.Implementation.Subtitle;
            }
            set
            {
                this.Implementation.Subtitle = value;
            }
        }

        /// <summary>
        /// Returns whether the Subtitle property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitle()
        {
            // Only a null subtitle is skipped, so an empty subtitle is still serialized.
            return this.Subtitle != null;
        }

        /// <summary>
        /// Resets the <see cref="Subtitle">Subtitle</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitle()
        {
            // Setting null hides the subtitle text.
            this.Subtitle = null;
        }

        /// <summary>
        /// Gets or sets the horizontal alignment of the subtitle text when it is wrapped to multiple lines.
        /// </summary>
        public Infragistics.Portable.Components.UI.HorizontalAlignment SubtitleAlignment
        {
            get
            {
                // The alignment enum is passed through without conversion.
                return this.Implementation.SubtitleAlignment;
            }
            set
            {
                this.Implementation.SubtitleAlignment = value;
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Alignment property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleAlignment()
        {
            // Center is the subtitle alignment default.
            return this.SubtitleAlignment != Portable.Components.UI.HorizontalAlignment.Center;
        }

        /// <summary>
        /// Resets the <see cref="SubtitleAlignment">SubtitleAlignment</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleAlignment()
        {
            // Center is the default checked by ShouldSerializeSubtitleAlignment.
            this.SubtitleAlignment = Infragistics.Portable.Components.UI.HorizontalAlignment.Center;
        }

        /// <summary>
        /// Gets or sets the distance between the bottom margin of the control element and the subtitle content area.
        /// </summary>
        public double SubtitleBottomMargin
        {
            get
            {
                return this.Implementation.SubtitleBottomMargin;
            }
            set
            {
                this.Implementation.SubtitleBottomMargin = value;
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Bottom Margin property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleBottomMargin()
        {
            // Unlike the NaN-defaulted margins, the title and subtitle margins default to 0. The
            // (double)0 cast keeps the comparison double-to-double, so a stored 0.0 is treated as
            // default and skipped.
            return !this.SubtitleBottomMargin.Equals((double)0);
        }

        /// <summary>
        /// Resets the <see cref="SubtitleBottomMargin">SubtitleBottomMargin</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleBottomMargin()
        {
            // Zero is the subtitle margin default, not NaN.
            this.SubtitleBottomMargin = 0;
        }

        /// <summary>
        /// Gets or sets the family (i.e. type) of the subtitle of the control.
        /// </summary>
        [System.ComponentModel.Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor))]
        [System.ComponentModel.TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
        public string SubtitleFontFamily
        {
            get
            {
                // Family, size and style are all stored in the single SubtitleTextStyle value.
                // When that style carries no family, "Verdana" is reported, and this must match
                // the literal in ShouldSerializeSubtitleFontFamily and ResetSubtitleFontFamily.
                return DVAPIConverters.GetFontFamily(this.Implementation.SubtitleTextStyle, "Verdana");
            }
            set
            {
                // Changing only the family rebuilds the whole text style. The size 11 and Regular
                // style passed here are the fallbacks used when the existing style has none, and
                // they must stay equal to the defaults in SubtitleFontSize and SubtitleTextStyle,
                // or setting the family alone would change the apparent size or style.
                this.Implementation.SubtitleTextStyle = DVAPIConverters.SetFontFamily(
                    this.Implementation.SubtitleTextStyle, value, 11, FontStyle.Regular);
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Font Family property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleFontFamily()
        {
            // Ordinal != comparison means "verdana" with different casing is not treated as the
            // default.
            return this.SubtitleFontFamily != "Verdana";
        }

        /// <summary>
        /// Resets the <see cref="SubtitleFontFamily">SubtitleFontFamily</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleFontFamily()
        {
            // Resetting the family keeps the current size and style, so only the family returns to
            // its default.
            this.SubtitleFontFamily = "Verdana";
        }

        /// <summary>
        /// Gets or sets the size (in pixels) of the subtitle of the control.
        /// </summary>
        public double SubtitleFontSize
        {
            get
            {
                // 11 is the subtitle size reported when the style holds none. It pairs with the 11
                // used by ShouldSerializeSubtitleFontSize, ResetSubtitleFontSize and the other
                // subtitle font setters.
                return DVAPIConverters.GetFontSize(this.Implementation.SubtitleTextStyle, 11);
            }
            set
            {
                // A size change rebuilds the style with "Verdana" and Regular as fallbacks for the
                // parts not yet set. For example, setting 14 on an empty style gives 14 px Verdana
                // Regular.
                this.Implementation.SubtitleTextStyle = DVAPIConverters.SetFontSize(
                    this.Implementation.SubtitleTextStyle, value, "Verdana", FontStyle.Regular);
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Font Size property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleFontSize()
        {
            // A plain != comparison on double is enough here because the default 11 is stored and
            // read back exactly. A size like 11.0 is treated as default.
            return this.SubtitleFontSize != 11;
        }

        /// <summary>
        /// Resets the <see cref="SubtitleFontSize">SubtitleFontSize</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleFontSize()
        {
            // Resetting the size keeps the current family and style.
            this.SubtitleFontSize = 11;
        }

        /// <summary>
        /// Gets or sets the distance between the left margin of the control element and the subtitle content area of the subtitle.
        /// </summary>
        public double SubtitleLeftMargin
        {
            get
            {
                return this.Implementation.SubtitleLeftMargin;
            }
            set
            {
                this.Implementation.SubtitleLeftMargin = value;
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Left Margin property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleLeftMargin()
        {
            // The default is 0, so a negative or positive left margin is serialized and exactly
            // zero is not.
            return !this.SubtitleLeftMargin.Equals((double)0);
        }

        /// <summary>
        /// Resets the <see cref="SubtitleLeftMargin">SubtitleLeftMargin</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleLeftMargin()
        {
            this.SubtitleLeftMargin = 0;
        }

        /// <summary>
        /// Gets or sets the distance between the right margin of the control element and the subtitle content area.
        /// </summary>
        public double SubtitleRightMargin
        {
            get
            {
                return this.Implementation.SubtitleRightMargin;
            }
            set
            {
                this.Implementation.SubtitleRightMargin = value;
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Right Margin property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleRightMargin()
        {
            // The default is 0, so a negative or positive right margin is serialized and exactly
            // zero is not.
            return !this.SubtitleRightMargin.Equals((double)0);
        }

        /// <summary>
        /// Resets the <see cref="SubtitleRightMargin">SubtitleRightMargin</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleRightMargin()
        {
            this.SubtitleRightMargin = 0;
        }

        /// <summary>
        /// Gets or sets the color of the subtitle.
        /// </summary>
        /// <returns>The text color for the subtitle.</returns>
        public Brush SubtitleTextColor
        {
            get
            {
                return this._subtitleTextColor;
            }
            set
            {
				// The setter only pushes a new brush to the engine when the reference changes, so
				// assigning the same brush object again does no conversion and sends nothing. The
				// getter returns this cached field rather than reading the engine, so the public
				// Brush given by the caller is what comes back, not a converted copy.
				if ( this._subtitleTextColor != value )
				{
					this._subtitleTextColor = value;

					// Brush.ToBrush converts the public Brush into the engine's brush type.
					// Storing the public value first keeps the getter and
					// ShouldSerializeSubtitleTextColor in step with what was last assigned,
					// whatever the conversion produces.
					this.Implementation.SubtitleTextColor = Brush.ToBrush( value );
				}
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Text Color property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleTextColor()
        {
            // Null is the default here, so any assigned brush, even one that looks like the
            // engine's default colour, is written out by the designer.
            return this.SubtitleTextColor != null;
        }

        /// <summary>
        /// Resets the <see cref="SubtitleTextColor">SubtitleTextColor</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleTextColor()
        {
            // Null is the default. The setter still passes it through Brush.ToBrush if the current
            // brush differs.
            this.SubtitleTextColor = null;
        }

        /// <summary>
        /// Gets or sets the style of the subtitle of the control.
        /// </summary>
        public System.Drawing.FontStyle SubtitleTextStyle
        {
            get
            {
                // Regular is the style reported when none is stored, and it matches the default
                // used by ShouldSerializeSubtitleTextStyle.
                return DVAPIConverters.GetFontStyle(this.Implementation.SubtitleTextStyle, FontStyle.Regular);
            }
            set
            {
                // A style change keeps the existing family and size, falling back to "Verdana" and
                // 11. Setting Bold on an empty style therefore gives 11 px Verdana Bold.
                this.Implementation.SubtitleTextStyle = DVAPIConverters.SetFontStyle(
                    this.Implementation.SubtitleTextStyle, value, "Verdana", 11);
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Text Style property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleTextStyle()
        {
            // FontStyle is a flags enum, so any combination other than exactly Regular, such as
            // Bold | Italic, is serialized.
            return this.SubtitleTextStyle != FontStyle.Regular;
        }

        /// <summary>
        /// Resets the <see cref="SubtitleTextStyle">SubtitleTextStyle</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleTextStyle()
        {
            // Resetting the style keeps the current family and size.
            this.SubtitleTextStyle = FontStyle.Regular;
        }

        /// <summary>
        /// Gets or sets the distance between the top margin of the control element and the content area of the subtitle.
        /// </summary>
        public double SubtitleTopMargin
        {
            get
            {
                return this.Implementation.SubtitleTopMargin;
            }
            set
            {
                this.Implementation.SubtitleTopMargin = value;
            }
        }

        /// <summary>
        /// Returns whether the Subtitle Top Margin property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSubtitleTopMargin()
        {
            // The default is 0, so a negative or positive top margin is serialized and exactly
            // zero is not.
            return !this.SubtitleTopMargin.Equals((double)0);
        }

        /// <summary>
        /// Resets the <see cref="SubtitleTopMargin">SubtitleTopMargin</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetSubtitleTopMargin()
        {
            this.SubtitleTopMargin = 0;
        }

        /// <summary>
        /// Gets a collection object that represents the summaries for the currently displayed data.
        /// </summary>
        /// <remarks>
        /// This returns the current summary descriptions collection and will be reflective of the values at run-time, NOT at design time.
        /// </remarks>
        [JsonAPITreatAsCollection]
        public ChartSummaryDescriptionCollection SummaryDescriptions
        {
            get
            {
                // This is the live summary state from the engine. Like SortDescriptions it is not
                // serialized.
                return (ChartSummaryDescriptionCollection)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.SummaryDescriptions);
            }

        }

        /// <summary>
        /// Gets or sets the thickness applied to the chart's series.
        /// </summary>
        public double Thickness
        {
            get
            {
                return this.Implementation.Thickness;
            }
            set
            {
                this.Implementation.Thickness = value;
            }
        }

        /// <summary>
        /// Returns whether the Thickness property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeThickness()
        {
            // NaN means the series thickness is left to the engine. Only a finite thickness is
            // serialized.
            return !this.Thickness.Equals(Double.NaN);
        }

        /// <summary>
        /// Resets the <see cref="Thickness">Thickness</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetThickness()
        {
            // NaN hands series thickness back to the engine.
            this.Thickness = Double.NaN;
        }

        /// <summary>
        /// Gets or sets the title of the control.
        /// </summary>
		[Infragistics.Portable.Runtime.TSWidgetMemberNameAttribute("chartTitle")]
        public string Title
        {
            get
            {
                // The title is stored on the engine, and the script-side member name is set by the
                // attribute.
                return this.Implementation.Title;
			}
            set
            {
                this.Implementation.Title = value;
            }
        }

        /// <summary>
        /// Returns whether the Title property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeTitle()
        {
            // Only a null title is skipped, so an empty title is still serialized.
            return this.Title != null;
        }

        /// <summary>
        /// Resets the <see cref="Title">Title</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetTitle()
        {
            // Setting null hides the title text.
            this.Title = null;
        }

        /// <summary>
        /// Gets or sets the horizontal alignment of the title text when it is wrapped to multiple lines.
        /// </summary>
        public Infragistics.Portable.Components.UI.HorizontalAlignment TitleAlignment
        {
            get
            {
                return this.Implementation.TitleAlignment;
            }
            set
            {
                this.Implementation.TitleAlignment = value;
            }
        }

        /// <summary>
        /// Returns whether the Title Alignment property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeTitleAlignment()
        {
            // Center is the title alignment default.
            return this.TitleAlignment != Portable.Components.UI.HorizontalAlignment.Center;
        }

        /// <summary>
        /// Resets the <see cref="TitleAlignment">TitleAlignment</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetTitleAlignment()
        {
            // Center is the default checked by ShouldSerializeTitleAlignment.
            this.TitleAlignment = Portable.Components.UI.HorizontalAlignment.Center;
        }

        /// <summary>
        /// Gets or sets the distance between the bottom margin of the control element and the title content area.
        /// </summary>
        public double TitleBottomMargin
        {
            get
            {
                return this.Implementation.TitleBottomMargin;
            }
            set
            {
                this.Implementation.TitleBottomMargin = value;
            }
        }

        /// <summary>
        /// Returns whether the Title Bottom Margin property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeTitleBottomMargin()
        {
            // The title bottom margin uses the same 0 default as the subtitle margins.
            return !this.TitleBottomMargin.Equals((double)0);
        }

        /// <summary>
        /// Resets the <see cref="TitleBottomMargin">TitleBottomMargin</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetTitleBottomMargin()
        {
            // Zero is the title margin default, not NaN.
            this.TitleBottomMargin = 0;
        }

        /// <summary>
        /// Gets or sets the family (i.e. type) of the title of the control.
        /// </summary>
        [System.ComponentModel.Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor))]
        [System.ComponentModel.TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
        public string TitleFontFamily
        {
            get
            {
                // Title fonts follow the same scheme as the subtitle but default to 16 px.
                // "Verdana" here must match the title reset and serialize checks.
                return DVAPIConverters.GetFontFamily(this.Implementation.TitleTextStyle, "Verdana");
            }
            set
            {
                // 16 and Regular are the title's fallback size and style. Using 11 here, the
                // subtitle size, would shrink a title whose style has no size yet.
                this.Implementation.TitleTextStyle = DVAPIConverters.SetFontFamily(
                    this.Implementation.TitleTextStyle, value, 16, FontStyle.Regular);
            }
        }

        /// <summary>
        /// Returns whether the Title Font Family property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeTitleFontFamily()
        {
            // Ordinal != comparison means only the exact "Verdana" is treated as the title
            // default.
            return this.TitleFontFamily != "Verdana";
        }

        /// <summary>
        /// Resets the <see cref="TitleFontFamily">TitleFontFamily</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetTitleFontFamily()
        {
            // Resetting the title family keeps the current size and style.
            this.TitleFontFamily = "Verdana";
        }

        /// <summary>
        /// Gets or sets the size (in pixels) of the title of the control.
        /// </summary>
        public double TitleFontSize
        {
            get
            {
                // 16 is the title size reported when its style holds none. It pairs with
                // ShouldSerializeTitleFontSize and ResetTitleFontSize.
                return DVAPIConverters.GetFontSize(this.Implementation.TitleTextStyle, 16);
            }
            set
            {
                // A size change on the title keeps its family and style, falling back to "Verdana"
                // and Regular.
                this.Implementation.TitleTextStyle = DVAPIConverters.SetFontSize(
                    this.Implementation.TitleTextStyle, value, "Verdana", FontStyle.Regular);
            }
        }

        /// <summary>
        /// Returns whether the Title Font Size property should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeTitleFontSize()
        {
            // Only a title size other than the 16 px default is written by the designer.
            return this.TitleFontSize != 16;
        }

        /// <summary>
        /// Resets the <see cref="TitleFontSize">TitleFontSize</see> property to its default value.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        public void ResetTitleFontSize()
        {
            // Resetting the title size keeps the current family and style.
            this.TitleFontSize = 16;
        }
        #endregion // Public Members
	}
}
