/*
 * Stores chart-wide settings for trend lines, plot-area margins, highlighting, legend badges,
 * tooltips, crosshairs, axis and final-value annotations, callouts, value lines and the view
 * scrollbars. Each setting is a property over a private field. Each getter returns its field
 * unchanged. Each setter compares the incoming value with the stored one, and only when they
 * differ passes the property-name constant, the previous value and the new value to
 * OnPropertyUpdated, where any reaction to the change is handled. No setter here validates or
 * clamps its input, and the only computed member is the virtual ResolveComputedPlotAreaMarginMode,
 * which a subclass can override to substitute its own margin mode for the stored one.
 */
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Collections;
using System.Windows.Controls;
using System.Windows.Media;
using System.ComponentModel;
using System.Runtime.ConstrainedExecution;
using System.Security.Permissions;
using System.Windows.Controls.Primitives;
using System.Windows.Markup;
using System.Windows.Media.Animation;

using Infragistics.Reveal.Controls.Primitives;
using Infragistics.Reveal.BindingUtility;
using System.Runtime.CompilerServices;
using System.Windows.Automation.Peers;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.DataVisualization;
using Infragistics.Reveal.DataVisualization;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Themes;
using Infragistics.Reveal.Attributes;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.Controls.Toolbar;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Displays data in a 2D visualization based on XY coordinates, where the X axis represents a continuous range of values and the Y axis represents another range of values.
    /// </summary>
    internal abstract partial class DomainChart : IWidgetInternalObject, INotifyPropertyChanged, IDataLegendTarget, IToolbarTarget
    {

        #region AnimateSeriesWhenAxisRangeChanges


        /// <summary>
        /// The setter only stores the flag and reports it. The value has an effect only where other
        /// code reads it or handles the update raised through OnPropertyUpdated.
        /// </summary>
        [WidgetDefaultBoolean]
        public bool AnimateSeriesWhenAxisRangeChanges
        {
            get
            {
                return this._AnimateSeriesWhenAxisRangeChanges;
            }
            set
            {
                // The previous value is captured before the field is overwritten so it can be
                // passed to OnPropertyUpdated as the old value.
                bool oldValue = this._AnimateSeriesWhenAxisRangeChanges;
                // Reassigning the current value does nothing. Setting true while the field already
                // holds true skips both the store and the notification.
                if (value != oldValue)
                {
                    this._AnimateSeriesWhenAxisRangeChanges = value;
                    this.OnPropertyUpdated(AnimateSeriesWhenAxisRangeChangesPropertyName, oldValue, this._AnimateSeriesWhenAxisRangeChanges);
                }
            }
        }


        #endregion //AnimateSeriesWhenAxisRangeChanges




        #region TrendLineBrushes

        /// <summary>
        /// The collection is held by reference. Only assigning the property runs this setter, so
        /// adding or removing brushes inside the current collection in place does not pass through
        /// here and produces no notification from this code.
        /// </summary>
        [Widget]
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [XamWrapperCreateDefaultValue]
        [WFSuppressWidgetMember]
        public Infragistics.Reveal.BrushCollection TrendLineBrushes
        {
            get
            {
                return this._TrendLineBrushes;
            }

            set
            {
                // Reading through the getter returns the field as is, so oldValue is whatever
                // collection was in place before this assignment, possibly null.
                Infragistics.Reveal.BrushCollection oldValue = this.TrendLineBrushes;
                // Assigning null over an existing collection counts as a change, clears the field
                // and reports the previous collection as the old value.
                if (value != oldValue)
                {
                    this._TrendLineBrushes = value;
                    // The new value is read back through the getter after the store, so the
                    // notification carries exactly what the field now holds.
                    this.OnPropertyUpdated(DomainChart.TrendLineBrushesPropertyName, oldValue, this.TrendLineBrushes);
                }
            }
        }


        #endregion //TrendLineBrushes

        #region TrendLineType


        /// <summary>
        /// Gets or sets the default behavior in which trendlines use to create themselves.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("none")]
        public TrendLineType TrendLineType
        {
            get
            {
                return this._TrendLineType;
            }
            set
            {
                // Enum values compare by their underlying number, so only a switch to a different
                // trend line type reaches OnPropertyUpdated.
                TrendLineType oldValue = this.TrendLineType;
                if (value != oldValue)
                {
                    this._TrendLineType = value;
                    // The name constant, the old type and the new type are passed together, so a
                    // handler can tell which setting moved and from what.
                    this.OnPropertyUpdated(DomainChart.TrendLineTypePropertyName, oldValue, this.TrendLineType);
                }
            }
        }
        #endregion //TrendLineType

        #region TrendLineThickness


        /// <summary>
        /// Gets or sets the default thickness of the trend lines by value.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [TreatAsDP]
        [WidgetDefaultNumber(1.5)]
        public double TrendLineThickness
        {
            get
            {
                return this._TrendLineThickness;
            }
            set
            {

                // No range check is made. Zero, negative or NaN thicknesses are stored as given.
                double oldValue = this.TrendLineThickness;
                // NaN never compares equal to anything, including itself. Assigning NaN therefore
                // passes this test on every call, even when the field already holds NaN, and each
                // such call reports an update.
                if (value != oldValue)
                {
                    this._TrendLineThickness = value;
                    this.OnPropertyUpdated(DomainChart.TrendLineThicknessPropertyName, oldValue, this.TrendLineThickness);
                }
            }
        }


        #endregion //TrendLineThickness

        #region AlignsGridLinesToPixels


        /// <summary>
        /// Gets or sets a value indicating whether the axis-aligned grid lines should be aligned to pixels to reduce aliasing. 
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultBoolean]
        public bool AlignsGridLinesToPixels
        {
            get
            {
                return this._AlignsGridLinesToPixels;
            }
            set
            {
                // The old flag is read before the write so the notification can carry both states.
                bool oldValue = this.AlignsGridLinesToPixels;
                // Only a real flip, false to true or true to false, is stored and reported.
                // Setting the same value twice in a row produces one notification at most.
                if (value != oldValue)
                {
                    this._AlignsGridLinesToPixels = value;
                    this.OnPropertyUpdated(DomainChart.AlignsGridLinesToPixelsPropertyName, oldValue, this.AlignsGridLinesToPixels);
                }
            }
        }


        #endregion //AlignsGridLinesToPixels

        #region PlotAreaMargin
        /// <summary>
        /// Thickness is a struct, so the getter hands out a copy. Changing Left on that copy leaves
        /// the field untouched, and the margin changes only when a whole Thickness is assigned to
        /// the property.
        /// </summary>
        [Widget(ExcludePropertyFromWidget = true)]
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetProperty(IDPropertyDescription = "Gets or sets the value indicating the left margin of the plot area. The default value is 0.0.")]

        public Thickness PlotAreaMargin
        {
            get
            {
                return this._plotAreaMargin;
            }
            set
            {
                // The current margin is copied into a local before the overwrite, so the
                // comparison and the notification still see the previous value.
                Thickness v = this._plotAreaMargin;
                // Unlike most setters in this class, the store happens before the comparison. When
                // the new margin equals the old one, this write leaves the same four sides in
                // place, so the outcome matches the compare-first pattern.
                this._plotAreaMargin = value;
                // Thickness equality compares all four sides. For example, changing only Bottom
                // from 0 to 10 while Left, Top and Right stay 0 still counts as a change, and both
                // full margins are reported.
                if (value != v) this.OnPropertyUpdated(DomainChart.PlotAreaMarginPropertyName, v, value);
            }
        }


        /// <summary>
        /// Empty, non-virtual protected method. Calling it on this class has no effect, and a
        /// derived class can hide it with new but cannot override it.
        /// </summary>
        protected void OnPlotAreaMarginsChanged()
        {
        }

        #endregion //PlotAreaMargin

        #region ComputedPlotAreaMarginMode





        /// <summary>
        /// Gets or sets a value indicating how the PlotArea margins are computed.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("auto")]
        public ComputedPlotAreaMarginMode ComputedPlotAreaMarginMode
        {
            get
            {
                return this._ComputedPlotAreaMarginMode;
            }
            set
            {
                // The comparison is on the enum value, so reassigning the mode already in place is
                // a no-op.
                ComputedPlotAreaMarginMode oldValue = this.ComputedPlotAreaMarginMode;
                if (value != oldValue)
                {
                    this._ComputedPlotAreaMarginMode = value;
                    // The stored mode is reported as is. Any substitution of the effective mode
                    // happens in ResolveComputedPlotAreaMarginMode, not in this setter.
                    this.OnPropertyUpdated(DomainChart.ComputedPlotAreaMarginModePropertyName, oldValue, this.ComputedPlotAreaMarginMode);
                }
            }
        }


        /// <summary>
        /// Returns the stored ComputedPlotAreaMarginMode unchanged in this class. Because it is
        /// virtual, callers that go through this method instead of the property get whatever a
        /// subclass chooses, while the property and its notifications keep reflecting only what was
        /// assigned.
        /// </summary>
        protected virtual ComputedPlotAreaMarginMode ResolveComputedPlotAreaMarginMode()
        {
            return this.ComputedPlotAreaMarginMode;
        }










        #endregion //ComputedPlotAreaMarginMode

        #region SeriesPlotAreaMarginHorizontalMode





        /// <summary>
        /// Gets or sets a value indicating how the horizontal series margins are computed.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("auto")]
        public SeriesPlotAreaMarginHorizontalMode SeriesPlotAreaMarginHorizontalMode
        {
            get
            {
                return this._SeriesPlotAreaMarginHorizontalMode;
            }
            set
            {
                // The horizontal and vertical series margin modes are held in separate fields.
                // Setting this one neither reads nor changes the vertical mode.
                SeriesPlotAreaMarginHorizontalMode oldValue = this.SeriesPlotAreaMarginHorizontalMode;
                // Only a different enum value is stored and reported. Repeating the current mode
                // skips the notification.
                if (value != oldValue)
                {
                    this._SeriesPlotAreaMarginHorizontalMode = value;
                    this.OnPropertyUpdated(DomainChart.SeriesPlotAreaMarginHorizontalModePropertyName, oldValue, this.SeriesPlotAreaMarginHorizontalMode);
                }
            }
        }



        #endregion //SeriesPlotAreaMarginHorizontalMode




        #region SeriesPlotAreaMarginVerticalMode


        /// <summary>
        /// Gets or sets a value indicating how the vertical series margins are computed.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("auto")]
        public SeriesPlotAreaMarginVerticalMode SeriesPlotAreaMarginVerticalMode
        {
            get
            {
                return this._SeriesPlotAreaMarginVerticalMode;
            }
            set
            {
                // Counterpart of the horizontal mode. Changing it never touches
                // SeriesPlotAreaMarginHorizontalMode, so the two axes can be configured
                // independently.
                SeriesPlotAreaMarginVerticalMode oldValue = this.SeriesPlotAreaMarginVerticalMode;
                // The same guard as the other enum setters applies: an identical value leaves the
                // field and notifications alone.
                if (value != oldValue)
                {
                    this._SeriesPlotAreaMarginVerticalMode = value;
                    this.OnPropertyUpdated(DomainChart.SeriesPlotAreaMarginVerticalModePropertyName, oldValue, this.SeriesPlotAreaMarginVerticalMode);
                }
            }
        }




        #endregion //SeriesPlotAreaMarginVerticalMode



















        #region HighlightingMode


        /// <summary>
        /// Determines whether the chart will be highlighted when the mouse moves over an item's area in the chart.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("auto")]
        public SeriesHighlightingMode HighlightingMode
        {
            get
            {
                return this._HighlightingMode;
            }
            set
            {
                // The previous highlighting mode is captured for the notification before any
                // write.
                SeriesHighlightingMode oldValue = this.HighlightingMode;
                // The guard keeps repeated assignments of the same mode from producing repeated
                // updates.
                if (value != oldValue)
                {
                    this._HighlightingMode = value;
                    this.OnPropertyUpdated(DomainChart.HighlightingModePropertyName, oldValue, this.HighlightingMode);
                }
            }
        }

        #endregion //HighlightingMode

        #region HighlightingBehavior


        /// <summary>
        /// HighlightingBehavior is stored in its own field next to HighlightingMode. This setter
        /// does not read or adjust the mode, so the two settings change only through their own
        /// properties.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("auto")]
        public SeriesHighlightingBehavior HighlightingBehavior
        {
            get
            {
                return this._HighlightingBehavior;
            }
            set
            {
                // The old behavior is taken from the getter, which returns the field directly.
                SeriesHighlightingBehavior oldValue = this.HighlightingBehavior;
                // Enum comparison by value means only a real change of behavior is stored and
                // reported.
                if (value != oldValue)
                {
                    this._HighlightingBehavior = value;
                    this.OnPropertyUpdated(DomainChart.HighlightingBehaviorPropertyName, oldValue, this.HighlightingBehavior);
                }
            }
        }


        #endregion //HighlightingBehavior


        #region LegendHighlightingMode


        /// <summary>
        /// Gets or sets a value indicating whether the legend responds to user mouse actions (such as mouse-over) by highlighting the data.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("auto")]
        public LegendHighlightingMode LegendHighlightingMode
        {
            get
            {
                return this._LegendHighlightingMode;
            }
            set
            {
                // Legend highlighting is kept apart from the chart's own HighlightingMode.
                // Changing one does not alter the other.
                LegendHighlightingMode oldValue = this.LegendHighlightingMode;
                // The field is written only inside this branch, so an equal value leaves the
                // stored mode and its listeners untouched.
                if (value != oldValue)
                {

                    this._LegendHighlightingMode = value;
                    this.OnPropertyUpdated(DomainChart.LegendHighlightingModePropertyName, oldValue, this.LegendHighlightingMode);
                }
            }
        }


        #endregion //LegendHighlightingMode


        #region LegendItemBadgeShape


        /// <summary>
        /// Gets or sets the shape of the legend item badges for the series
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("automatic")]
        public LegendItemBadgeShape LegendItemBadgeShape
        {
            get
            {
                return this._LegendItemBadgeShape;
            }
            set
            {
                // Badge shape and badge mode are stored independently. This setter changes only
                // the shape.
                LegendItemBadgeShape oldValue = this.LegendItemBadgeShape;
                // Reassigning the current shape is filtered out here and produces no update.
                if (value != oldValue)
                {
                    this._LegendItemBadgeShape = value;
                    this.OnPropertyUpdated(DomainChart.LegendItemBadgeShapePropertyName, oldValue, this.LegendItemBadgeShape);
                }
            }
        }


        #endregion //LegendItemBadgeShape

        #region LegendItemBadgeMode


        /// <summary>
        /// Gets or sets the mode with which the legend item badges for the chart should be rendered.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("simplified")]
        public LegendItemBadgeMode LegendItemBadgeMode
        {
            get
            {
                return this._LegendItemBadgeMode;
            }
            set
            {
                // The old mode is captured before the write so OnPropertyUpdated receives both the
                // previous and the new value.
                LegendItemBadgeMode oldValue = this.LegendItemBadgeMode;
                // A notification happens only when the mode actually differs from the one already
                // stored.
                if (value != oldValue)
                {
                    this._LegendItemBadgeMode = value;
                    this.OnPropertyUpdated(DomainChart.LegendItemBadgeModePropertyName, oldValue, this.LegendItemBadgeMode);
                }
            }
        }














        #endregion //LegendItemBadgeMode

        #region TrendLinePeriod


        /// <summary>
        /// Gets or sets the default period used to calculate arithmetic and exponential moving average trendlines.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultNumber(7)]
        public int TrendLinePeriod
        {
            get
            {
                return this._TrendLinePeriod;
            }
            set
            {
                // No range check is made. A period of 0 or a negative period is stored and
                // reported exactly like the declared default of 7.
                int oldValue = this.TrendLinePeriod;
                // Integer comparison makes the guard exact. Setting 7 while 7 is stored does
                // nothing, and setting 8 stores and reports 7 as the old value.
                if (value != oldValue)
                {
                    this._TrendLinePeriod = value;
                    this.OnPropertyUpdated(DomainChart.TrendLinePeriodPropertyName, oldValue, this.TrendLinePeriod);
                }
            }
        }



        #endregion //TrendLinePeriod

        #region ToolTipType


        /// <summary>
        /// Gets or sets the tooltip behavior of the data chart. The default is <b>Data</b>.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("data")]
        public ToolTipType ToolTipType
        {
            get
            {
                return this._ToolTipType;
            }
            set
            {
                // The previous tooltip type is read before it is replaced so it can be reported.
                ToolTipType oldValue = this.ToolTipType;
                // Only a change to a different enum value is stored and passed on.
                if (value != oldValue)
                {
                    this._ToolTipType = value;
                    this.OnPropertyUpdated(DomainChart.ToolTipTypePropertyName, oldValue, this.ToolTipType);
                }
            }
        }


        #endregion //ToolTipType

        #region CrosshairsDisplayMode



        /// <summary>
        /// Gets or sets the public mode for the interaction crosshairs.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("auto")]
        public CrosshairsDisplayMode CrosshairsDisplayMode
        {
            get
            {
                return this._CrosshairsDisplayMode;
            }
            set
            {
                // The prior crosshairs display mode is captured for the notification.
                CrosshairsDisplayMode oldValue = this.CrosshairsDisplayMode;
                // Repeated assignments of the same mode are dropped here without storing or
                // notifying.
                if (value != oldValue)
                {
                    this._CrosshairsDisplayMode = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsDisplayModePropertyName, oldValue, this.CrosshairsDisplayMode);
                }
            }
        }


        #endregion //CrosshairsDisplayMode

        #region CrosshairsSnapToData


        /// <summary>
        /// Gets or sets whether the crosshairs should snap to the nearest data-point according to the <see cref="SeriesHighlightingMode"/>.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultBoolean]
        public bool CrosshairsSnapToData
        {
            get
            {
                return this._CrosshairsSnapToData;
            }
            set
            {
                // The old flag is read before the write so the notification carries both states.
                bool oldValue = this.CrosshairsSnapToData;
                // Only a flip of the flag reaches the store and OnPropertyUpdated.
                if (value != oldValue)
                {
                    this._CrosshairsSnapToData = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsSnapToDataPropertyName, oldValue, this.CrosshairsSnapToData);
                }
            }
        }


        #endregion //CrosshairsSnapToData

        #region CrosshairsLineVerticalStroke


        /// <summary>
        /// Gets or sets the brush that is used for the Line that is drawn for the Vertical Crosshair.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        public Brush CrosshairsLineVerticalStroke
        {
            get
            {
                return this._CrosshairsLineVerticalStroke;
            }
            set
            {
                // Null is accepted. Assigning null over an existing brush counts as a change and
                // reports the previous brush as the old value.
                Brush oldValue = this.CrosshairsLineVerticalStroke;
                // Assigning the brush already stored is a no-op, so setting the same brush object
                // repeatedly produces no repeated notifications.
                if (value != oldValue)
                {
                    this._CrosshairsLineVerticalStroke = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsLineVerticalStrokePropertyName, oldValue, this.CrosshairsLineVerticalStroke);
                }
            }
        }


        #endregion //CrosshairsLineVerticalStroke

        #region CrosshairsLineThickness



        /// <summary>
        /// Gets/sets the value for the Crosshair line width.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultNumber(double.NaN)]
        [TreatAsDP]
        public double CrosshairsLineThickness
        {
            get
            {
                return this._CrosshairsLineThickness;
            }
            set
            {
                // No range check is made. Zero, negative and NaN widths are stored as given.
                double oldValue = this.CrosshairsLineThickness;
                // NaN is unequal to itself, so assigning NaN while NaN is already stored still
                // passes this test and reports an update each time.
                if (value != oldValue)
                {
                    this._CrosshairsLineThickness = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsLineThicknessPropertyName, oldValue, this.CrosshairsLineThickness);
                }
            }
        }


        #endregion //CrosshairsLineThickness

        #region CrosshairsLineHorizontalStroke





        /// <summary>
        /// The horizontal crosshair line brush is an independent field. Setting it never alters
        /// CrosshairsLineVerticalStroke, so both lines must be assigned separately to change both.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        public Brush CrosshairsLineHorizontalStroke
        {
            get
            {
                return this._CrosshairsLineHorizontalStroke;
            }
            set
            {
                // The old brush, possibly null, is captured before the replacement.
                Brush oldValue = this.CrosshairsLineHorizontalStroke;
                // An equal value leaves the field and listeners untouched. A different brush, or
                // null over a brush, is stored and reported.
                if (value != oldValue)
                {
                    this._CrosshairsLineHorizontalStroke = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsLineHorizontalStrokePropertyName, oldValue, this.CrosshairsLineHorizontalStroke);
                }
            }
        }


        #endregion //CrosshairsLineHorizontalStroke

        #region CrosshairsAnnotationEnabled


        /// <summary>
        /// Gets/sets the value determining whether the crosshairs annotations are visible or not.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultBoolean(true)]
        public bool CrosshairsAnnotationEnabled
        {
            get
            {
                return this._CrosshairsAnnotationEnabled;
            }
            set
            {
                // The previous visibility flag is read so the notification can report the
                // transition.
                bool oldValue = this.CrosshairsAnnotationEnabled;
                // Only a change from true to false or back is stored and reported.
                if (value != oldValue)
                {
                    this._CrosshairsAnnotationEnabled = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsAnnotationEnabledPropertyName, oldValue, this.CrosshairsAnnotationEnabled);
                }
            }
        }


        #endregion //CrosshairsAnnotationEnabled

        #region CrosshairsAnnotationXAxisBackground






        /// <summary>
        /// The X-axis annotation background is stored separately from the Y-axis one. Assigning
        /// this brush leaves CrosshairsAnnotationYAxisBackground as it was.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        public Brush CrosshairsAnnotationXAxisBackground
        {
            get
            {
                return this._CrosshairsAnnotationXAxisBackground;
            }
            set
            {
                Brush oldValue = this.CrosshairsAnnotationXAxisBackground;
                // Assigning the brush already in place does nothing. Null over a brush is treated
                // as a change.
                if (value != oldValue)
                {
                    this._CrosshairsAnnotationXAxisBackground = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsAnnotationXAxisBackgroundPropertyName, oldValue, this.CrosshairsAnnotationXAxisBackground);
                }
            }
        }


        #endregion //CrosshairsAnnotationXAxisBackground

        #region CrosshairsAnnotationYAxisBackground



        /// <summary>
        /// Y-axis counterpart of the annotation background. It is changed only through this
        /// property, independently of the X-axis brush.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        public Brush CrosshairsAnnotationYAxisBackground
        {
            get
            {
                return this._CrosshairsAnnotationYAxisBackground;
            }
            set
            {
                Brush oldValue = this.CrosshairsAnnotationYAxisBackground;
                // The same guard as the X-axis brush: only a different value is stored and
                // reported.
                if (value != oldValue)
                {
                    this._CrosshairsAnnotationYAxisBackground = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsAnnotationYAxisBackgroundPropertyName, oldValue, this.CrosshairsAnnotationYAxisBackground);
                }
            }
        }


        #endregion //CrosshairsAnnotationYAxisBackground

        #region CrosshairsAnnotationXAxisTextColor






        /// <summary>
        /// The text brush for the X-axis annotation is held apart from its background and from the
        /// Y-axis text brush. Each of the four annotation brushes changes only through its own
        /// property.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        public Brush CrosshairsAnnotationXAxisTextColor
        {
            get
            {
                return this._CrosshairsAnnotationXAxisTextColor;
            }
            set
            {
                Brush oldValue = this.CrosshairsAnnotationXAxisTextColor;
                // The store and notification run only when the incoming brush differs from the
                // stored one.
                if (value != oldValue)
                {
                    this._CrosshairsAnnotationXAxisTextColor = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsAnnotationXAxisTextColorPropertyName, oldValue, this.CrosshairsAnnotationXAxisTextColor);
                }
            }
        }


        #endregion //CrosshairsAnnotationXAxisTextColor

        #region CrosshairsAnnotationYAxisTextColor



        /// <summary>
        /// Y-axis text brush, independent of the X-axis text brush and of both background brushes.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        public Brush CrosshairsAnnotationYAxisTextColor
        {
            get
            {
                return this._CrosshairsAnnotationYAxisTextColor;
            }
            set
            {
                Brush oldValue = this.CrosshairsAnnotationYAxisTextColor;
                // Unchanged values are filtered here, so reassigning the current brush raises no
                // update.
                if (value != oldValue)
                {
                    this._CrosshairsAnnotationYAxisTextColor = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsAnnotationYAxisTextColorPropertyName, oldValue, this.CrosshairsAnnotationYAxisTextColor);
                }
            }
        }


        #endregion //CrosshairsAnnotationYAxisTextColor

        #region CrosshairsAnnotationXAxisPrecision


        /// <summary>
        /// Gets/sets the number of decimal places.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultNumber(-1)]
        public int CrosshairsAnnotationXAxisPrecision
        {
            get
            {
                return this._CrosshairsAnnotationXAxisPrecision;
            }
            set
            {
                // No range check is made. Any int, including negatives such as the declared
                // default of -1, is stored and reported as is.
                int oldValue = this.CrosshairsAnnotationXAxisPrecision;
                // Setting 2 while 2 is stored is a no-op. Setting 3 stores it and reports 2 as the
                // old value.
                if (value != oldValue)
                {
                    this._CrosshairsAnnotationXAxisPrecision = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsAnnotationXAxisPrecisionPropertyName, oldValue, this.CrosshairsAnnotationXAxisPrecision);
                }
            }
        }


        #endregion //CrosshairsAnnotationXAxisPrecision

        #region CrosshairsAnnotationYAxisPrecision


        /// <summary>
        /// Gets/sets the number of decimal places.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultNumber(-1)]
        public int CrosshairsAnnotationYAxisPrecision
        {
            get
            {
                return this._CrosshairsAnnotationYAxisPrecision;
            }
            set
            {
                // Y-axis precision is independent of the X-axis precision and is likewise stored
                // without validation.
                int oldValue = this.CrosshairsAnnotationYAxisPrecision;
                // Only a different number reaches the store and the notification.
                if (value != oldValue)
                {
                    this._CrosshairsAnnotationYAxisPrecision = value;
                    this.OnPropertyUpdated(DomainChart.CrosshairsAnnotationYAxisPrecisionPropertyName, oldValue, this.CrosshairsAnnotationYAxisPrecision);
                }
            }
        }


        #endregion //CrosshairsAnnotationYAxisPrecision

        #region ShouldAvoidAxisAnnotationCollisions


        /// <summary>
        /// Gets or sets a value indicating whether to avoid axis annotation collisions.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultBoolean]
        public bool ShouldAvoidAxisAnnotationCollisions
        {
            get
            {
                return this._ShouldAvoidAxisAnnotationCollisions;
            }
            set
            {
                // The previous flag is captured so the update can report both states.
                bool oldValue = this.ShouldAvoidAxisAnnotationCollisions;
                // A repeated assignment of the current flag is ignored without notification.
                if (value != oldValue)
                {
                    this._ShouldAvoidAxisAnnotationCollisions = value;
                    this.OnPropertyUpdated(DomainChart.ShouldAvoidAxisAnnotationCollisionsPropertyName, oldValue, this.ShouldAvoidAxisAnnotationCollisions);
                }
            }
        }


        #endregion //ShouldAvoidAxisAnnotationCollisions

        #region ShouldPanOnMaximumZoom



        /// <summary>
        /// Gets or sets a value indicating whether to pan the plot area when at maximum zoom.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultBoolean(true)]
        public bool ShouldPanOnMaximumZoom
        {
            get
            {
                return this._ShouldPanOnMaximumZoom;
            }
            set
            {
                // This setter reads and writes the field directly instead of going through the
                // getter. The getter adds no logic, so the result is the same.
                bool oldValue = this._ShouldPanOnMaximumZoom;
                // Only a real flip of the flag is stored and reported.
                if (value != oldValue)
                {
                    this._ShouldPanOnMaximumZoom = value;
                    this.OnPropertyUpdated(DomainChart.ShouldPanOnMaximumZoomPropertyName, oldValue, this._ShouldPanOnMaximumZoom);
                }
            }
        }


        #endregion //ShouldPanOnMaximumZoom



        #region FinalValueAnnotationsVisible

        /// <summary>
        /// Gets or sets whether the final value annotations of all annotated series are visible.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultBoolean(false)]
        public bool FinalValueAnnotationsVisible
        {

            get
            {
                return this._FinalValueAnnotationsVisible;
            }

            set
            {

                // The old visibility is captured from the getter before the write.
                bool oldValue = this.FinalValueAnnotationsVisible;
                // Equal values skip both the store and OnPropertyUpdated.
                if (value != oldValue)
                {
                    this._FinalValueAnnotationsVisible = value;
                    this.OnPropertyUpdated(DomainChart.FinalValueAnnotationsVisiblePropertyName, oldValue, this.FinalValueAnnotationsVisible);
                }
            }
        }


        #endregion //FinalValueAnnotationsVisible

        #region FinalValueAnnotationsBackground






        /// <summary>
        /// Gets or sets the background of the Final Value Annotations shared by all connected legends.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        public Brush FinalValueAnnotationsBackground
        {

            get
            {
                return this._FinalValueAnnotationsBackground;
            }

            set
            {

                // The background brush may be null. Replacing a brush with null counts as a change
                // and is reported.
                Brush oldValue = this.FinalValueAnnotationsBackground;
                // Reassigning the brush already stored does not notify.
                if (value != oldValue)
                {
                    this._FinalValueAnnotationsBackground = value;
                    this.OnPropertyUpdated(DomainChart.FinalValueAnnotationsBackgroundPropertyName, oldValue, this.FinalValueAnnotationsBackground);
                }
            }
        }


        #endregion //FinalValueAnnotationsBackground

        #region FinalValueAnnotationsTextColor



        /// <summary>
        /// Gets or sets the color of the text of the Final Value Annotations shared by all connected legends.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        public Brush FinalValueAnnotationsTextColor
        {

            get
            {
                return this._FinalValueAnnotationsTextColor;
            }

            set
            {

                // The previous text brush is captured before it is replaced.
                Brush oldValue = this.FinalValueAnnotationsTextColor;
                // Only a differing brush is stored and passed to OnPropertyUpdated.
                if (value != oldValue)
                {

                    this._FinalValueAnnotationsTextColor = value;
                    this.OnPropertyUpdated(DomainChart.FinalValueAnnotationsTextColorPropertyName, oldValue, this.FinalValueAnnotationsTextColor);
                }
            }
        }


        #endregion //FinalValueAnnotationsTextColor

        #region FinalValueAnnotationsPrecision


        /// <summary>
        /// Gets or sets the precision of the Final Value Annotations shared by all connected legends.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultNumber(-1)]
        public int FinalValueAnnotationsPrecision
        {
            get
            {
                return this._FinalValueAnnotationsPrecision;
            }
            set
            {

                // No range check is made. Negative values such as the declared default of -1 are
                // stored as given.
                int oldValue = this.FinalValueAnnotationsPrecision;

                // An integer compare makes this exact, so only a different precision is stored and
                // reported.
                if (value != oldValue)
                {
                    this._FinalValueAnnotationsPrecision = value;
                    this.OnPropertyUpdated(DomainChart.FinalValueAnnotationsPrecisionPropertyName, oldValue, this.FinalValueAnnotationsPrecision);
                }
            }
        }


        #endregion //FinalValueAnnotationsPrecision

        #region AutoCalloutsVisible

        /// <summary>
        /// Gets or sets a value determining whether callouts are automatically added to points.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultBoolean]
        public bool AutoCalloutsVisible
        {
            get
            {
                return this._autoCalloutsVisible;
            }
            set
            {
                // AutoCalloutsVisible and CalloutsVisible are separate fields. Changing this flag
                // never changes the other one.
                bool oldValue = this.AutoCalloutsVisible;
                // Only a flip of the flag is stored and reported.
                if (value != oldValue)
                {
                    this._autoCalloutsVisible = value;
                    this.OnPropertyUpdated(DomainChart.AutoCalloutsVisiblePropertyName, oldValue, this.AutoCalloutsVisible);
                }
            }
        }
        #endregion //AutoCalloutsVisible
        #region CalloutsVisible

        /// <summary>
        /// Gets or sets a value determining whether all callouts are visible.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultBoolean]
        public bool CalloutsVisible
        {
            get
            {
                return this._CalloutsVisible;
            }
            set
            {
                // The previous value is read before the overwrite so it can be reported.
                bool oldValue = this.CalloutsVisible;
                // A repeated assignment of the same flag does nothing.
                if (value != oldValue)
                {
                    this._CalloutsVisible = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsVisiblePropertyName, oldValue, this.CalloutsVisible);
                }
            }
        }
        #endregion

        #region CalloutStyleUpdatingEventEnabled


        /// <summary>
        /// Gets or sets a value determining whether style the Callout Elements from the build-in events - CalloutStyleUpdating.
        /// </summary>
        public bool CalloutStyleUpdatingEventEnabled
        {
            get
            {
                return this._CalloutStyleUpdatingEventEnabled;
            }
            set
            {
                // The old flag is captured before any write.
                bool oldValue = this.CalloutStyleUpdatingEventEnabled;

                // The setter only stores and reports the flag. Whatever it enables depends on code
                // that reads it, so toggling it has no effect inside this class beyond the
                // notification.
                if (value != oldValue)
                {
                    this._CalloutStyleUpdatingEventEnabled = value;
                    this.OnPropertyUpdated(DomainChart.CalloutStyleUpdatingEventEnabledPropertyName, oldValue, this.CalloutStyleUpdatingEventEnabled);
                }
            }
        }


        #endregion //CalloutStyleUpdatingEventEnabled


        #region UseValueForAutoCalloutLabels




        /// <summary>
        /// Gets or sets value indicating whether the automatic callout labels are filled with y-value labels.
        /// </summary>
        public bool UseValueForAutoCalloutLabels
        {
            get
            {
                return this._UseValueForAutoCalloutLabels;
            }
            set
            {
                // The previous flag is captured for the notification.
                bool oldValue = this.UseValueForAutoCalloutLabels;

                // Only a change between true and false is stored and reported.
                if (value != oldValue)
                {
                    this._UseValueForAutoCalloutLabels = value;
                    this.OnPropertyUpdated(DomainChart.UseValueForAutoCalloutLabelsPropertyName, oldValue, this.UseValueForAutoCalloutLabels);
                }
            }
        }

        #endregion //UseValueForAutoCalloutLabels

        #region CalloutCollisionMode


        /// <summary>
        /// Gets or sets how the data chart will avoid collisions between callouts in <see cref="DataChart"/>
        /// </summary>
        public CalloutCollisionMode CalloutCollisionMode
        {
            get
            {
                return this._CalloutCollisionMode;
            }
            set
            {

                // The old collision mode is read before replacement so both values reach
                // OnPropertyUpdated.
                CalloutCollisionMode oldValue = this.CalloutCollisionMode;
                // Enum comparison by value filters out reassignments of the current mode.
                if (value != oldValue)
                {
                    this._CalloutCollisionMode = value;
                    this.OnPropertyUpdated(DomainChart.CalloutCollisionModePropertyName, oldValue, this.CalloutCollisionMode);
                }

            }
        }


        #endregion //CalloutCollisionMode

        #region CalloutsUseItemColorForFill


        /// <summary>
        /// Gets or sets a value determining whether the callout background fill is the same as the related series item fill
        /// </summary>
        public bool CalloutsUseItemColorForFill
        {
            get
            {
                return this._CalloutsUseItemColorForFill;
            }
            set
            {
                // The fill flag is independent of CalloutsUseItemColorForOutline. Each flag
                // changes only through its own setter.
                bool oldValue = this.CalloutsUseItemColorForFill;
                // Only a flip of the flag reaches the store and the notification.
                if (value != oldValue)
                {
                    this._CalloutsUseItemColorForFill = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsUseItemColorForFillPropertyName, oldValue, this.CalloutsUseItemColorForFill);
                }
            }
        }


        #endregion //CalloutsUseItemColorForFill

        #region CalloutsUseItemColorForOutline


        /// <summary>
        /// Gets or sets a value determining whether the callout background outline is the same as the 
        /// related series item fill
        /// </summary>
        public bool CalloutsUseItemColorForOutline
        {
            get
            {
                return this._CalloutsUseItemColorForOutline;
            }
            set
            {
                // The outline flag is kept separate from the fill flag, so enabling one leaves the
                // other as it was.
                bool oldValue = this.CalloutsUseItemColorForOutline;
                // An equal value skips the store and the notification.
                if (value != oldValue)
                {
                    this._CalloutsUseItemColorForOutline = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsUseItemColorForOutlinePropertyName, oldValue, this.CalloutsUseItemColorForOutline);
                }
            }
        }


        #endregion //CalloutsUseItemColorForOutline

        #region CalloutsUseAutoContrastingLabelColors


        /// <summary>
        /// Gets or sets a value indicating whether the automatically generated callout labels should use contrasting text
        /// </summary>
        public bool CalloutsUseAutoContrastingLabelColors
        {
            get
            {
                return this._CalloutsUseAutoContrastingLabelColors;
            }
            set
            {
                // The previous flag is captured before the write.
                bool oldValue = this.CalloutsUseAutoContrastingLabelColors;
                // Only a real change is stored and reported.
                if (value != oldValue)
                {
                    this._CalloutsUseAutoContrastingLabelColors = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsUseAutoContrastingLabelColorsPropertyName, oldValue, this.CalloutsUseAutoContrastingLabelColors);
                }
            }
        }


        #endregion //CalloutsUseAutoContrastingLabelColors

        #region CalloutsStrokeThickness


        /// <summary>
        /// Gets or sets the value the data chart will use to control the callout border thickness
        /// </summary>
        public double CalloutsStrokeThickness
        {
            get
            {
                return this._CalloutsStrokeThickness;
            }
            set
            {
                // No range check is made. Zero, negative and NaN thicknesses are stored as given.
                double oldValue = this.CalloutsStrokeThickness;
                // NaN never equals itself, so assigning NaN when NaN is already stored passes this
                // test and reports an update each time.
                if (value != oldValue)
                {
                    this._CalloutsStrokeThickness = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsStrokeThicknessPropertyName, oldValue, this.CalloutsStrokeThickness);
                }
            }
        }


        #endregion //CalloutsStrokeThickness

        #region CalloutsBackground


        /// <summary>
        /// Gets or sets the brush that is used to draw the background of the callout.
        /// </summary>
        public Brush CalloutsBackground
        {
            get
            {
                return this._CalloutsBackground;
            }
            set
            {
                Brush oldValue = this.CalloutsBackground;
                // The operands appear in the opposite order from the neighbouring setters. An
                // inequality test gives the same answer either way, so behaviour matches theirs.
                if (oldValue != value)
                {
                    this._CalloutsBackground = value;
                    // Null is accepted and reported like any other brush.
                    this.OnPropertyUpdated(DomainChart.CalloutsBackgroundPropertyName, oldValue, this.CalloutsBackground);
                }
            }
        }


        #endregion //CalloutsBackground

        #region CalloutsAutoLabelPrecision


        /// <summary>
        /// Gets or sets the autogenerated callout labels precision.
        /// </summary>
        public int CalloutsAutoLabelPrecision
        {
            get
            {
                return this._CalloutsAutoLabelPrecision;
            }
            set
            {
                // No range check is made. Negative precisions are stored and reported unchanged.
                int oldValue = this.CalloutsAutoLabelPrecision;
                // Setting the stored precision again does nothing. Any other int replaces it.
                if (value != oldValue)
                {
                    this._CalloutsAutoLabelPrecision = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsAutoLabelPrecisionPropertyName, oldValue, this.CalloutsAutoLabelPrecision);
                }
            }
        }


        #endregion //CalloutsAutoLabelPrecision

        #region CalloutsItemsSource

        /// <summary>
        /// Gets or sets the callout values which will be displayed in the data chart.
        /// </summary>
        [TSSuppressWidgetMember]
        [DontObfuscate]
        [JsonAPIIncludeMember]
        [JsonAPITreatAsRef]
        [TSWidgetMemberName("calloutsDataSource")]
        [WFWidgetMemberName("CalloutsDataSource")]
        public System.Collections.IEnumerable CalloutsItemsSource
        {
            get
            {
                return this._CalloutsItemsSource;
            }
            set
            {
                // The old source is captured before the overwrite so the notification can report
                // which sequence was replaced.
                System.Collections.IEnumerable oldValue = this.CalloutsItemsSource;
                // With interface-typed operands, != is a reference comparison. Assigning the same
                // List again after adding items to it skips the notification, while assigning a
                // different List holding identical items counts as a change.
                if (value != oldValue)
                {
                    // Only the reference is stored. The sequence is neither copied nor enumerated
                    // here, so later in-place changes to it are visible through the property
                    // without any notification.
                    this._CalloutsItemsSource = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsItemsSourcePropertyName, oldValue, this.CalloutsItemsSource);
                }
            }
        }


        #endregion

        #region CalloutsAllowedPositions

        /// <summary>
        /// Gets or sets a collection of values representing the order of preferrence with which the chart will select positions for callouts.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WFSuppressWidgetMember]
        [JsonAPITreatAsCollection]

        public CalloutPlacementPositionsCollection CalloutsAllowedPositions
        {
            get
            {
                return this._CalloutsAllowedPositions;
            }
            set
            {
                // The positions collection is held by reference. Reordering or editing the current
                // collection in place does not run this setter and produces no notification here.
                CalloutPlacementPositionsCollection oldValue = this.CalloutsAllowedPositions;
                // Only assigning a different collection instance, or null over an existing one,
                // stores and reports a change.
                if (value != oldValue)
                {
                    this._CalloutsAllowedPositions = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsAllowedPositionsPropertyName, oldValue, this.CalloutsAllowedPositions);
                }
            }
        }


        #endregion

        #region CalloutsXMemberPath


        /// <summary>
        /// Gets or sets the property path expression that the XAxis will use to detect X-values of Callout Element.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.ModifiesAndQueryArgs)]
        public string CalloutsXMemberPath
        {
            get
            {
                return this._CalloutsXMemberPath;
            }

            set
            {
                // The old path string is captured before it is replaced.
                string oldValue = this.CalloutsXMemberPath;

                // String != compares contents ordinally. An equal path built elsewhere skips the
                // update, "Price" and "price" count as different, and null and an empty string
                // count as different.
                if (value != oldValue)
                {
                    // The path is stored without checking that it is non-empty or names an
                    // existing member.
                    this._CalloutsXMemberPath = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsXMemberPathPropertyName, oldValue, this.CalloutsXMemberPath);
                }
            }
        }


        #endregion

        #region CalloutsYMemberPath


        /// <summary>
        /// Gets or sets the property path expression that the YAxis will use to detect Y-values of Callout Element.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.ModifiesAndQueryArgs)]
        public string CalloutsYMemberPath
        {
            get
            {
                return this._CalloutsYMemberPath;
            }
            set
            {
                // The previous Y path is captured for the notification.
                string oldValue = this.CalloutsYMemberPath;

                // The same ordinal content comparison as the X path applies, so only a textually
                // different path, or a switch between null and text, is reported.
                if (value != oldValue)
                {
                    this._CalloutsYMemberPath = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsYMemberPathPropertyName, oldValue, this.CalloutsYMemberPath);
                }
            }
        }


        #endregion

        #region CalloutsLabelMemberPath


        /// <summary>
        /// Gets or sets the property path expression used to bind the callout value label text for each callout object.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.ModifiesAndQueryArgs)]
        public string CalloutsLabelMemberPath
        {
            get
            {
                return this._CalloutsLabelMemberPath;
            }
            set
            {
                // The old label path is captured before any write.
                string oldValue = this.CalloutsLabelMemberPath;

                // Content comparison on strings means that reassigning an equal path is a no-op.
                if (value != oldValue)
                {
                    // No validation is done. Null, empty or unknown member names are stored as
                    // given.
                    this._CalloutsLabelMemberPath = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsLabelMemberPathPropertyName, oldValue, this.CalloutsLabelMemberPath);
                }
            }
        }


        #endregion

        #region CalloutsContentMemberPath


        /// <summary>
        /// Gets or sets the property path expression used to bind callout display label text for each callout object.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.ModifiesAndQueryArgs)]
        public string CalloutsContentMemberPath
        {
            get
            {
                return this._CalloutsContentMemberPath;
            }
            set
            {
                // The previous content path is captured so both values can be reported.
                string oldValue = this.CalloutsContentMemberPath;
                // Only a textually different path, or a switch between null and text, reaches the
                // store and OnPropertyUpdated.
                if (value != oldValue)
                {
                    this._CalloutsContentMemberPath = value;
                    this.OnPropertyUpdated(DomainChart.CalloutsContentMemberPathPropertyName, oldValue, this.CalloutsContentMemberPath);
                }
            }
        }


        #endregion











        #region ValueLines
        /// <summary>
        /// Gets a collection that contains the value axes that the chart will display.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WFSuppressWidgetMember]
        [JsonAPITreatAsCollection]
        public ValueModeCollection ValueLines
        {
            // Returns the stored collection itself, so callers that modify it in place change the
            // chart's value lines without passing through the setter.
            get { return this._ValueLines; }
            set
            {
                // The current collection reference is captured before it is replaced.
                ValueModeCollection old = this._ValueLines;

                // Only a different collection instance, or null over an existing one, is stored
                // and reported.
                if (value != old)
                {
                    this._ValueLines = value;
                    this.OnPropertyUpdated(DomainChart.ValueLinesPropertyName, old, this._ValueLines);
                }
            }
        }
        #endregion //ValueLines
        #region ValueLinesBrushes
        /// <summary>
        /// Gets or sets the collection of brushes to use with value lines.
        /// </summary>
        [WFSuppressWidgetMember]
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        public Infragistics.Reveal.BrushCollection ValueLinesBrushes
        {
            get
            {
                return this._ValueLinesBrushes;
            }
            set
            {
                // The brush collection is held by reference. In-place edits to it bypass this
                // setter.
                Infragistics.Reveal.BrushCollection old = this._ValueLinesBrushes;
                // Reassigning the collection already stored is ignored.
                if (value != old)
                {
                    this._ValueLinesBrushes = value;
                    this.OnPropertyUpdated(DomainChart.ValueLinesBrushesPropertyName, old, this._ValueLinesBrushes);
                }
            }
        }
        #endregion //ValueLinesBrushes
        #region ValueLinesThickness
        /// <summary>
        /// Gets or sets the default thickness of the value lines.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true)]
        [WidgetDefaultNumber(double.NaN)]
        [TreatAsDP]
        public double ValueLinesThickness
        {
            get
            {
                return _ValueLinesThickness;
            }
            set
            {
                // The field is read directly because the getter adds no logic.
                double old = _ValueLinesThickness;

                // NaN is unequal to itself, so assigning NaN while NaN is stored passes this test
                // and reports an update each time. Other equal numbers are filtered out.
                if (value != old)
                {
                    this._ValueLinesThickness = value;
                    this.OnPropertyUpdated(DomainChart.ValueLinesThicknessPropertyName, old, this._ValueLinesThickness);
                }
            }
        }
        #endregion

        #region HorizontalViewScrollbarMode


        /// <summary>
        /// Gets or sets a value indicating the visibility and behavior of the horizontal view scrollbar.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("none")]
        public SeriesViewerScrollbarMode HorizontalViewScrollbarMode
        {
            get
            {
                return _HorizontalViewScrollbarMode;
            }
            set
            {
                // The current mode is captured before the unconditional write that follows.
                SeriesViewerScrollbarMode old = _HorizontalViewScrollbarMode;

                // The scrollbar setters store first and compare afterwards. Because the old value
                // is already in a local, the result matches the compare-first setters above.
                _HorizontalViewScrollbarMode = value;
                // The comparison is against the value just stored, so it reports only when the
                // assigned mode differs from the previous one.
                if (old != _HorizontalViewScrollbarMode)
                {
                    OnPropertyUpdated(DomainChart.HorizontalViewScrollbarModePropertyName, old, _HorizontalViewScrollbarMode);
                }
            }
        }


        #endregion

        #region VerticalViewScrollbarMode


        /// <summary>
        /// Gets or sets a value indicating the visibility and behavior of the vertical view scrollbar.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        [WidgetDefaultString("none")]
        public SeriesViewerScrollbarMode VerticalViewScrollbarMode
        {
            get
            {
                return _VerticalViewScrollbarMode;
            }
            set
            {
                // The vertical mode is kept in its own field. Setting it leaves the horizontal
                // scrollbar mode untouched.
                SeriesViewerScrollbarMode old = _VerticalViewScrollbarMode;

                _VerticalViewScrollbarMode = value;
                if (old != _VerticalViewScrollbarMode)
                {
                    // The unqualified constant resolves to the same DomainChart name constant that
                    // the horizontal setter qualifies explicitly.
                    OnPropertyUpdated(VerticalViewScrollbarModePropertyName, old, _VerticalViewScrollbarMode);
                }
            }
        }


        #endregion

        #region HorizontalViewScrollbarPosition


        /// <summary>
        /// Gets or sets a value indicating the position of the horizontal view scrollbar.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        public SeriesViewerHorizontalScrollbarPosition HorizontalViewScrollbarPosition
        {
            get
            {
                return _HorizontalViewScrollbarPosition;
            }
            set
            {
                // The previous position is captured before the overwrite.
                SeriesViewerHorizontalScrollbarPosition old = _HorizontalViewScrollbarPosition;

                // The field is written on every call. A notification follows only when the value
                // actually changed.
                _HorizontalViewScrollbarPosition = value;
                if (old != _HorizontalViewScrollbarPosition)
                {
                    OnPropertyUpdated(HorizontalViewScrollbarPositionPropertyName, old, _HorizontalViewScrollbarPosition);
                }
            }
        }


        #endregion

        #region VerticalViewScrollbarPosition


        /// <summary>
        /// Gets or sets a value indicating the position of the Vertical view scrollbar.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        public SeriesViewerVerticalScrollbarPosition VerticalViewScrollbarPosition
        {
            get
            {
                return _VerticalViewScrollbarPosition;
            }
            set
            {
                // The vertical position is independent of the horizontal one and is changed only
                // through this property.
                SeriesViewerVerticalScrollbarPosition old = _VerticalViewScrollbarPosition;

                _VerticalViewScrollbarPosition = value;
                // An unchanged position is stored again but not reported.
                if (old != _VerticalViewScrollbarPosition)
                {
                    OnPropertyUpdated(VerticalViewScrollbarPositionPropertyName, old, _VerticalViewScrollbarPosition);
                }
            }
        }


        #endregion

        #region HorizontalViewScrollbarFill


        /// <summary>
        /// Gets or sets the brush that is used to fill the scrollbar.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false)]
        public Brush HorizontalViewScrollbarFill
        {
            get
            {
                return _HorizontalViewScrollbarFill;
            }
            set
            {
                // The old fill brush, possibly null, is captured before the write.
                Brush old = _HorizontalViewScrollbarFill;

                // The store happens on every call. A null brush is accepted.
                _HorizontalViewScrollbarFill = value;
                // Assigning the brush already in place stores it again but raises no update.
                if (old != _HorizontalViewScrollbarFill)
                {
                    OnPropertyUpdated(HorizontalViewScrollbarFillPropertyName, old, _HorizontalViewScrollbarFill);
                }
            }
        }


        #endregion

        #region HorizontalViewScrollbarOutline


        /// <summary>
        /// Gets or sets the Brush that is used to stroke the scrollbar.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = false)]
        public Brush HorizontalViewScrollbarOutline
        {
            get
            {
                return _HorizontalViewScrollbarOutline;
            }
            set
            {
                // The outline brush is held separately from the fill, so changing one never
                // affects the other.
                Brush old = _HorizontalViewScrollbarOutline;

                _HorizontalViewScrollbarOutline = value;
                // Only a differing outline brush is reported.
                if (old != _HorizontalViewScrollbarOutline)
                {
                    OnPropertyUpdated(HorizontalViewScrollbarOutlinePropertyName, old, _HorizontalViewScrollbarOutline);
                }
            }
        }


        #endregion

        #region HorizontalViewScrollbarStrokeThickness


        /// <summary>
        /// Gets or sets the thickness of the stroke that is used when drawing the scrollbar.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        public double HorizontalViewScrollbarStrokeThickness
        {
            get
            {
                return _HorizontalViewScrollbarStrokeThickness;
            }
            set
            {
                // The previous stroke thickness is captured before the store.
                double old = _HorizontalViewScrollbarStrokeThickness;

                // No range check is made. Negative or NaN thicknesses are stored as given.
                _HorizontalViewScrollbarStrokeThickness = value;
                // NaN is unequal to itself, so storing NaN over NaN still reports an update. Other
                // repeated values do not.
                if (old != _HorizontalViewScrollbarStrokeThickness)
                {
                    OnPropertyUpdated(HorizontalViewScrollbarStrokeThicknessPropertyName, old, _HorizontalViewScrollbarStrokeThickness);
                }
            }
        }


        #endregion

        #region HorizontalViewScrollbarMaxOpacity


        /// <summary>
        /// Gets or Sets the maximum opacity of the scrollbar.
        /// </summary>
        [WidgetMember(HasInvalidateMethod = true, BehaviorInvokeKind = WidgetFunctionBehavior.Modifies)]
        public double HorizontalViewScrollbarMaxOpacity
        {
            get
            {
                return _HorizontalViewScrollbarMaxOpacity;
            }
            set
            {
                // The old opacity is captured before the store.
                double old = _HorizontalViewScrollbarMaxOpacity;

                // Nothing clamps the value to a 0 to 1 range. For example, 1.5 or -0.2 is stored
                // exactly as given.
                _HorizontalViewScrollbarMaxOpacity = value;
                // Only a different number is reported. Reassigning 0.8 while 0.8 is stored raises
                // nothing.
                if (old != _HorizontalViewScrollbarMaxOpacity)
                {
                    OnPropertyUpdated(HorizontalViewScrollbarMaxOpacityPropertyName, old, _HorizontalViewScrollbarMaxOpacity);
                }
            }
        }


        #endregion
    }
}
