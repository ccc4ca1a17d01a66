/*
 * Declares the chart control's dependency properties and forwards each writable one onto the
 * object exposed by the control's Implementation property. Each writable property is registered
 * with a type, a default and a change callback. The callback casts the changed object to
 * XamDomainChart and passes SetInnerProperty three things: the new value, a lambda that casts the
 * value and assigns it to the matching member of Implementation, and a property name. Read-only
 * properties are registered through a key and have no callback, so nothing flows from them into
 * Implementation. The font family, size, style and weight properties of each data-tooltip text
 * part are merged by FontUtil into one text-style member. A static constructor sets the default
 * style key for the control.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Effects;

using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.Reveal.Controls.Toolbar;

namespace Infragistics.Reveal.Controls.Charts
{
	public abstract partial class XamDomainChart : Control, INotifyPropertyChanged, IToolbarTarget, IWidgetExternalObject
	{
		#region Statics

		#region Properties


		#region ActualBrushesProperty

		/// <summary>
		/// Identifies the ActualBrushes read-only dependency property.
		/// </summary>
		public static readonly DependencyPropertyKey ActualBrushesPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
					"ActualBrushes",
			typeof(BrushCollection),
			typeof(XamDomainChart), 
			null
		);

		/// <summary>
		/// Identifies the ActualBrushes dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualBrushesProperty = ActualBrushesPropertyKey.DependencyProperty;

		#endregion // ActualBrushesProperty

		#region ActualHighlightedItemsSourceProperty

		/// <summary>
		/// Identifies the ActualHighlightedItemsSource read-only dependency property.
		/// </summary>
		public static readonly DependencyPropertyKey ActualHighlightedItemsSourcePropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
					"ActualHighlightedItemsSource",
			typeof(object),
			typeof(XamDomainChart), 
			null
		);

		/// <summary>
		/// Identifies the ActualHighlightedItemsSource dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualHighlightedItemsSourceProperty = ActualHighlightedItemsSourcePropertyKey.DependencyProperty;

		#endregion // ActualHighlightedItemsSourceProperty

		#region ActualItemsSourceProperty

		/// <summary>
		/// Identifies the ActualItemsSource read-only dependency property.
		/// </summary>
		public static readonly DependencyPropertyKey ActualItemsSourcePropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
					"ActualItemsSource",
			typeof(object),
			typeof(XamDomainChart), 
			null
		);

		/// <summary>
		/// Identifies the ActualItemsSource dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemsSourceProperty = ActualItemsSourcePropertyKey.DependencyProperty;

		#endregion // ActualItemsSourceProperty

		#region ActualOutlinesProperty

		/// <summary>
		/// Identifies the ActualOutlines dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualOutlinesProperty = DependencyPropertyUtilities.Register(
					"ActualOutlines",
			typeof(BrushCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The callback is the only link between this property and the inner chart. WPF
				// raises it when the effective value changes, not for the registered default. The
				// default null therefore stays on this side until something assigns a
				// BrushCollection, and the lambda then sets the same collection object on
				// Implementation.ActualOutlines.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ActualOutlines = (BrushCollection)v, "ActualOutlines");
			}
		);

		#endregion // ActualOutlinesProperty

		#region AlignsGridLinesToPixelsProperty

		/// <summary>
		/// Identifies the AlignsGridLinesToPixels dependency property.
		/// </summary>
		public static readonly DependencyProperty AlignsGridLinesToPixelsProperty = DependencyPropertyUtilities.Register(
					"AlignsGridLinesToPixels",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The boolean is unboxed inside the lambda, which works because the property is
				// registered as typeof(bool). A change from the default false to true runs this
				// line once with e.NewValue holding true. SetInnerProperty also receives
				// "AlignsGridLinesToPixels" as the name to report.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.AlignsGridLinesToPixels = (bool)v, "AlignsGridLinesToPixels");
			}
		);

		#endregion // AlignsGridLinesToPixelsProperty

		#region AnimateSeriesWhenAxisRangeChangesProperty

		/// <summary>
		/// Identifies the AnimateSeriesWhenAxisRangeChanges dependency property.
		/// </summary>
		public static readonly DependencyProperty AnimateSeriesWhenAxisRangeChangesProperty = DependencyPropertyUtilities.Register(
					"AnimateSeriesWhenAxisRangeChanges",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// This property is forwarded only when its value changes; leaving it at false
				// never runs the lambda. Implementation therefore has to start with the same
				// default of its own, or the two sides disagree until the property is first set.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.AnimateSeriesWhenAxisRangeChanges = (bool)v, "AnimateSeriesWhenAxisRangeChanges");
			}
		);

		#endregion // AnimateSeriesWhenAxisRangeChangesProperty

		#region AreaFillOpacityProperty

		/// <summary>
		/// Identifies the AreaFillOpacity dependency property.
		/// </summary>
		public static readonly DependencyProperty AreaFillOpacityProperty = DependencyPropertyUtilities.Register(
					"AreaFillOpacity",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default is double.NaN. Because NaN never compares equal to itself, it is a
				// usable "no value set" marker. Assigning 0.5 runs this callback, and the lambda
				// unboxes 0.5 and writes it to Implementation.AreaFillOpacity.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.AreaFillOpacity = (double)v, "AreaFillOpacity");
			}
		);

		#endregion // AreaFillOpacityProperty

		#region AutoCalloutsVisibleProperty

		/// <summary>
		/// Identifies the AutoCalloutsVisible dependency property.
		/// </summary>
		public static readonly DependencyProperty AutoCalloutsVisibleProperty = DependencyPropertyUtilities.Register(
					"AutoCalloutsVisible",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Both the outer default and the value passed on are plain booleans. The
				// "AutoCalloutsVisible" string handed to SetInnerProperty matches the member the
				// lambda writes, which keeps any name-based handling in SetInnerProperty lined up
				// with the assignment.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.AutoCalloutsVisible = (bool)v, "AutoCalloutsVisible");
			}
		);

		#endregion // AutoCalloutsVisibleProperty

		#region BrushesProperty

		/// <summary>
		/// Identifies the Brushes dependency property.
		/// </summary>
		public static readonly DependencyProperty BrushesProperty = DependencyPropertyUtilities.Register(
					"Brushes",
			typeof(BrushCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// A BrushCollection is a reference type, so assigning null after a collection has
				// been set is a real change. The callback then runs and the lambda writes null to
				// Implementation.Brushes. The cast of a null reference does not throw.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.Brushes = (BrushCollection)v, "Brushes");
			}
		);

		#endregion // BrushesProperty

		#region CalloutCollisionModeProperty

		/// <summary>
		/// Identifies the CalloutCollisionMode dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutCollisionModeProperty = DependencyPropertyUtilities.Register(
					"CalloutCollisionMode",
			typeof(CalloutCollisionMode),
			typeof(XamDomainChart), 
			CalloutCollisionMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The enum arrives boxed in e.NewValue and is unboxed to CalloutCollisionMode
				// inside the lambda. The default Auto is not pushed through here, because WPF does
				// not raise change callbacks for the registered default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutCollisionMode = (CalloutCollisionMode)v, "CalloutCollisionMode");
			}
		);

		#endregion // CalloutCollisionModeProperty

		#region CalloutsAllowedPositionsProperty

		/// <summary>
		/// Identifies the CalloutsAllowedPositions dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsAllowedPositionsProperty = DependencyPropertyUtilities.Register(
					"CalloutsAllowedPositions",
			typeof(CalloutPlacementPositionsCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The lambda stores the collection reference itself, not a copy. Later edits made
				// to that collection object are therefore seen through
				// Implementation.CalloutsAllowedPositions without this callback running again,
				// because the property value itself has not changed.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsAllowedPositions = (CalloutPlacementPositionsCollection)v, "CalloutsAllowedPositions");
			}
		);

		#endregion // CalloutsAllowedPositionsProperty

		#region CalloutsAutoLabelPrecisionProperty

		/// <summary>
		/// Identifies the CalloutsAutoLabelPrecision dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsAutoLabelPrecisionProperty = DependencyPropertyUtilities.Register(
					"CalloutsAutoLabelPrecision",
			typeof(int),
			typeof(XamDomainChart), 
			-1,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default -1 sits outside any ordinary count of decimal places, which
				// separates it from a real precision such as 2. Setting 2 makes the lambda unbox 2
				// and assign it to Implementation.CalloutsAutoLabelPrecision.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsAutoLabelPrecision = (int)v, "CalloutsAutoLabelPrecision");
			}
		);

		#endregion // CalloutsAutoLabelPrecisionProperty

		#region CalloutsBackgroundProperty

		/// <summary>
		/// Identifies the CalloutsBackground dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsBackgroundProperty = DependencyPropertyUtilities.Register(
					"CalloutsBackground",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// A Brush value is passed through unchanged. Replacing one brush with another
				// raises this callback. Mutating the existing brush's color in place is not a
				// change of the dependency property value, so it does not raise the callback.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsBackground = (Brush)v, "CalloutsBackground");
			}
		);

		#endregion // CalloutsBackgroundProperty

		#region CalloutsContentMemberPathProperty

		/// <summary>
		/// Identifies the CalloutsContentMemberPath dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsContentMemberPathProperty = DependencyPropertyUtilities.Register(
					"CalloutsContentMemberPath",
			typeof(string),
			typeof(XamDomainChart), 
			"CalloutContent",
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default member path is the string "CalloutContent", used until a different
				// path is assigned. Changing it to another string runs the lambda, which casts to
				// string and writes the new path onto the inner chart.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsContentMemberPath = (string)v, "CalloutsContentMemberPath");
			}
		);

		#endregion // CalloutsContentMemberPathProperty

		#region CalloutsItemsSourceProperty

		/// <summary>
		/// Identifies the CalloutsItemsSource dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsItemsSourceProperty = DependencyPropertyUtilities.Register(
					"CalloutsItemsSource",
			typeof(IEnumerable),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Any IEnumerable is accepted, since the registered type is the interface. The
				// lambda casts to IEnumerable, which succeeds for lists, arrays and similar
				// sources. The reference itself goes to Implementation.CalloutsItemsSource.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsItemsSource = (IEnumerable)v, "CalloutsItemsSource");
			}
		);

		#endregion // CalloutsItemsSourceProperty

		#region CalloutsLabelMemberPathProperty

		/// <summary>
		/// Identifies the CalloutsLabelMemberPath dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsLabelMemberPathProperty = DependencyPropertyUtilities.Register(
					"CalloutsLabelMemberPath",
			typeof(string),
			typeof(XamDomainChart), 
			"CalloutLabel",
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default path is "CalloutLabel". Like the content path, it is forwarded only
				// after it changes, so the inner chart needs the same starting value for the two
				// sides to agree before the first assignment.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsLabelMemberPath = (string)v, "CalloutsLabelMemberPath");
			}
		);

		#endregion // CalloutsLabelMemberPathProperty

		#region CalloutsStrokeThicknessProperty

		/// <summary>
		/// Identifies the CalloutsStrokeThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsStrokeThicknessProperty = DependencyPropertyUtilities.Register(
					"CalloutsStrokeThickness",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default NaN marks the thickness as not set on this control. A numeric value
				// such as 1 runs the callback and is unboxed as a double. An int boxed into this
				// property would fail the cast, which is why the registered type is double.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsStrokeThickness = (double)v, "CalloutsStrokeThickness");
			}
		);

		#endregion // CalloutsStrokeThicknessProperty

		#region CalloutStyleUpdatingEventEnabledProperty

		/// <summary>
		/// Identifies the CalloutStyleUpdatingEventEnabled dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutStyleUpdatingEventEnabledProperty = DependencyPropertyUtilities.Register(
					"CalloutStyleUpdatingEventEnabled",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// This flag is false by default and is forwarded like the other booleans. Its name
				// string "CalloutStyleUpdatingEventEnabled" matches the inner member being
				// assigned.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutStyleUpdatingEventEnabled = (bool)v, "CalloutStyleUpdatingEventEnabled");
			}
		);

		#endregion // CalloutStyleUpdatingEventEnabledProperty

		#region CalloutsUseAutoContrastingLabelColorsProperty

		/// <summary>
		/// Identifies the CalloutsUseAutoContrastingLabelColors dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsUseAutoContrastingLabelColorsProperty = DependencyPropertyUtilities.Register(
					"CalloutsUseAutoContrastingLabelColors",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Unboxes the flag and writes it to
				// Implementation.CalloutsUseAutoContrastingLabelColors. It runs on every change of
				// effective value, which includes a style setter or a binding that supplies true.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsUseAutoContrastingLabelColors = (bool)v, "CalloutsUseAutoContrastingLabelColors");
			}
		);

		#endregion // CalloutsUseAutoContrastingLabelColorsProperty

		#region CalloutsUseItemColorForFillProperty

		/// <summary>
		/// Identifies the CalloutsUseItemColorForFill dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsUseItemColorForFillProperty = DependencyPropertyUtilities.Register(
					"CalloutsUseItemColorForFill",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The flag controls the inner callout fill setting and defaults to false. Clearing
				// a local value that had been true returns the property to its default and raises
				// the callback once more, with false.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsUseItemColorForFill = (bool)v, "CalloutsUseItemColorForFill");
			}
		);

		#endregion // CalloutsUseItemColorForFillProperty

		#region CalloutsUseItemColorForOutlineProperty

		/// <summary>
		/// Identifies the CalloutsUseItemColorForOutline dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsUseItemColorForOutlineProperty = DependencyPropertyUtilities.Register(
					"CalloutsUseItemColorForOutline",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Mirrors the outline variant of the previous flag. Only the member written
				// differs, so the two can be set independently.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsUseItemColorForOutline = (bool)v, "CalloutsUseItemColorForOutline");
			}
		);

		#endregion // CalloutsUseItemColorForOutlineProperty

		#region CalloutsVisibleProperty

		/// <summary>
		/// Identifies the CalloutsVisible dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsVisibleProperty = DependencyPropertyUtilities.Register(
					"CalloutsVisible",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Callout visibility starts at false. Setting true from markup raises this
				// callback while the control is being built, which is why the lambda's target,
				// Implementation, has to be reachable that early.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsVisible = (bool)v, "CalloutsVisible");
			}
		);

		#endregion // CalloutsVisibleProperty

		#region CalloutsXMemberPathProperty

		/// <summary>
		/// Identifies the CalloutsXMemberPath dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsXMemberPathProperty = DependencyPropertyUtilities.Register(
					"CalloutsXMemberPath",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The X member path defaults to null rather than a fixed name, unlike the content
				// and label paths. It stays null on the inner chart side until a string is
				// assigned here.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsXMemberPath = (string)v, "CalloutsXMemberPath");
			}
		);

		#endregion // CalloutsXMemberPathProperty

		#region CalloutsYMemberPathProperty

		/// <summary>
		/// Identifies the CalloutsYMemberPath dependency property.
		/// </summary>
		public static readonly DependencyProperty CalloutsYMemberPathProperty = DependencyPropertyUtilities.Register(
					"CalloutsYMemberPath",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Handled the same way as the X path: null by default, with the string cast and
				// stored on Implementation.CalloutsYMemberPath when changed.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CalloutsYMemberPath = (string)v, "CalloutsYMemberPath");
			}
		);

		#endregion // CalloutsYMemberPathProperty

		#region CommandCompletedProperty

		/// <summary>
		/// Identifies the CommandCompleted dependency property.
		/// </summary>
		public static readonly DependencyProperty CommandCompletedProperty = DependencyPropertyUtilities.Register(
					"CommandCompleted",
			typeof(Action<ToolCommand>),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The value is a delegate of type Action<ToolCommand>. The lambda stores the
				// delegate reference on the inner chart, and invoking it is left to whatever reads
				// Implementation.CommandCompleted.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CommandCompleted = (Action<ToolCommand>)v, "CommandCompleted");
			}
		);

		#endregion // CommandCompletedProperty

		#region ComputedPlotAreaMarginModeProperty

		/// <summary>
		/// Identifies the ComputedPlotAreaMarginMode dependency property.
		/// </summary>
		public static readonly DependencyProperty ComputedPlotAreaMarginModeProperty = DependencyPropertyUtilities.Register(
					"ComputedPlotAreaMarginMode",
			typeof(ComputedPlotAreaMarginMode),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.ComputedPlotAreaMarginMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default is written with the fully qualified enum name because the property
				// and the enum share the name ComputedPlotAreaMarginMode. The short form would
				// resolve to the property instead of the type.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ComputedPlotAreaMarginMode = (ComputedPlotAreaMarginMode)v, "ComputedPlotAreaMarginMode");
			}
		);

		#endregion // ComputedPlotAreaMarginModeProperty

		#region CrosshairsAnnotationEnabledProperty

		/// <summary>
		/// Identifies the CrosshairsAnnotationEnabled dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsAnnotationEnabledProperty = DependencyPropertyUtilities.Register(
					"CrosshairsAnnotationEnabled",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The annotation flag starts as true. It therefore reaches the inner chart only
				// when it changes away from true, or back again after such a change.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsAnnotationEnabled = (bool)v, "CrosshairsAnnotationEnabled");
			}
		);

		#endregion // CrosshairsAnnotationEnabledProperty

		#region CrosshairsAnnotationXAxisBackgroundProperty

		/// <summary>
		/// Identifies the CrosshairsAnnotationXAxisBackground dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsAnnotationXAxisBackgroundProperty = DependencyPropertyUtilities.Register(
					"CrosshairsAnnotationXAxisBackground",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The brush for the X-axis crosshair annotation background is passed through
				// unchanged. Null is the registered default, and null is forwarded as-is if a
				// brush is later cleared.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsAnnotationXAxisBackground = (Brush)v, "CrosshairsAnnotationXAxisBackground");
			}
		);

		#endregion // CrosshairsAnnotationXAxisBackgroundProperty

		#region CrosshairsAnnotationXAxisPrecisionProperty

		/// <summary>
		/// Identifies the CrosshairsAnnotationXAxisPrecision dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsAnnotationXAxisPrecisionProperty = DependencyPropertyUtilities.Register(
					"CrosshairsAnnotationXAxisPrecision",
			typeof(int),
			typeof(XamDomainChart), 
			-1,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The precision is an int with the default -1, the same marker used for callout
				// label precision. Setting 3 unboxes 3 and writes it to
				// Implementation.CrosshairsAnnotationXAxisPrecision.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsAnnotationXAxisPrecision = (int)v, "CrosshairsAnnotationXAxisPrecision");
			}
		);

		#endregion // CrosshairsAnnotationXAxisPrecisionProperty

		#region CrosshairsAnnotationXAxisTextColorProperty

		/// <summary>
		/// Identifies the CrosshairsAnnotationXAxisTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsAnnotationXAxisTextColorProperty = DependencyPropertyUtilities.Register(
					"CrosshairsAnnotationXAxisTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The text color is stored as a Brush rather than a Color, so any brush type can
				// be assigned. The reference goes straight to the inner member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsAnnotationXAxisTextColor = (Brush)v, "CrosshairsAnnotationXAxisTextColor");
			}
		);

		#endregion // CrosshairsAnnotationXAxisTextColorProperty

		#region CrosshairsAnnotationYAxisBackgroundProperty

		/// <summary>
		/// Identifies the CrosshairsAnnotationYAxisBackground dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsAnnotationYAxisBackgroundProperty = DependencyPropertyUtilities.Register(
					"CrosshairsAnnotationYAxisBackground",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The Y-axis counterpart of the X background. It uses a separate inner member, so
				// each axis annotation can be styled independently.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsAnnotationYAxisBackground = (Brush)v, "CrosshairsAnnotationYAxisBackground");
			}
		);

		#endregion // CrosshairsAnnotationYAxisBackgroundProperty

		#region CrosshairsAnnotationYAxisPrecisionProperty

		/// <summary>
		/// Identifies the CrosshairsAnnotationYAxisPrecision dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsAnnotationYAxisPrecisionProperty = DependencyPropertyUtilities.Register(
					"CrosshairsAnnotationYAxisPrecision",
			typeof(int),
			typeof(XamDomainChart), 
			-1,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Same default of -1 and the same unboxing as the X-axis precision, targeting the
				// Y-axis member instead.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsAnnotationYAxisPrecision = (int)v, "CrosshairsAnnotationYAxisPrecision");
			}
		);

		#endregion // CrosshairsAnnotationYAxisPrecisionProperty

		#region CrosshairsAnnotationYAxisTextColorProperty

		/// <summary>
		/// Identifies the CrosshairsAnnotationYAxisTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsAnnotationYAxisTextColorProperty = DependencyPropertyUtilities.Register(
					"CrosshairsAnnotationYAxisTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Forwards the Y-axis annotation text brush. A null assignment after a brush has
				// been set is forwarded as null.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsAnnotationYAxisTextColor = (Brush)v, "CrosshairsAnnotationYAxisTextColor");
			}
		);

		#endregion // CrosshairsAnnotationYAxisTextColorProperty

		#region CrosshairsDisplayModeProperty

		/// <summary>
		/// Identifies the CrosshairsDisplayMode dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsDisplayModeProperty = DependencyPropertyUtilities.Register(
					"CrosshairsDisplayMode",
			typeof(CrosshairsDisplayMode),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.CrosshairsDisplayMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Fully qualified default again, because the property shares its name with the
				// CrosshairsDisplayMode enum. The boxed enum is unboxed in the lambda.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsDisplayMode = (CrosshairsDisplayMode)v, "CrosshairsDisplayMode");
			}
		);

		#endregion // CrosshairsDisplayModeProperty

		#region CrosshairsLineHorizontalStrokeProperty

		/// <summary>
		/// Identifies the CrosshairsLineHorizontalStroke dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsLineHorizontalStrokeProperty = DependencyPropertyUtilities.Register(
					"CrosshairsLineHorizontalStroke",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Horizontal crosshair line brush. It is independent of the vertical one below, so
				// setting only this one leaves the vertical stroke at whatever the inner chart
				// holds.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsLineHorizontalStroke = (Brush)v, "CrosshairsLineHorizontalStroke");
			}
		);

		#endregion // CrosshairsLineHorizontalStrokeProperty

		#region CrosshairsLineThicknessProperty

		/// <summary>
		/// Identifies the CrosshairsLineThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsLineThicknessProperty = DependencyPropertyUtilities.Register(
					"CrosshairsLineThickness",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The NaN default separates "unset" from any real width. For example, assigning
				// 2.0 unboxes to 2.0 and is written to Implementation.CrosshairsLineThickness.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsLineThickness = (double)v, "CrosshairsLineThickness");
			}
		);

		#endregion // CrosshairsLineThicknessProperty

		#region CrosshairsLineVerticalStrokeProperty

		/// <summary>
		/// Identifies the CrosshairsLineVerticalStroke dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsLineVerticalStrokeProperty = DependencyPropertyUtilities.Register(
					"CrosshairsLineVerticalStroke",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Vertical crosshair line brush, forwarded unchanged to the inner member of the
				// same name.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsLineVerticalStroke = (Brush)v, "CrosshairsLineVerticalStroke");
			}
		);

		#endregion // CrosshairsLineVerticalStrokeProperty

		#region CrosshairsSnapToDataProperty

		/// <summary>
		/// Identifies the CrosshairsSnapToData dependency property.
		/// </summary>
		public static readonly DependencyProperty CrosshairsSnapToDataProperty = DependencyPropertyUtilities.Register(
					"CrosshairsSnapToData",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// This flag is false by default and reaches the inner chart only after it changes.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.CrosshairsSnapToData = (bool)v, "CrosshairsSnapToData");
			}
		);

		#endregion // CrosshairsSnapToDataProperty

		#region DataToolTipBadgeMarginProperty

		/// <summary>
		/// Identifies the DataToolTipBadgeMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipBadgeMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipBadgeMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(0f)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default margin is built from DeviceUtils.ToPixelUnits(0f) applied evenly to
				// all four sides. The Thickness struct is unboxed in the lambda and copied into
				// Implementation.DataToolTipBadgeMargin.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipBadgeMargin = (Thickness)v, "DataToolTipBadgeMargin");
			}
		);

		#endregion // DataToolTipBadgeMarginProperty

		#region DataToolTipBadgeShapeProperty

		/// <summary>
		/// Identifies the DataToolTipBadgeShape dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipBadgeShapeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipBadgeShape",
			typeof(LegendItemBadgeShape),
			typeof(XamDomainChart), 
			LegendItemBadgeShape.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// This property reuses the LegendItemBadgeShape enum for the tooltip badge, with
				// Auto as the default. Only changed values are unboxed and assigned.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipBadgeShape = (LegendItemBadgeShape)v, "DataToolTipBadgeShape");
			}
		);

		#endregion // DataToolTipBadgeShapeProperty

		#region DataToolTipDefaultPositionOffsetXProperty

		/// <summary>
		/// Identifies the DataToolTipDefaultPositionOffsetX dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipDefaultPositionOffsetXProperty = DependencyPropertyUtilities.Register(
					"DataToolTipDefaultPositionOffsetX",
			typeof(double),
			typeof(XamDomainChart), 
			10d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default offset is 10 as a double literal (10d). A literal written as 10
				// would be boxed as an int and not match typeof(double). Changing it to 20 passes
				// 20.0 to the inner member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipDefaultPositionOffsetX = (double)v, "DataToolTipDefaultPositionOffsetX");
			}
		);

		#endregion // DataToolTipDefaultPositionOffsetXProperty

		#region DataToolTipDefaultPositionOffsetYProperty

		/// <summary>
		/// Identifies the DataToolTipDefaultPositionOffsetY dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipDefaultPositionOffsetYProperty = DependencyPropertyUtilities.Register(
					"DataToolTipDefaultPositionOffsetY",
			typeof(double),
			typeof(XamDomainChart), 
			10d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Vertical partner of the previous offset. It has the same default of 10 and is
				// forwarded independently.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipDefaultPositionOffsetY = (double)v, "DataToolTipDefaultPositionOffsetY");
			}
		);

		#endregion // DataToolTipDefaultPositionOffsetYProperty

		#region DataToolTipExcludedColumnsProperty

		/// <summary>
		/// Identifies the DataToolTipExcludedColumns dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipExcludedColumnsProperty = DependencyPropertyUtilities.Register(
					"DataToolTipExcludedColumns",
			typeof(string[]),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// A string array passed by reference. Replacing elements inside the same array
				// does not change the property value, so that kind of edit does not raise this
				// callback.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipExcludedColumns = (string[])v, "DataToolTipExcludedColumns");
			}
		);

		#endregion // DataToolTipExcludedColumnsProperty

		#region DataToolTipExcludedSeriesProperty

		/// <summary>
		/// Identifies the DataToolTipExcludedSeries dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipExcludedSeriesProperty = DependencyPropertyUtilities.Register(
					"DataToolTipExcludedSeries",
			typeof(string[]),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Same array handling as the excluded columns, but written to the series exclusion
				// member. Null is the registered default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipExcludedSeries = (string[])v, "DataToolTipExcludedSeries");
			}
		);

		#endregion // DataToolTipExcludedSeriesProperty

		#region DataToolTipGroupedPositionModeXProperty

		/// <summary>
		/// Identifies the DataToolTipGroupedPositionModeX dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupedPositionModeXProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupedPositionModeX",
			typeof(DataTooltipGroupedPositionX),
			typeof(XamDomainChart), 
			DataTooltipGroupedPositionX.AlignedWithCursor,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default is AlignedWithCursor. The enum type DataTooltipGroupedPositionX uses
				// different casing from the property name, so both spellings have to be kept as
				// they are.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupedPositionModeX = (DataTooltipGroupedPositionX)v, "DataToolTipGroupedPositionModeX");
			}
		);

		#endregion // DataToolTipGroupedPositionModeXProperty

		#region DataToolTipGroupedPositionModeYProperty

		/// <summary>
		/// Identifies the DataToolTipGroupedPositionModeY dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupedPositionModeYProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupedPositionModeY",
			typeof(DataTooltipGroupedPositionY),
			typeof(XamDomainChart), 
			DataTooltipGroupedPositionY.AlignedWithCursor,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Y-axis counterpart, with the default AlignedWithCursor and its own enum type
				// DataTooltipGroupedPositionY.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupedPositionModeY = (DataTooltipGroupedPositionY)v, "DataToolTipGroupedPositionModeY");
			}
		);

		#endregion // DataToolTipGroupedPositionModeYProperty

		#region DataToolTipGroupingModeProperty

		/// <summary>
		/// Identifies the DataToolTipGroupingMode dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupingModeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupingMode",
			typeof(DataToolTipLayerGroupingMode),
			typeof(XamDomainChart), 
			DataToolTipLayerGroupingMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The grouping mode enum DataToolTipLayerGroupingMode defaults to Auto and is
				// unboxed before assignment.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupingMode = (DataToolTipLayerGroupingMode)v, "DataToolTipGroupingMode");
			}
		);

		#endregion // DataToolTipGroupingModeProperty

		#region DataToolTipGroupRowMarginProperty

		/// <summary>
		/// Identifies the DataToolTipGroupRowMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupRowMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupRowMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(5f)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default is ToPixelUnits(5f) on all four sides. The margin value is copied as
				// a struct into Implementation.DataToolTipGroupRowMargin.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupRowMargin = (Thickness)v, "DataToolTipGroupRowMargin");
			}
		);

		#endregion // DataToolTipGroupRowMarginProperty

		#region DataToolTipGroupRowVisibleProperty

		/// <summary>
		/// Identifies the DataToolTipGroupRowVisible dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupRowVisibleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupRowVisible",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The group row starts hidden (false), unlike the header and value rows, which
				// default to true.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupRowVisible = (bool)v, "DataToolTipGroupRowVisible");
			}
		);

		#endregion // DataToolTipGroupRowVisibleProperty

		#region DataToolTipGroupTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipGroupTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Forwards the group text brush. This color is separate from the font settings
				// below, which share one style member between them.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupTextColor = (Brush)v, "DataToolTipGroupTextColor");
			}
		);

		#endregion // DataToolTipGroupTextColorProperty

		#region DataToolTipGroupTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipGroupTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The family is not stored on its own member. The lambda reads the current
				// Implementation.DataToolTipGroupTextStyle, passes it to FontUtil.SetFontFamily
				// together with size 13, Normal weight and Normal style, and writes the result
				// back. The name passed on is "DataToolTipGroupTextStyle", not the font family
				// property's name.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipGroupTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipGroupTextStyle");
			}
		);

		#endregion // DataToolTipGroupTextFontFamilyProperty

		#region DataToolTipGroupTextFontProperties

		#region DataToolTipGroupTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipGroupTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The size is merged into the same style member. FontUtil.SetFontSize receives the
				// current style, the new size, and the fixed values "Verdana", Normal weight and
				// Normal style, and its result replaces DataToolTipGroupTextStyle. The values
				// passed are these literals, not the current values of the sibling family, weight
				// and style properties.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipGroupTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipGroupTextStyle");
			}
		);

		#endregion // DataToolTipGroupTextFontSizeProperty

		#region DataToolTipGroupTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipGroupTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Merges the new FontStyle through FontUtil.SetFontStyle. It passes "Verdana", 13
				// and Normal weight as the other arguments and reports the change under the shared
				// style name.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipGroupTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipGroupTextStyle");
			}
		);

		#endregion // DataToolTipGroupTextFontStyleProperty

		#region DataToolTipGroupTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipGroupTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The weight path completes the four font properties that write
				// DataToolTipGroupTextStyle. Each one reads the style member and writes it back,
				// so whichever callback runs last produces the final stored style.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipGroupTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipGroupTextStyle");
			}
		);

		#endregion // DataToolTipGroupTextFontWeightProperty

		#endregion // DataToolTipGroupTextFontProperties

		#region DataToolTipGroupTextMarginProperty

		/// <summary>
		/// Identifies the DataToolTipGroupTextMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipGroupTextMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipGroupTextMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default Thickness lists left, top, right, bottom. Only the left side is
				// ToPixelUnits(2); the other three are ToPixelUnits(0).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipGroupTextMargin = (Thickness)v, "DataToolTipGroupTextMargin");
			}
		);

		#endregion // DataToolTipGroupTextMarginProperty

		#region DataToolTipHeaderFormatCultureProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderFormatCulture dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderFormatCultureProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderFormatCulture",
			typeof(string),
			typeof(XamDomainChart), 
			string.Empty,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The culture name defaults to string.Empty instead of null. It is cast as a
				// string and forwarded when it changes.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderFormatCulture = (string)v, "DataToolTipHeaderFormatCulture");
			}
		);

		#endregion // DataToolTipHeaderFormatCultureProperty

		#region DataToolTipHeaderFormatDateProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderFormatDate dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderFormatDateProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderFormatDate",
			typeof(DataLegendHeaderDateMode),
			typeof(XamDomainChart), 
			DataLegendHeaderDateMode.ShortDate,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The header date mode defaults to ShortDate, using the DataLegendHeaderDateMode
				// enum shared with the data legend types.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderFormatDate = (DataLegendHeaderDateMode)v, "DataToolTipHeaderFormatDate");
			}
		);

		#endregion // DataToolTipHeaderFormatDateProperty

		#region DataToolTipHeaderFormatSpecifiersProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderFormatSpecifiers dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderFormatSpecifiersProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderFormatSpecifiers",
			typeof(object[]),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// An object array stored by reference on the inner chart. Its contents are not
				// inspected by this callback.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderFormatSpecifiers = (object[])v, "DataToolTipHeaderFormatSpecifiers");
			}
		);

		#endregion // DataToolTipHeaderFormatSpecifiersProperty

		#region DataToolTipHeaderFormatStringProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderFormatString dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderFormatStringProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderFormatString",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The header format string defaults to null and is forwarded only once a string is
				// assigned or an assigned one is cleared.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderFormatString = (string)v, "DataToolTipHeaderFormatString");
			}
		);

		#endregion // DataToolTipHeaderFormatStringProperty

		#region DataToolTipHeaderFormatTimeProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderFormatTime dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderFormatTimeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderFormatTime",
			typeof(DataLegendHeaderTimeMode),
			typeof(XamDomainChart), 
			DataLegendHeaderTimeMode.None,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The time part of the header defaults to None. Only the date mode above starts
				// with a visible value.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderFormatTime = (DataLegendHeaderTimeMode)v, "DataToolTipHeaderFormatTime");
			}
		);

		#endregion // DataToolTipHeaderFormatTimeProperty

		#region DataToolTipHeaderRowMarginProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderRowMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderRowMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderRowMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(5f)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The header row margin defaults to ToPixelUnits(5f) on each side, matching the
				// group row margin.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderRowMargin = (Thickness)v, "DataToolTipHeaderRowMargin");
			}
		);

		#endregion // DataToolTipHeaderRowMarginProperty

		#region DataToolTipHeaderRowVisibleProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderRowVisible dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderRowVisibleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderRowVisible",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The header row is visible by default (true). The callback therefore runs the
				// first time someone sets it to false.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderRowVisible = (bool)v, "DataToolTipHeaderRowVisible");
			}
		);

		#endregion // DataToolTipHeaderRowVisibleProperty

		#region DataToolTipHeaderTextProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderText dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderTextProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderText",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Header text defaults to null and is forwarded as a string.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderText = (string)v, "DataToolTipHeaderText");
			}
		);

		#endregion // DataToolTipHeaderTextProperty

		#region DataToolTipHeaderTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Forwards the header text brush. It is kept separate from the header text style
				// that the next four properties build.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderTextColor = (Brush)v, "DataToolTipHeaderTextColor");
			}
		);

		#endregion // DataToolTipHeaderTextColorProperty

		#region DataToolTipHeaderTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The family goes into DataToolTipHeaderTextStyle through FontUtil.SetFontFamily.
				// The current header style is passed in, and the size 13 with Normal weight and
				// style fills the remaining arguments.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipHeaderTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipHeaderTextStyle");
			}
		);

		#endregion // DataToolTipHeaderTextFontFamilyProperty

		#region DataToolTipHeaderTextFontProperties

		#region DataToolTipHeaderTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Rebuilds the header style with the new size. The family, weight and style
				// arguments passed are fixed, so they do not come from the sibling header font
				// properties.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipHeaderTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipHeaderTextStyle");
			}
		);

		#endregion // DataToolTipHeaderTextFontSizeProperty

		#region DataToolTipHeaderTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The header italic or oblique setting goes through FontUtil.SetFontStyle, with
				// "Verdana", 13 and Normal weight supplied alongside it.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipHeaderTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipHeaderTextStyle");
			}
		);

		#endregion // DataToolTipHeaderTextFontStyleProperty

		#region DataToolTipHeaderTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Writes a new weight into the shared header style. For example, setting Bold
				// produces a style from SetFontWeight(current, Bold, "Verdana", 13, Normal).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipHeaderTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipHeaderTextStyle");
			}
		);

		#endregion // DataToolTipHeaderTextFontWeightProperty

		#endregion // DataToolTipHeaderTextFontProperties

		#region DataToolTipHeaderTextMarginProperty

		/// <summary>
		/// Identifies the DataToolTipHeaderTextMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipHeaderTextMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipHeaderTextMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default margin puts ToPixelUnits(2) on the left only. It is unboxed and
				// copied to the inner header margin member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipHeaderTextMargin = (Thickness)v, "DataToolTipHeaderTextMargin");
			}
		);

		#endregion // DataToolTipHeaderTextMarginProperty

		#region DataToolTipIncludedColumnsProperty

		/// <summary>
		/// Identifies the DataToolTipIncludedColumns dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipIncludedColumnsProperty = DependencyPropertyUtilities.Register(
					"DataToolTipIncludedColumns",
			typeof(string[]),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// A whitelist array, null by default, stored by reference like the
				// excluded-columns array.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipIncludedColumns = (string[])v, "DataToolTipIncludedColumns");
			}
		);

		#endregion // DataToolTipIncludedColumnsProperty

		#region DataToolTipIncludedSeriesProperty

		/// <summary>
		/// Identifies the DataToolTipIncludedSeries dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipIncludedSeriesProperty = DependencyPropertyUtilities.Register(
					"DataToolTipIncludedSeries",
			typeof(string[]),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Included series names, handled in the same way as the included-column array but
				// written to their own member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipIncludedSeries = (string[])v, "DataToolTipIncludedSeries");
			}
		);

		#endregion // DataToolTipIncludedSeriesProperty

		#region DataToolTipLabelDisplayModeProperty

		/// <summary>
		/// Identifies the DataToolTipLabelDisplayMode dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipLabelDisplayModeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipLabelDisplayMode",
			typeof(DataLegendLabelMode),
			typeof(XamDomainChart), 
			DataLegendLabelMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The label display mode uses the DataLegendLabelMode enum and defaults to Auto.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipLabelDisplayMode = (DataLegendLabelMode)v, "DataToolTipLabelDisplayMode");
			}
		);

		#endregion // DataToolTipLabelDisplayModeProperty

		#region DataToolTipLabelTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipLabelTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipLabelTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipLabelTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Forwards the label text brush. A null brush is forwarded as null.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipLabelTextColor = (Brush)v, "DataToolTipLabelTextColor");
			}
		);

		#endregion // DataToolTipLabelTextColorProperty

		#region DataToolTipLabelTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipLabelTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipLabelTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipLabelTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Merges the family into DataToolTipLabelTextStyle. The name reported to
				// SetInnerProperty is that style's name, so all four label font properties are
				// reported under one name.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipLabelTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipLabelTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipLabelTextStyle");
			}
		);

		#endregion // DataToolTipLabelTextFontFamilyProperty

		#region DataToolTipLabelTextFontProperties

		#region DataToolTipLabelTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipLabelTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipLabelTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipLabelTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The label size goes through FontUtil.SetFontSize. For example, 11 yields
				// SetFontSize(current, 11, "Verdana", Normal, Normal), and the result becomes the
				// new label style.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipLabelTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipLabelTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipLabelTextStyle");
			}
		);

		#endregion // DataToolTipLabelTextFontSizeProperty

		#region DataToolTipLabelTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipLabelTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipLabelTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipLabelTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Label FontStyle merge, with "Verdana", 13 and Normal weight passed as the other
				// components.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipLabelTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipLabelTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipLabelTextStyle");
			}
		);

		#endregion // DataToolTipLabelTextFontStyleProperty

		#region DataToolTipLabelTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipLabelTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipLabelTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipLabelTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Label weight merge into the shared style. It follows the same read-modify-write
				// order as the other three label font properties.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipLabelTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipLabelTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipLabelTextStyle");
			}
		);

		#endregion // DataToolTipLabelTextFontWeightProperty

		#endregion // DataToolTipLabelTextFontProperties

		#region DataToolTipLabelTextMarginProperty

		/// <summary>
		/// Identifies the DataToolTipLabelTextMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipLabelTextMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipLabelTextMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(8), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The left margin is ToPixelUnits(8), larger than the 2 used for header and group
				// text. The other sides are ToPixelUnits(0).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipLabelTextMargin = (Thickness)v, "DataToolTipLabelTextMargin");
			}
		);

		#endregion // DataToolTipLabelTextMarginProperty

		#region DataToolTipPositionOffsetXProperty

		/// <summary>
		/// Identifies the DataToolTipPositionOffsetX dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipPositionOffsetXProperty = DependencyPropertyUtilities.Register(
					"DataToolTipPositionOffsetX",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The NaN default separates this explicit offset from
				// DataToolTipDefaultPositionOffsetX, which starts at 10. How the two are combined
				// is decided inside Implementation.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipPositionOffsetX = (double)v, "DataToolTipPositionOffsetX");
			}
		);

		#endregion // DataToolTipPositionOffsetXProperty

		#region DataToolTipPositionOffsetYProperty

		/// <summary>
		/// Identifies the DataToolTipPositionOffsetY dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipPositionOffsetYProperty = DependencyPropertyUtilities.Register(
					"DataToolTipPositionOffsetY",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Vertical explicit offset, also NaN until set. It is unboxed as a double before
				// assignment.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipPositionOffsetY = (double)v, "DataToolTipPositionOffsetY");
			}
		);

		#endregion // DataToolTipPositionOffsetYProperty

		#region DataToolTipShouldUpdateWhenSeriesDataChangesProperty

		/// <summary>
		/// Identifies the DataToolTipShouldUpdateWhenSeriesDataChanges dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipShouldUpdateWhenSeriesDataChangesProperty = DependencyPropertyUtilities.Register(
					"DataToolTipShouldUpdateWhenSeriesDataChanges",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// This flag defaults to true, so the callback only runs once it is turned off or
				// set back on.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipShouldUpdateWhenSeriesDataChanges = (bool)v, "DataToolTipShouldUpdateWhenSeriesDataChanges");
			}
		);

		#endregion // DataToolTipShouldUpdateWhenSeriesDataChangesProperty

		#region DataToolTipSummaryLabelTextProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryLabelText dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryLabelTextProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryLabelText",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary label text defaults to null and is forwarded as a string.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryLabelText = (string)v, "DataToolTipSummaryLabelText");
			}
		);

		#endregion // DataToolTipSummaryLabelTextProperty

		#region DataToolTipSummaryLabelTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryLabelTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryLabelTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryLabelTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary label brush, passed through to the inner member of the same name.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryLabelTextColor = (Brush)v, "DataToolTipSummaryLabelTextColor");
			}
		);

		#endregion // DataToolTipSummaryLabelTextColorProperty

		#region DataToolTipSummaryLabelTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryLabelTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryLabelTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryLabelTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary label family merged into DataToolTipSummaryLabelTextStyle with size 13,
				// Normal weight and Normal style.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryLabelTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipSummaryLabelTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipSummaryLabelTextStyle");
			}
		);

		#endregion // DataToolTipSummaryLabelTextFontFamilyProperty

		#region DataToolTipSummaryLabelTextFontProperties

		#region DataToolTipSummaryLabelTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryLabelTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryLabelTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryLabelTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Rebuilds the summary label style with a new size and the fixed "Verdana",
				// Normal, Normal arguments.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryLabelTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipSummaryLabelTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipSummaryLabelTextStyle");
			}
		);

		#endregion // DataToolTipSummaryLabelTextFontSizeProperty

		#region DataToolTipSummaryLabelTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryLabelTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryLabelTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryLabelTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary label FontStyle merge, reported under
				// "DataToolTipSummaryLabelTextStyle".
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryLabelTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipSummaryLabelTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipSummaryLabelTextStyle");
			}
		);

		#endregion // DataToolTipSummaryLabelTextFontStyleProperty

		#region DataToolTipSummaryLabelTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryLabelTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryLabelTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryLabelTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary label weight merge. It reads and writes the same style member as the
				// three summary label font properties above.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryLabelTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipSummaryLabelTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipSummaryLabelTextStyle");
			}
		);

		#endregion // DataToolTipSummaryLabelTextFontWeightProperty

		#endregion // DataToolTipSummaryLabelTextFontProperties

		#region DataToolTipSummaryRowMarginProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryRowMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryRowMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryRowMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(5)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Written as ToPixelUnits(5) with an int argument, unlike the 5f used for the
				// other row margins. Both forms produce a uniform margin on all four sides.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryRowMargin = (Thickness)v, "DataToolTipSummaryRowMargin");
			}
		);

		#endregion // DataToolTipSummaryRowMarginProperty

		#region DataToolTipSummaryTitleTextProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryTitleText dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryTitleTextProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryTitleText",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary title text defaults to null and is cast to string on change.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryTitleText = (string)v, "DataToolTipSummaryTitleText");
			}
		);

		#endregion // DataToolTipSummaryTitleTextProperty

		#region DataToolTipSummaryTitleTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryTitleTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryTitleTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryTitleTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary title brush forwarded unchanged.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryTitleTextColor = (Brush)v, "DataToolTipSummaryTitleTextColor");
			}
		);

		#endregion // DataToolTipSummaryTitleTextColorProperty

		#region DataToolTipSummaryTitleTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryTitleTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryTitleTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryTitleTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary title family merged into DataToolTipSummaryTitleTextStyle through
				// FontUtil.SetFontFamily.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryTitleTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipSummaryTitleTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipSummaryTitleTextStyle");
			}
		);

		#endregion // DataToolTipSummaryTitleTextFontFamilyProperty

		#region DataToolTipSummaryTitleTextFontProperties

		#region DataToolTipSummaryTitleTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryTitleTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryTitleTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryTitleTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary title size merge. For example, 16 produces SetFontSize(current, 16,
				// "Verdana", Normal, Normal).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryTitleTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipSummaryTitleTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipSummaryTitleTextStyle");
			}
		);

		#endregion // DataToolTipSummaryTitleTextFontSizeProperty

		#region DataToolTipSummaryTitleTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryTitleTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryTitleTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryTitleTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary title FontStyle merge, with "Verdana", 13 and Normal weight as the other
				// arguments.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryTitleTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipSummaryTitleTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipSummaryTitleTextStyle");
			}
		);

		#endregion // DataToolTipSummaryTitleTextFontStyleProperty

		#region DataToolTipSummaryTitleTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryTitleTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryTitleTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryTitleTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary title weight merge into the same style member as the three properties
				// above.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryTitleTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipSummaryTitleTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipSummaryTitleTextStyle");
			}
		);

		#endregion // DataToolTipSummaryTitleTextFontWeightProperty

		#endregion // DataToolTipSummaryTitleTextFontProperties

		#region DataToolTipSummaryTitleTextMarginProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryTitleTextMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryTitleTextMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryTitleTextMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default margin is left ToPixelUnits(2) and zero elsewhere, the same layout
				// used for header and group text.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryTitleTextMargin = (Thickness)v, "DataToolTipSummaryTitleTextMargin");
			}
		);

		#endregion // DataToolTipSummaryTitleTextMarginProperty

		#region DataToolTipSummaryTypeProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryType dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryTypeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryType",
			typeof(DataLegendSummaryType),
			typeof(XamDomainChart), 
			DataLegendSummaryType.ClosestValue,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The summary type defaults to ClosestValue from DataLegendSummaryType. The enum
				// is unboxed before assignment.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryType = (DataLegendSummaryType)v, "DataToolTipSummaryType");
			}
		);

		#endregion // DataToolTipSummaryTypeProperty

		#region DataToolTipSummaryUnitsTextProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryUnitsText dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryUnitsTextProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryUnitsText",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary units text defaults to null and is forwarded on change.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryUnitsText = (string)v, "DataToolTipSummaryUnitsText");
			}
		);

		#endregion // DataToolTipSummaryUnitsTextProperty

		#region DataToolTipSummaryUnitsTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryUnitsTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryUnitsTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryUnitsTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary units brush forwarded as-is.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryUnitsTextColor = (Brush)v, "DataToolTipSummaryUnitsTextColor");
			}
		);

		#endregion // DataToolTipSummaryUnitsTextColorProperty

		#region DataToolTipSummaryUnitsTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryUnitsTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryUnitsTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryUnitsTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary units family merged into DataToolTipSummaryUnitsTextStyle with size 13
				// and Normal weight and style.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryUnitsTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipSummaryUnitsTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipSummaryUnitsTextStyle");
			}
		);

		#endregion // DataToolTipSummaryUnitsTextFontFamilyProperty

		#region DataToolTipSummaryUnitsTextFontProperties

		#region DataToolTipSummaryUnitsTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryUnitsTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryUnitsTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryUnitsTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary units size merge, using the fixed "Verdana", Normal, Normal companions.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryUnitsTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipSummaryUnitsTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipSummaryUnitsTextStyle");
			}
		);

		#endregion // DataToolTipSummaryUnitsTextFontSizeProperty

		#region DataToolTipSummaryUnitsTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryUnitsTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryUnitsTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryUnitsTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary units FontStyle merge, reported under the shared style name.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryUnitsTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipSummaryUnitsTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipSummaryUnitsTextStyle");
			}
		);

		#endregion // DataToolTipSummaryUnitsTextFontStyleProperty

		#region DataToolTipSummaryUnitsTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryUnitsTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryUnitsTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryUnitsTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary units weight merge. Its read-modify-write order matches the other three
				// summary units font properties.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryUnitsTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipSummaryUnitsTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipSummaryUnitsTextStyle");
			}
		);

		#endregion // DataToolTipSummaryUnitsTextFontWeightProperty

		#endregion // DataToolTipSummaryUnitsTextFontProperties

		#region DataToolTipSummaryValueTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryValueTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryValueTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryValueTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary value brush, forwarded unchanged. This group has font properties but no
				// margin property.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryValueTextColor = (Brush)v, "DataToolTipSummaryValueTextColor");
			}
		);

		#endregion // DataToolTipSummaryValueTextColorProperty

		#region DataToolTipSummaryValueTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryValueTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryValueTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryValueTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary value family merged into DataToolTipSummaryValueTextStyle through
				// FontUtil.SetFontFamily.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryValueTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipSummaryValueTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipSummaryValueTextStyle");
			}
		);

		#endregion // DataToolTipSummaryValueTextFontFamilyProperty

		#region DataToolTipSummaryValueTextFontProperties

		#region DataToolTipSummaryValueTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryValueTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryValueTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryValueTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary value size merge. The new size is unboxed as a double before it reaches
				// FontUtil.SetFontSize.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryValueTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipSummaryValueTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipSummaryValueTextStyle");
			}
		);

		#endregion // DataToolTipSummaryValueTextFontSizeProperty

		#region DataToolTipSummaryValueTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryValueTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryValueTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryValueTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary value FontStyle merge, with "Verdana", 13 and Normal weight supplied.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryValueTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipSummaryValueTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipSummaryValueTextStyle");
			}
		);

		#endregion // DataToolTipSummaryValueTextFontStyleProperty

		#region DataToolTipSummaryValueTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipSummaryValueTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipSummaryValueTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipSummaryValueTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Summary value weight merge into the shared summary value style.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipSummaryValueTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipSummaryValueTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipSummaryValueTextStyle");
			}
		);

		#endregion // DataToolTipSummaryValueTextFontWeightProperty

		#endregion // DataToolTipSummaryValueTextFontProperties

		#region DataToolTipTitleTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipTitleTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipTitleTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipTitleTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title text brush forwarded to the inner member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipTitleTextColor = (Brush)v, "DataToolTipTitleTextColor");
			}
		);

		#endregion // DataToolTipTitleTextColorProperty

		#region DataToolTipTitleTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipTitleTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipTitleTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipTitleTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title family merged into DataToolTipTitleTextStyle, which the next three
				// properties also update.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipTitleTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipTitleTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipTitleTextStyle");
			}
		);

		#endregion // DataToolTipTitleTextFontFamilyProperty

		#region DataToolTipTitleTextFontProperties

		#region DataToolTipTitleTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipTitleTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipTitleTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipTitleTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title size merge. For example, 14 yields SetFontSize(current, 14, "Verdana",
				// Normal, Normal).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipTitleTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipTitleTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipTitleTextStyle");
			}
		);

		#endregion // DataToolTipTitleTextFontSizeProperty

		#region DataToolTipTitleTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipTitleTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipTitleTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipTitleTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title FontStyle merge, reported under "DataToolTipTitleTextStyle".
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipTitleTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipTitleTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipTitleTextStyle");
			}
		);

		#endregion // DataToolTipTitleTextFontStyleProperty

		#region DataToolTipTitleTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipTitleTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipTitleTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipTitleTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title weight merge, the last of the four title font writers.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipTitleTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipTitleTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipTitleTextStyle");
			}
		);

		#endregion // DataToolTipTitleTextFontWeightProperty

		#endregion // DataToolTipTitleTextFontProperties

		#region DataToolTipTitleTextMarginProperty

		/// <summary>
		/// Identifies the DataToolTipTitleTextMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipTitleTextMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipTitleTextMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(0)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The title margin defaults to ToPixelUnits(0) on every side, with no left indent,
				// unlike the header margin.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipTitleTextMargin = (Thickness)v, "DataToolTipTitleTextMargin");
			}
		);

		#endregion // DataToolTipTitleTextMarginProperty

		#region DataToolTipUnitsDisplayModeProperty

		/// <summary>
		/// Identifies the DataToolTipUnitsDisplayMode dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipUnitsDisplayModeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipUnitsDisplayMode",
			typeof(DataLegendUnitsMode),
			typeof(XamDomainChart), 
			DataLegendUnitsMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The units display mode defaults to Auto from DataLegendUnitsMode.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipUnitsDisplayMode = (DataLegendUnitsMode)v, "DataToolTipUnitsDisplayMode");
			}
		);

		#endregion // DataToolTipUnitsDisplayModeProperty

		#region DataToolTipUnitsTextProperty

		/// <summary>
		/// Identifies the DataToolTipUnitsText dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipUnitsTextProperty = DependencyPropertyUtilities.Register(
					"DataToolTipUnitsText",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Units text defaults to null and is cast to string when changed.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipUnitsText = (string)v, "DataToolTipUnitsText");
			}
		);

		#endregion // DataToolTipUnitsTextProperty

		#region DataToolTipUnitsTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipUnitsTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipUnitsTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipUnitsTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Units text brush forwarded as-is.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipUnitsTextColor = (Brush)v, "DataToolTipUnitsTextColor");
			}
		);

		#endregion // DataToolTipUnitsTextColorProperty

		#region DataToolTipUnitsTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipUnitsTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipUnitsTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipUnitsTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Units family merged into DataToolTipUnitsTextStyle with size 13, Normal weight
				// and Normal style.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipUnitsTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipUnitsTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipUnitsTextStyle");
			}
		);

		#endregion // DataToolTipUnitsTextFontFamilyProperty

		#region DataToolTipUnitsTextFontProperties

		#region DataToolTipUnitsTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipUnitsTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipUnitsTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipUnitsTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Units size merge, passing the fixed "Verdana", Normal, Normal arguments.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipUnitsTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipUnitsTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipUnitsTextStyle");
			}
		);

		#endregion // DataToolTipUnitsTextFontSizeProperty

		#region DataToolTipUnitsTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipUnitsTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipUnitsTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipUnitsTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Units FontStyle merge into the shared units style.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipUnitsTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipUnitsTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipUnitsTextStyle");
			}
		);

		#endregion // DataToolTipUnitsTextFontStyleProperty

		#region DataToolTipUnitsTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipUnitsTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipUnitsTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipUnitsTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Units weight merge. It follows the same read-modify-write pattern on
				// DataToolTipUnitsTextStyle.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipUnitsTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipUnitsTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipUnitsTextStyle");
			}
		);

		#endregion // DataToolTipUnitsTextFontWeightProperty

		#endregion // DataToolTipUnitsTextFontProperties

		#region DataToolTipUnitsTextMarginProperty

		/// <summary>
		/// Identifies the DataToolTipUnitsTextMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipUnitsTextMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipUnitsTextMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(0)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The units margin defaults to zero pixel units on all sides.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipUnitsTextMargin = (Thickness)v, "DataToolTipUnitsTextMargin");
			}
		);

		#endregion // DataToolTipUnitsTextMarginProperty

		#region DataToolTipValueFormatAbbreviationProperty

		/// <summary>
		/// Identifies the DataToolTipValueFormatAbbreviation dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueFormatAbbreviationProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueFormatAbbreviation",
			typeof(DataAbbreviationMode),
			typeof(XamDomainChart), 
			DataAbbreviationMode.None,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The abbreviation mode defaults to None from DataAbbreviationMode.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueFormatAbbreviation = (DataAbbreviationMode)v, "DataToolTipValueFormatAbbreviation");
			}
		);

		#endregion // DataToolTipValueFormatAbbreviationProperty

		#region DataToolTipValueFormatCultureProperty

		/// <summary>
		/// Identifies the DataToolTipValueFormatCulture dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueFormatCultureProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueFormatCulture",
			typeof(string),
			typeof(XamDomainChart), 
			string.Empty,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The value culture defaults to string.Empty, matching the header culture default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueFormatCulture = (string)v, "DataToolTipValueFormatCulture");
			}
		);

		#endregion // DataToolTipValueFormatCultureProperty

		#region DataToolTipValueFormatMaxFractionsProperty

		/// <summary>
		/// Identifies the DataToolTipValueFormatMaxFractions dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueFormatMaxFractionsProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueFormatMaxFractions",
			typeof(int),
			typeof(XamDomainChart), 
			-1,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default -1 sets no maximum number of fraction digits on this side. Assigning
				// 2 forwards 2 to the inner member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueFormatMaxFractions = (int)v, "DataToolTipValueFormatMaxFractions");
			}
		);

		#endregion // DataToolTipValueFormatMaxFractionsProperty

		#region DataToolTipValueFormatMinFractionsProperty

		/// <summary>
		/// Identifies the DataToolTipValueFormatMinFractions dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueFormatMinFractionsProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueFormatMinFractions",
			typeof(int),
			typeof(XamDomainChart), 
			-1,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The minimum fraction digits also default to -1. This callback does not check the
				// value against the maximum; it forwards whatever int it receives.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueFormatMinFractions = (int)v, "DataToolTipValueFormatMinFractions");
			}
		);

		#endregion // DataToolTipValueFormatMinFractionsProperty

		#region DataToolTipValueFormatModeProperty

		/// <summary>
		/// Identifies the DataToolTipValueFormatMode dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueFormatModeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueFormatMode",
			typeof(DataLegendValueMode),
			typeof(XamDomainChart), 
			DataLegendValueMode.Default,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The value format mode defaults to Default from DataLegendValueMode.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueFormatMode = (DataLegendValueMode)v, "DataToolTipValueFormatMode");
			}
		);

		#endregion // DataToolTipValueFormatModeProperty

		#region DataToolTipValueFormatSpecifiersProperty

		/// <summary>
		/// Identifies the DataToolTipValueFormatSpecifiers dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueFormatSpecifiersProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueFormatSpecifiers",
			typeof(object[]),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value format specifiers are stored as an object array by reference, null by
				// default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueFormatSpecifiers = (object[])v, "DataToolTipValueFormatSpecifiers");
			}
		);

		#endregion // DataToolTipValueFormatSpecifiersProperty

		#region DataToolTipValueFormatStringProperty

		/// <summary>
		/// Identifies the DataToolTipValueFormatString dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueFormatStringProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueFormatString",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The value format string defaults to null and is forwarded as a string.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueFormatString = (string)v, "DataToolTipValueFormatString");
			}
		);

		#endregion // DataToolTipValueFormatStringProperty

		#region DataToolTipValueFormatUseGroupingProperty

		/// <summary>
		/// Identifies the DataToolTipValueFormatUseGrouping dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueFormatUseGroupingProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueFormatUseGrouping",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Grouping defaults to true, so it is forwarded once it is set to false.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueFormatUseGrouping = (bool)v, "DataToolTipValueFormatUseGrouping");
			}
		);

		#endregion // DataToolTipValueFormatUseGroupingProperty

		#region DataToolTipValueRowMarginProperty

		/// <summary>
		/// Identifies the DataToolTipValueRowMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueRowMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueRowMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(5f)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The value row margin defaults to ToPixelUnits(5f) on each side, the same as the
				// header and group rows.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueRowMargin = (Thickness)v, "DataToolTipValueRowMargin");
			}
		);

		#endregion // DataToolTipValueRowMarginProperty

		#region DataToolTipValueRowVisibleProperty

		/// <summary>
		/// Identifies the DataToolTipValueRowVisible dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueRowVisibleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueRowVisible",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The value row is visible by default, like the header row.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueRowVisible = (bool)v, "DataToolTipValueRowVisible");
			}
		);

		#endregion // DataToolTipValueRowVisibleProperty

		#region DataToolTipValueTextColorProperty

		/// <summary>
		/// Identifies the DataToolTipValueTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueTextColorProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value text brush forwarded to the inner member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueTextColor = (Brush)v, "DataToolTipValueTextColor");
			}
		);

		#endregion // DataToolTipValueTextColorProperty

		#region DataToolTipValueTextFontFamilyProperty

		/// <summary>
		/// Identifies the DataToolTipValueTextFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueTextFontFamilyProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueTextFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			new FontFamily("Verdana"),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value family merged into DataToolTipValueTextStyle through
				// FontUtil.SetFontFamily.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueTextStyle = FontUtil.SetFontFamily(c.Implementation.DataToolTipValueTextStyle, (FontFamily)v, 13d, FontWeights.Normal, FontStyles.Normal), "DataToolTipValueTextStyle");
			}
		);

		#endregion // DataToolTipValueTextFontFamilyProperty

		#region DataToolTipValueTextFontProperties

		#region DataToolTipValueTextFontSizeProperty

		/// <summary>
		/// Identifies the DataToolTipValueTextFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueTextFontSizeProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueTextFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			13d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value size merge. For example, 12 gives SetFontSize(current, 12, "Verdana",
				// Normal, Normal).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueTextStyle = FontUtil.SetFontSize(c.Implementation.DataToolTipValueTextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "DataToolTipValueTextStyle");
			}
		);

		#endregion // DataToolTipValueTextFontSizeProperty

		#region DataToolTipValueTextFontStyleProperty

		/// <summary>
		/// Identifies the DataToolTipValueTextFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueTextFontStyleProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueTextFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			FontStyles.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value FontStyle merge, with "Verdana", 13 and Normal weight as companions.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueTextStyle = FontUtil.SetFontStyle(c.Implementation.DataToolTipValueTextStyle, (FontStyle)v, "Verdana", 13d, FontWeights.Normal), "DataToolTipValueTextStyle");
			}
		);

		#endregion // DataToolTipValueTextFontStyleProperty

		#region DataToolTipValueTextFontWeightProperty

		/// <summary>
		/// Identifies the DataToolTipValueTextFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueTextFontWeightProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueTextFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			FontWeights.Normal,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value weight merge, the last writer of DataToolTipValueTextStyle.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueTextStyle = FontUtil.SetFontWeight(c.Implementation.DataToolTipValueTextStyle, (FontWeight)v, "Verdana", 13d, FontStyles.Normal), "DataToolTipValueTextStyle");
			}
		);

		#endregion // DataToolTipValueTextFontWeightProperty

		#endregion // DataToolTipValueTextFontProperties

		#region DataToolTipValueTextMarginProperty

		/// <summary>
		/// Identifies the DataToolTipValueTextMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueTextMarginProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueTextMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0)),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default margin is ToPixelUnits(2) on both left and right, with zero top and
				// bottom. It is the only text margin here with a right inset.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueTextMargin = (Thickness)v, "DataToolTipValueTextMargin");
			}
		);

		#endregion // DataToolTipValueTextMarginProperty

		#region DataToolTipValueTextUseSeriesColorsProperty

		/// <summary>
		/// Identifies the DataToolTipValueTextUseSeriesColors dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueTextUseSeriesColorsProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueTextUseSeriesColors",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The series-color flag defaults to false and is unboxed before it is stored.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueTextUseSeriesColors = (bool)v, "DataToolTipValueTextUseSeriesColors");
			}
		);

		#endregion // DataToolTipValueTextUseSeriesColorsProperty

		#region DataToolTipValueTextWhenMissingDataProperty

		/// <summary>
		/// Identifies the DataToolTipValueTextWhenMissingData dependency property.
		/// </summary>
		public static readonly DependencyProperty DataToolTipValueTextWhenMissingDataProperty = DependencyPropertyUtilities.Register(
					"DataToolTipValueTextWhenMissingData",
			typeof(string),
			typeof(XamDomainChart), 
			"N/A",
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The text shown for missing data defaults to "N/A". The callback runs when
				// another string, or null, replaces it.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.DataToolTipValueTextWhenMissingData = (string)v, "DataToolTipValueTextWhenMissingData");
			}
		);

		#endregion // DataToolTipValueTextWhenMissingDataProperty

		#region DomainTypeProperty

		/// <summary>
		/// Identifies the DomainType read-only dependency property.
		/// </summary>
		public static readonly DependencyPropertyKey DomainTypePropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
					"DomainType",
			typeof(DomainType),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.DomainType.Category
		);

		/// <summary>
		/// Identifies the DomainType dependency property.
		/// </summary>
		public static readonly DependencyProperty DomainTypeProperty = DomainTypePropertyKey.DependencyProperty;

		#endregion // DomainTypeProperty

		#region ExcludedPropertiesProperty

		/// <summary>
		/// Identifies the ExcludedProperties dependency property.
		/// </summary>
		public static readonly DependencyProperty ExcludedPropertiesProperty = DependencyPropertyUtilities.Register(
					"ExcludedProperties",
			typeof(string[]),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Takes a string array of property names, null by default, and passes the array
				// reference to the inner ExcludedProperties member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ExcludedProperties = (string[])v, "ExcludedProperties");
			}
		);

		#endregion // ExcludedPropertiesProperty

		#region FinalValueAnnotationsBackgroundProperty

		/// <summary>
		/// Identifies the FinalValueAnnotationsBackground dependency property.
		/// </summary>
		public static readonly DependencyProperty FinalValueAnnotationsBackgroundProperty = DependencyPropertyUtilities.Register(
					"FinalValueAnnotationsBackground",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Final value annotation background brush forwarded unchanged.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.FinalValueAnnotationsBackground = (Brush)v, "FinalValueAnnotationsBackground");
			}
		);

		#endregion // FinalValueAnnotationsBackgroundProperty

		#region FinalValueAnnotationsPrecisionProperty

		/// <summary>
		/// Identifies the FinalValueAnnotationsPrecision dependency property.
		/// </summary>
		public static readonly DependencyProperty FinalValueAnnotationsPrecisionProperty = DependencyPropertyUtilities.Register(
					"FinalValueAnnotationsPrecision",
			typeof(int),
			typeof(XamDomainChart), 
			-1,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The precision marker -1 again means no precision has been set. It is unboxed as
				// an int.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.FinalValueAnnotationsPrecision = (int)v, "FinalValueAnnotationsPrecision");
			}
		);

		#endregion // FinalValueAnnotationsPrecisionProperty

		#region FinalValueAnnotationsTextColorProperty

		/// <summary>
		/// Identifies the FinalValueAnnotationsTextColor dependency property.
		/// </summary>
		public static readonly DependencyProperty FinalValueAnnotationsTextColorProperty = DependencyPropertyUtilities.Register(
					"FinalValueAnnotationsTextColor",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Final value annotation text brush forwarded as-is.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.FinalValueAnnotationsTextColor = (Brush)v, "FinalValueAnnotationsTextColor");
			}
		);

		#endregion // FinalValueAnnotationsTextColorProperty

		#region FinalValueAnnotationsVisibleProperty

		/// <summary>
		/// Identifies the FinalValueAnnotationsVisible dependency property.
		/// </summary>
		public static readonly DependencyProperty FinalValueAnnotationsVisibleProperty = DependencyPropertyUtilities.Register(
					"FinalValueAnnotationsVisible",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// These annotations are hidden by default (false) and appear on the inner chart
				// only after this value changes to true.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.FinalValueAnnotationsVisible = (bool)v, "FinalValueAnnotationsVisible");
			}
		);

		#endregion // FinalValueAnnotationsVisibleProperty

		#region FocusBrushProperty

		/// <summary>
		/// Identifies the FocusBrush dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusBrushProperty = DependencyPropertyUtilities.Register(
					"FocusBrush",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Focus brush, null by default, passed through to Implementation.FocusBrush.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.FocusBrush = (Brush)v, "FocusBrush");
			}
		);

		#endregion // FocusBrushProperty

		#region FocusModeProperty

		/// <summary>
		/// Identifies the FocusMode dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusModeProperty = DependencyPropertyUtilities.Register(
					"FocusMode",
			typeof(SeriesSelectionMode),
			typeof(XamDomainChart), 
			SeriesSelectionMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Focus reuses the SeriesSelectionMode enum, the same type as SelectionMode, with
				// Auto as the default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.FocusMode = (SeriesSelectionMode)v, "FocusMode");
			}
		);

		#endregion // FocusModeProperty

		#region FocusTransitionDurationProperty

		/// <summary>
		/// Identifies the FocusTransitionDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusTransitionDurationProperty = DependencyPropertyUtilities.Register(
					"FocusTransitionDuration",
			typeof(TimeSpan),
			typeof(XamDomainChart), 
			TimeSpan.FromMilliseconds(300d),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default duration is TimeSpan.FromMilliseconds(300). The TimeSpan struct is
				// unboxed and copied into the inner member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.FocusTransitionDuration = (TimeSpan)v, "FocusTransitionDuration");
			}
		);

		#endregion // FocusTransitionDurationProperty

		#region GroupSortsProperty

		/// <summary>
		/// Identifies the GroupSorts dependency property.
		/// </summary>
		public static readonly DependencyProperty GroupSortsProperty = DependencyPropertyUtilities.Register(
					"GroupSorts",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Group sorts are held as a single string, null by default. Its syntax is parsed
				// elsewhere, not here.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.GroupSorts = (string)v, "GroupSorts");
			}
		);

		#endregion // GroupSortsProperty

		#region HighlightedItemsSourceProperty

		/// <summary>
		/// Identifies the HighlightedItemsSource dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightedItemsSourceProperty = DependencyPropertyUtilities.Register(
					"HighlightedItemsSource",
			typeof(object),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The cast to object is only the unboxing-free identity cast, so any value,
				// including null, reaches Implementation.HighlightedItemsSource unchanged.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HighlightedItemsSource = (object)v, "HighlightedItemsSource");
			}
		);

		#endregion // HighlightedItemsSourceProperty

		#region HighlightedLegendItemVisibilityProperty

		/// <summary>
		/// Identifies the HighlightedLegendItemVisibility dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightedLegendItemVisibilityProperty = DependencyPropertyUtilities.Register(
					"HighlightedLegendItemVisibility",
			typeof(Visibility),
			typeof(XamDomainChart), 
			Visibility.Visible,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Uses the WPF Visibility enum with Visible as the default. Collapsed and Hidden
				// are forwarded as they are.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HighlightedLegendItemVisibility = (Visibility)v, "HighlightedLegendItemVisibility");
			}
		);

		#endregion // HighlightedLegendItemVisibilityProperty

		#region HighlightedValuesDisplayModeProperty

		/// <summary>
		/// Identifies the HighlightedValuesDisplayMode dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightedValuesDisplayModeProperty = DependencyPropertyUtilities.Register(
					"HighlightedValuesDisplayMode",
			typeof(SeriesHighlightedValuesDisplayMode),
			typeof(XamDomainChart), 
			SeriesHighlightedValuesDisplayMode.Hidden,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Highlighted values are Hidden by default, from
				// SeriesHighlightedValuesDisplayMode.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HighlightedValuesDisplayMode = (SeriesHighlightedValuesDisplayMode)v, "HighlightedValuesDisplayMode");
			}
		);

		#endregion // HighlightedValuesDisplayModeProperty

		#region HighlightingBehaviorProperty

		/// <summary>
		/// Identifies the HighlightingBehavior dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightingBehaviorProperty = DependencyPropertyUtilities.Register(
					"HighlightingBehavior",
			typeof(SeriesHighlightingBehavior),
			typeof(XamDomainChart), 
			SeriesHighlightingBehavior.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The highlighting behavior defaults to Auto from SeriesHighlightingBehavior.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HighlightingBehavior = (SeriesHighlightingBehavior)v, "HighlightingBehavior");
			}
		);

		#endregion // HighlightingBehaviorProperty

		#region HighlightingModeProperty

		/// <summary>
		/// Identifies the HighlightingMode dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightingModeProperty = DependencyPropertyUtilities.Register(
					"HighlightingMode",
			typeof(SeriesHighlightingMode),
			typeof(XamDomainChart), 
			SeriesHighlightingMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The highlighting mode defaults to Auto from SeriesHighlightingMode. It is
				// forwarded separately from the behavior above.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HighlightingMode = (SeriesHighlightingMode)v, "HighlightingMode");
			}
		);

		#endregion // HighlightingModeProperty

		#region HighlightingTransitionDurationProperty

		/// <summary>
		/// Identifies the HighlightingTransitionDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightingTransitionDurationProperty = DependencyPropertyUtilities.Register(
					"HighlightingTransitionDuration",
			typeof(TimeSpan),
			typeof(XamDomainChart), 
			TimeSpan.FromMilliseconds(300d),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The highlighting transition defaults to 300 milliseconds, the same as the focus
				// and selection transitions.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HighlightingTransitionDuration = (TimeSpan)v, "HighlightingTransitionDuration");
			}
		);

		#endregion // HighlightingTransitionDurationProperty

		#region HorizontalViewScrollbarCornerRadiusProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarCornerRadius dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarCornerRadiusProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarCornerRadius",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The horizontal scrollbar corner radius is NaN until set, then unboxed as a
				// double.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarCornerRadius = (double)v, "HorizontalViewScrollbarCornerRadius");
			}
		);

		#endregion // HorizontalViewScrollbarCornerRadiusProperty

		#region HorizontalViewScrollbarFillProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarFill dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarFillProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarFill",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Horizontal scrollbar fill brush forwarded unchanged.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarFill = (Brush)v, "HorizontalViewScrollbarFill");
			}
		);

		#endregion // HorizontalViewScrollbarFillProperty

		#region HorizontalViewScrollbarHeightProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarHeight dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarHeightProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarHeight",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The scrollbar height uses NaN as its unset default. Setting 8 forwards 8.0.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarHeight = (double)v, "HorizontalViewScrollbarHeight");
			}
		);

		#endregion // HorizontalViewScrollbarHeightProperty

		#region HorizontalViewScrollbarInsetProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarInset dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarInsetProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarInset",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The horizontal scrollbar inset defaults to NaN and is forwarded as a double.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarInset = (double)v, "HorizontalViewScrollbarInset");
			}
		);

		#endregion // HorizontalViewScrollbarInsetProperty

		#region HorizontalViewScrollbarMaxOpacityProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarMaxOpacity dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarMaxOpacityProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarMaxOpacity",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The maximum opacity defaults to NaN. This callback does not clamp values outside
				// 0 to 1; it forwards the raw double.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarMaxOpacity = (double)v, "HorizontalViewScrollbarMaxOpacity");
			}
		);

		#endregion // HorizontalViewScrollbarMaxOpacityProperty

		#region HorizontalViewScrollbarModeProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarMode dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarModeProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarMode",
			typeof(SeriesViewerScrollbarMode),
			typeof(XamDomainChart), 
			SeriesViewerScrollbarMode.None,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The horizontal scrollbar mode defaults to None from SeriesViewerScrollbarMode.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarMode = (SeriesViewerScrollbarMode)v, "HorizontalViewScrollbarMode");
			}
		);

		#endregion // HorizontalViewScrollbarModeProperty

		#region HorizontalViewScrollbarOutlineProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarOutline dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarOutlineProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarOutline",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Horizontal scrollbar outline brush passed through.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarOutline = (Brush)v, "HorizontalViewScrollbarOutline");
			}
		);

		#endregion // HorizontalViewScrollbarOutlineProperty

		#region HorizontalViewScrollbarPositionProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarPosition dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarPositionProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarPosition",
			typeof(SeriesViewerHorizontalScrollbarPosition),
			typeof(XamDomainChart), 
			SeriesViewerHorizontalScrollbarPosition.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The horizontal position defaults to Auto from
				// SeriesViewerHorizontalScrollbarPosition.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarPosition = (SeriesViewerHorizontalScrollbarPosition)v, "HorizontalViewScrollbarPosition");
			}
		);

		#endregion // HorizontalViewScrollbarPositionProperty

		#region HorizontalViewScrollbarShouldAddAutoTrackInsetsProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarShouldAddAutoTrackInsets dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarShouldAddAutoTrackInsetsProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarShouldAddAutoTrackInsets",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Automatic track insets default to true, so a change reaches the inner chart when
				// the flag is first set to false.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarShouldAddAutoTrackInsets = (bool)v, "HorizontalViewScrollbarShouldAddAutoTrackInsets");
			}
		);

		#endregion // HorizontalViewScrollbarShouldAddAutoTrackInsetsProperty

		#region HorizontalViewScrollbarStrokeThicknessProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarStrokeThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarStrokeThicknessProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarStrokeThickness",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The horizontal scrollbar stroke thickness is NaN until set.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarStrokeThickness = (double)v, "HorizontalViewScrollbarStrokeThickness");
			}
		);

		#endregion // HorizontalViewScrollbarStrokeThicknessProperty

		#region HorizontalViewScrollbarTrackEndInsetProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarTrackEndInset dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarTrackEndInsetProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarTrackEndInset",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The track end inset defaults to NaN and is unboxed on change.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarTrackEndInset = (double)v, "HorizontalViewScrollbarTrackEndInset");
			}
		);

		#endregion // HorizontalViewScrollbarTrackEndInsetProperty

		#region HorizontalViewScrollbarTrackStartInsetProperty

		/// <summary>
		/// Identifies the HorizontalViewScrollbarTrackStartInset dependency property.
		/// </summary>
		public static readonly DependencyProperty HorizontalViewScrollbarTrackStartInsetProperty = DependencyPropertyUtilities.Register(
					"HorizontalViewScrollbarTrackStartInset",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The track start inset also defaults to NaN. It is forwarded independently of the
				// end inset.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.HorizontalViewScrollbarTrackStartInset = (double)v, "HorizontalViewScrollbarTrackStartInset");
			}
		);

		#endregion // HorizontalViewScrollbarTrackStartInsetProperty

		#region IncludedPropertiesProperty

		/// <summary>
		/// Identifies the IncludedProperties dependency property.
		/// </summary>
		public static readonly DependencyProperty IncludedPropertiesProperty = DependencyPropertyUtilities.Register(
					"IncludedProperties",
			typeof(string[]),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Included property names, held as an array reference and null by default,
				// forwarded to the inner member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.IncludedProperties = (string[])v, "IncludedProperties");
			}
		);

		#endregion // IncludedPropertiesProperty

		#region InitialFilterProperty

		/// <summary>
		/// Identifies the InitialFilter dependency property.
		/// </summary>
		public static readonly DependencyProperty InitialFilterProperty = DependencyPropertyUtilities.Register(
					"InitialFilter",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The initial filter string is null by default and is forwarded whenever it
				// changes.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.InitialFilter = (string)v, "InitialFilter");
			}
		);

		#endregion // InitialFilterProperty

		#region InitialGroupsProperty

		/// <summary>
		/// Identifies the InitialGroups dependency property.
		/// </summary>
		public static readonly DependencyProperty InitialGroupsProperty = DependencyPropertyUtilities.Register(
					"InitialGroups",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The initial groups string is handled the same way: cast to string and assigned.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.InitialGroups = (string)v, "InitialGroups");
			}
		);

		#endregion // InitialGroupsProperty

		#region InitialHighlightFilterProperty

		/// <summary>
		/// Identifies the InitialHighlightFilter dependency property.
		/// </summary>
		public static readonly DependencyProperty InitialHighlightFilterProperty = DependencyPropertyUtilities.Register(
					"InitialHighlightFilter",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The initial highlight filter string is forwarded unchanged on change.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.InitialHighlightFilter = (string)v, "InitialHighlightFilter");
			}
		);

		#endregion // InitialHighlightFilterProperty

		#region InitialSortsProperty

		/// <summary>
		/// Identifies the InitialSorts dependency property.
		/// </summary>
		public static readonly DependencyProperty InitialSortsProperty = DependencyPropertyUtilities.Register(
					"InitialSorts",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The initial sorts string is forwarded on change. It is a separate member from
				// GroupSorts.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.InitialSorts = (string)v, "InitialSorts");
			}
		);

		#endregion // InitialSortsProperty

		#region InitialSummariesProperty

		/// <summary>
		/// Identifies the InitialSummaries dependency property.
		/// </summary>
		public static readonly DependencyProperty InitialSummariesProperty = DependencyPropertyUtilities.Register(
					"InitialSummaries",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The initial summaries string is cast and passed to
				// Implementation.InitialSummaries.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.InitialSummaries = (string)v, "InitialSummaries");
			}
		);

		#endregion // InitialSummariesProperty

		#region InvalidateActionsProperty

		/// <summary>
		/// Identifies the InvalidateActions dependency property.
		/// </summary>
		public static readonly DependencyProperty InvalidateActionsProperty = DependencyPropertyUtilities.Register(
					"InvalidateActions",
			typeof(Action),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// A parameterless Action delegate stored on the inner chart. This callback only
				// assigns it; it never invokes it.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.InvalidateActions = (Action)v, "InvalidateActions");
			}
		);

		#endregion // InvalidateActionsProperty

		#region IsDetachedProperty

		/// <summary>
		/// Identifies the IsDetached read-only dependency property.
		/// </summary>
		public static readonly DependencyPropertyKey IsDetachedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
					"IsDetached",
			typeof(bool),
			typeof(XamDomainChart), 
			false
		);

		/// <summary>
		/// Identifies the IsDetached dependency property.
		/// </summary>
		public static readonly DependencyProperty IsDetachedProperty = IsDetachedPropertyKey.DependencyProperty;

		#endregion // IsDetachedProperty

		#region IsHorizontalZoomEnabledProperty

		/// <summary>
		/// Identifies the IsHorizontalZoomEnabled dependency property.
		/// </summary>
		public static readonly DependencyProperty IsHorizontalZoomEnabledProperty = DependencyPropertyUtilities.Register(
					"IsHorizontalZoomEnabled",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Horizontal zoom is enabled by default (true) and forwarded once it is turned
				// off.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.IsHorizontalZoomEnabled = (bool)v, "IsHorizontalZoomEnabled");
			}
		);

		#endregion // IsHorizontalZoomEnabledProperty

		#region IsSeriesHighlightingEnabledProperty

		/// <summary>
		/// Identifies the IsSeriesHighlightingEnabled dependency property.
		/// </summary>
		public static readonly DependencyProperty IsSeriesHighlightingEnabledProperty = DependencyPropertyUtilities.Register(
					"IsSeriesHighlightingEnabled",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Series highlighting is disabled by default (false), separate from the
				// highlighting mode and behavior settings.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.IsSeriesHighlightingEnabled = (bool)v, "IsSeriesHighlightingEnabled");
			}
		);

		#endregion // IsSeriesHighlightingEnabledProperty

		#region IsVerticalZoomEnabledProperty

		/// <summary>
		/// Identifies the IsVerticalZoomEnabled dependency property.
		/// </summary>
		public static readonly DependencyProperty IsVerticalZoomEnabledProperty = DependencyPropertyUtilities.Register(
					"IsVerticalZoomEnabled",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Vertical zoom defaults to true, matching horizontal zoom. The two flags are
				// forwarded independently.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.IsVerticalZoomEnabled = (bool)v, "IsVerticalZoomEnabled");
			}
		);

		#endregion // IsVerticalZoomEnabledProperty

		#region ItemsSourceProperty

		/// <summary>
		/// Identifies the ItemsSource dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemsSourceProperty = DependencyPropertyUtilities.Register(
					"ItemsSource",
			typeof(object),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Items source is typed as object, so any data source reference, or null, is
				// passed through to Implementation.ItemsSource.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ItemsSource = (object)v, "ItemsSource");
			}
		);

		#endregion // ItemsSourceProperty

		#region LegendProperty

		/// <summary>
		/// Identifies the Legend dependency property.
		/// </summary>
		public static readonly DependencyProperty LegendProperty = DependencyPropertyUtilities.Register(
					"Legend",
			typeof(LegendBase),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The Legend is a LegendBase reference. Assigning a legend control here hands that
				// same instance to the inner chart.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.Legend = (LegendBase)v, "Legend");
			}
		);

		#endregion // LegendProperty

		#region LegendHighlightingModeProperty

		/// <summary>
		/// Identifies the LegendHighlightingMode dependency property.
		/// </summary>
		public static readonly DependencyProperty LegendHighlightingModeProperty = DependencyPropertyUtilities.Register(
					"LegendHighlightingMode",
			typeof(LegendHighlightingMode),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.LegendHighlightingMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default is fully qualified because the property is named
				// LegendHighlightingMode, like its enum.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.LegendHighlightingMode = (LegendHighlightingMode)v, "LegendHighlightingMode");
			}
		);

		#endregion // LegendHighlightingModeProperty

		#region LegendItemBadgeModeProperty

		/// <summary>
		/// Identifies the LegendItemBadgeMode dependency property.
		/// </summary>
		public static readonly DependencyProperty LegendItemBadgeModeProperty = DependencyPropertyUtilities.Register(
					"LegendItemBadgeMode",
			typeof(LegendItemBadgeMode),
			typeof(XamDomainChart), 
			LegendItemBadgeMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The legend badge mode defaults to Auto.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.LegendItemBadgeMode = (LegendItemBadgeMode)v, "LegendItemBadgeMode");
			}
		);

		#endregion // LegendItemBadgeModeProperty

		#region LegendItemBadgeShapeProperty

		/// <summary>
		/// Identifies the LegendItemBadgeShape dependency property.
		/// </summary>
		public static readonly DependencyProperty LegendItemBadgeShapeProperty = DependencyPropertyUtilities.Register(
					"LegendItemBadgeShape",
			typeof(LegendItemBadgeShape),
			typeof(XamDomainChart), 
			LegendItemBadgeShape.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The legend badge shape uses the same LegendItemBadgeShape enum as
				// DataToolTipBadgeShape, with Auto as the default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.LegendItemBadgeShape = (LegendItemBadgeShape)v, "LegendItemBadgeShape");
			}
		);

		#endregion // LegendItemBadgeShapeProperty

		#region MarkerAutomaticBehaviorProperty

		/// <summary>
		/// Identifies the MarkerAutomaticBehavior dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerAutomaticBehaviorProperty = DependencyPropertyUtilities.Register(
					"MarkerAutomaticBehavior",
			typeof(MarkerAutomaticBehavior),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.MarkerAutomaticBehavior.Circle,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The marker behavior defaults to Circle, written fully qualified because the
				// property and the enum share the name MarkerAutomaticBehavior.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerAutomaticBehavior = (MarkerAutomaticBehavior)v, "MarkerAutomaticBehavior");
			}
		);

		#endregion // MarkerAutomaticBehaviorProperty

		#region MarkerBrushesProperty

		/// <summary>
		/// Identifies the MarkerBrushes dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerBrushesProperty = DependencyPropertyUtilities.Register(
					"MarkerBrushes",
			typeof(BrushCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The marker brush collection is passed by reference, null by default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerBrushes = (BrushCollection)v, "MarkerBrushes");
			}
		);

		#endregion // MarkerBrushesProperty

		#region MarkerFillModeProperty

		/// <summary>
		/// Identifies the MarkerFillMode dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerFillModeProperty = DependencyPropertyUtilities.Register(
					"MarkerFillMode",
			typeof(MarkerFillMode),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.MarkerFillMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The marker fill mode defaults to Auto, fully qualified because of the name clash
				// with its enum.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerFillMode = (MarkerFillMode)v, "MarkerFillMode");
			}
		);

		#endregion // MarkerFillModeProperty

		#region MarkerFillOpacityProperty

		/// <summary>
		/// Identifies the MarkerFillOpacity dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerFillOpacityProperty = DependencyPropertyUtilities.Register(
					"MarkerFillOpacity",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Marker fill opacity is NaN until set, then forwarded as a double.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerFillOpacity = (double)v, "MarkerFillOpacity");
			}
		);

		#endregion // MarkerFillOpacityProperty

		#region MarkerMaxCountProperty

		/// <summary>
		/// Identifies the MarkerMaxCount dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerMaxCountProperty = DependencyPropertyUtilities.Register(
					"MarkerMaxCount",
			typeof(int),
			typeof(XamDomainChart), 
			400,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default cap is 400 markers. Assigning 1000 unboxes to 1000 and writes it to
				// Implementation.MarkerMaxCount. This callback does not range-check the value.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerMaxCount = (int)v, "MarkerMaxCount");
			}
		);

		#endregion // MarkerMaxCountProperty

		#region MarkerOutlineModeProperty

		/// <summary>
		/// Identifies the MarkerOutlineMode dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerOutlineModeProperty = DependencyPropertyUtilities.Register(
					"MarkerOutlineMode",
			typeof(MarkerOutlineMode),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.MarkerOutlineMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The marker outline mode defaults to Auto, fully qualified like the fill mode.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerOutlineMode = (MarkerOutlineMode)v, "MarkerOutlineMode");
			}
		);

		#endregion // MarkerOutlineModeProperty

		#region MarkerOutlinesProperty

		/// <summary>
		/// Identifies the MarkerOutlines dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerOutlinesProperty = DependencyPropertyUtilities.Register(
					"MarkerOutlines",
			typeof(BrushCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Marker outline brushes, a BrushCollection forwarded by reference.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerOutlines = (BrushCollection)v, "MarkerOutlines");
			}
		);

		#endregion // MarkerOutlinesProperty

		#region MarkerThicknessProperty

		/// <summary>
		/// Identifies the MarkerThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerThicknessProperty = DependencyPropertyUtilities.Register(
					"MarkerThickness",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Marker thickness uses NaN as its unset default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerThickness = (double)v, "MarkerThickness");
			}
		);

		#endregion // MarkerThicknessProperty

		#region MarkerTypesProperty

		/// <summary>
		/// Identifies the MarkerTypes dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerTypesProperty = DependencyPropertyUtilities.Register(
					"MarkerTypes",
			typeof(MarkerTypeCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Marker types are passed as a MarkerTypeCollection reference, null by default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.MarkerTypes = (MarkerTypeCollection)v, "MarkerTypes");
			}
		);

		#endregion // MarkerTypesProperty

		#region OutlineModeProperty

		/// <summary>
		/// Identifies the OutlineMode dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlineModeProperty = DependencyPropertyUtilities.Register(
					"OutlineMode",
			typeof(SeriesOutlineMode),
			typeof(XamDomainChart), 
			SeriesOutlineMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The series outline mode defaults to Auto from SeriesOutlineMode.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.OutlineMode = (SeriesOutlineMode)v, "OutlineMode");
			}
		);

		#endregion // OutlineModeProperty

		#region OutlinesProperty

		/// <summary>
		/// Identifies the Outlines dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinesProperty = DependencyPropertyUtilities.Register(
					"Outlines",
			typeof(BrushCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The outline brush collection is forwarded by reference. This is separate from
				// ActualOutlines, which has its own callback.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.Outlines = (BrushCollection)v, "Outlines");
			}
		);

		#endregion // OutlinesProperty

		#region PlotAreaMarginProperty

		/// <summary>
		/// Identifies the PlotAreaMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty PlotAreaMarginProperty = DependencyPropertyUtilities.Register(
					"PlotAreaMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			new Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default margin is NaN on all four sides. Setting new Thickness(10) replaces
				// all four NaN values with 10 when it reaches the inner chart.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.PlotAreaMargin = (Thickness)v, "PlotAreaMargin");
			}
		);

		#endregion // PlotAreaMarginProperty

		#region ResolutionProperty

		/// <summary>
		/// Identifies the Resolution dependency property.
		/// </summary>
		public static readonly DependencyProperty ResolutionProperty = DependencyPropertyUtilities.Register(
					"Resolution",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Resolution is NaN until set, then unboxed as a double.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.Resolution = (double)v, "Resolution");
			}
		);

		#endregion // ResolutionProperty

		#region SelectionBehaviorProperty

		/// <summary>
		/// Identifies the SelectionBehavior dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectionBehaviorProperty = DependencyPropertyUtilities.Register(
					"SelectionBehavior",
			typeof(SeriesSelectionBehavior),
			typeof(XamDomainChart), 
			SeriesSelectionBehavior.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The selection behavior defaults to Auto from SeriesSelectionBehavior.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SelectionBehavior = (SeriesSelectionBehavior)v, "SelectionBehavior");
			}
		);

		#endregion // SelectionBehaviorProperty

		#region SelectionBrushProperty

		/// <summary>
		/// Identifies the SelectionBrush dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectionBrushProperty = DependencyPropertyUtilities.Register(
					"SelectionBrush",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Selection brush forwarded unchanged.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SelectionBrush = (Brush)v, "SelectionBrush");
			}
		);

		#endregion // SelectionBrushProperty

		#region SelectionModeProperty

		/// <summary>
		/// Identifies the SelectionMode dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectionModeProperty = DependencyPropertyUtilities.Register(
					"SelectionMode",
			typeof(SeriesSelectionMode),
			typeof(XamDomainChart), 
			SeriesSelectionMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The selection mode defaults to Auto. It shares its enum with FocusMode but
				// writes a separate member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SelectionMode = (SeriesSelectionMode)v, "SelectionMode");
			}
		);

		#endregion // SelectionModeProperty

		#region SelectionTransitionDurationProperty

		/// <summary>
		/// Identifies the SelectionTransitionDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectionTransitionDurationProperty = DependencyPropertyUtilities.Register(
					"SelectionTransitionDuration",
			typeof(TimeSpan),
			typeof(XamDomainChart), 
			TimeSpan.FromMilliseconds(300d),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The selection transition defaults to 300 milliseconds.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SelectionTransitionDuration = (TimeSpan)v, "SelectionTransitionDuration");
			}
		);

		#endregion // SelectionTransitionDurationProperty

		#region SeriesPlotAreaMarginHorizontalModeProperty

		/// <summary>
		/// Identifies the SeriesPlotAreaMarginHorizontalMode dependency property.
		/// </summary>
		public static readonly DependencyProperty SeriesPlotAreaMarginHorizontalModeProperty = DependencyPropertyUtilities.Register(
					"SeriesPlotAreaMarginHorizontalMode",
			typeof(SeriesPlotAreaMarginHorizontalMode),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.SeriesPlotAreaMarginHorizontalMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Fully qualified default Auto, because the property shares its name with the
				// SeriesPlotAreaMarginHorizontalMode enum.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SeriesPlotAreaMarginHorizontalMode = (SeriesPlotAreaMarginHorizontalMode)v, "SeriesPlotAreaMarginHorizontalMode");
			}
		);

		#endregion // SeriesPlotAreaMarginHorizontalModeProperty

		#region SeriesPlotAreaMarginVerticalModeProperty

		/// <summary>
		/// Identifies the SeriesPlotAreaMarginVerticalMode dependency property.
		/// </summary>
		public static readonly DependencyProperty SeriesPlotAreaMarginVerticalModeProperty = DependencyPropertyUtilities.Register(
					"SeriesPlotAreaMarginVerticalMode",
			typeof(SeriesPlotAreaMarginVerticalMode),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.SeriesPlotAreaMarginVerticalMode.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Vertical counterpart of the horizontal margin mode, also defaulting to Auto.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SeriesPlotAreaMarginVerticalMode = (SeriesPlotAreaMarginVerticalMode)v, "SeriesPlotAreaMarginVerticalMode");
			}
		);

		#endregion // SeriesPlotAreaMarginVerticalModeProperty

		#region ShouldAvoidAxisAnnotationCollisionsProperty

		/// <summary>
		/// Identifies the ShouldAvoidAxisAnnotationCollisions dependency property.
		/// </summary>
		public static readonly DependencyProperty ShouldAvoidAxisAnnotationCollisionsProperty = DependencyPropertyUtilities.Register(
					"ShouldAvoidAxisAnnotationCollisions",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Axis annotation collision avoidance is off by default (false).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ShouldAvoidAxisAnnotationCollisions = (bool)v, "ShouldAvoidAxisAnnotationCollisions");
			}
		);

		#endregion // ShouldAvoidAxisAnnotationCollisionsProperty

		#region ShouldDisplayMockDataProperty

		/// <summary>
		/// Identifies the ShouldDisplayMockData dependency property.
		/// </summary>
		public static readonly DependencyProperty ShouldDisplayMockDataProperty = DependencyPropertyUtilities.Register(
					"ShouldDisplayMockData",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Mock data display is off by default and is forwarded as a bool.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ShouldDisplayMockData = (bool)v, "ShouldDisplayMockData");
			}
		);

		#endregion // ShouldDisplayMockDataProperty

		#region ShouldPanOnMaximumZoomProperty

		/// <summary>
		/// Identifies the ShouldPanOnMaximumZoom dependency property.
		/// </summary>
		public static readonly DependencyProperty ShouldPanOnMaximumZoomProperty = DependencyPropertyUtilities.Register(
					"ShouldPanOnMaximumZoom",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Panning at maximum zoom defaults to true.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ShouldPanOnMaximumZoom = (bool)v, "ShouldPanOnMaximumZoom");
			}
		);

		#endregion // ShouldPanOnMaximumZoomProperty

		#region ShouldUseSkeletonStyleForMockDataProperty

		/// <summary>
		/// Identifies the ShouldUseSkeletonStyleForMockData dependency property.
		/// </summary>
		public static readonly DependencyProperty ShouldUseSkeletonStyleForMockDataProperty = DependencyPropertyUtilities.Register(
					"ShouldUseSkeletonStyleForMockData",
			typeof(bool),
			typeof(XamDomainChart), 
			false,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The skeleton style flag defaults to false and is forwarded independently of
				// ShouldDisplayMockData.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ShouldUseSkeletonStyleForMockData = (bool)v, "ShouldUseSkeletonStyleForMockData");
			}
		);

		#endregion // ShouldUseSkeletonStyleForMockDataProperty

		#region SubtitleProperty

		/// <summary>
		/// Identifies the Subtitle dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleProperty = DependencyPropertyUtilities.Register(
					"Subtitle",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Subtitle text defaults to null and is forwarded as a string.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.Subtitle = (string)v, "Subtitle");
			}
		);

		#endregion // SubtitleProperty

		#region SubtitleAlignmentProperty

		/// <summary>
		/// Identifies the SubtitleAlignment dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleAlignmentProperty = DependencyPropertyUtilities.Register(
					"SubtitleAlignment",
			typeof(HorizontalAlignment),
			typeof(XamDomainChart), 
			HorizontalAlignment.Center,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Subtitle alignment defaults to Center and uses the WPF HorizontalAlignment enum.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SubtitleAlignment = (HorizontalAlignment)v, "SubtitleAlignment");
			}
		);

		#endregion // SubtitleAlignmentProperty

		#region SubtitleFontFamilyProperty

		/// <summary>
		/// Identifies the SubtitleFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleFontFamilyProperty = DependencyPropertyUtilities.Register(
					"SubtitleFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Unlike the tooltip fonts, the subtitle family is written directly to its own
				// inner member, with a null default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SubtitleFontFamily = (FontFamily)v, "SubtitleFontFamily");
			}
		);

		#endregion // SubtitleFontFamilyProperty

		#region SubtitleFontSizeProperty

		/// <summary>
		/// Identifies the SubtitleFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleFontSizeProperty = DependencyPropertyUtilities.Register(
					"SubtitleFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			0d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default subtitle font size is 0. That value never reaches this callback
				// unless the size is changed away from it and then back.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SubtitleFontSize = (double)v, "SubtitleFontSize");
			}
		);

		#endregion // SubtitleFontSizeProperty

		#region SubtitleFontStretchProperty

		/// <summary>
		/// Identifies the SubtitleFontStretch dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleFontStretchProperty = DependencyPropertyUtilities.Register(
					"SubtitleFontStretch",
			typeof(FontStretch),
			typeof(XamDomainChart), 
			default(FontStretch),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The default is default(FontStretch), the zero-initialized struct. It is unboxed
				// and stored when the property changes.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SubtitleFontStretch = (FontStretch)v, "SubtitleFontStretch");
			}
		);

		#endregion // SubtitleFontStretchProperty

		#region SubtitleFontStyleProperty

		/// <summary>
		/// Identifies the SubtitleFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleFontStyleProperty = DependencyPropertyUtilities.Register(
					"SubtitleFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			default(FontStyle),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The subtitle FontStyle defaults to default(FontStyle) and is written to its own
				// member, not merged into a style.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SubtitleFontStyle = (FontStyle)v, "SubtitleFontStyle");
			}
		);

		#endregion // SubtitleFontStyleProperty

		#region SubtitleFontWeightProperty

		/// <summary>
		/// Identifies the SubtitleFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleFontWeightProperty = DependencyPropertyUtilities.Register(
					"SubtitleFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			default(FontWeight),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The subtitle FontWeight defaults to default(FontWeight), the zero-initialized
				// struct.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SubtitleFontWeight = (FontWeight)v, "SubtitleFontWeight");
			}
		);

		#endregion // SubtitleFontWeightProperty

		#region SubtitleForegroundProperty

		/// <summary>
		/// Identifies the SubtitleForeground dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleForegroundProperty = DependencyPropertyUtilities.Register(
					"SubtitleForeground",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Subtitle foreground brush forwarded as-is.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SubtitleForeground = (Brush)v, "SubtitleForeground");
			}
		);

		#endregion // SubtitleForegroundProperty

		#region SubtitleMarginProperty

		/// <summary>
		/// Identifies the SubtitleMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty SubtitleMarginProperty = DependencyPropertyUtilities.Register(
					"SubtitleMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			default(Thickness),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The subtitle margin defaults to default(Thickness), which is zero on all four
				// sides.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.SubtitleMargin = (Thickness)v, "SubtitleMargin");
			}
		);

		#endregion // SubtitleMarginProperty

		#region ThicknessProperty

		/// <summary>
		/// Identifies the Thickness dependency property.
		/// </summary>
		public static readonly DependencyProperty ThicknessProperty = DependencyPropertyUtilities.Register(
					"Thickness",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The series thickness is NaN until set. Note the property name Thickness is used
				// here for a double, not for the Thickness struct.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.Thickness = (double)v, "Thickness");
			}
		);

		#endregion // ThicknessProperty

		#region TitleProperty

		/// <summary>
		/// Identifies the Title dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleProperty = DependencyPropertyUtilities.Register(
					"Title",
			typeof(string),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title text defaults to null and is cast to string.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.Title = (string)v, "Title");
			}
		);

		#endregion // TitleProperty

		#region TitleAlignmentProperty

		/// <summary>
		/// Identifies the TitleAlignment dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleAlignmentProperty = DependencyPropertyUtilities.Register(
					"TitleAlignment",
			typeof(HorizontalAlignment),
			typeof(XamDomainChart), 
			HorizontalAlignment.Center,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title alignment defaults to Center, the same as the subtitle.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TitleAlignment = (HorizontalAlignment)v, "TitleAlignment");
			}
		);

		#endregion // TitleAlignmentProperty

		#region TitleFontFamilyProperty

		/// <summary>
		/// Identifies the TitleFontFamily dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleFontFamilyProperty = DependencyPropertyUtilities.Register(
					"TitleFontFamily",
			typeof(FontFamily),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title family is written directly to its inner member, null by default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TitleFontFamily = (FontFamily)v, "TitleFontFamily");
			}
		);

		#endregion // TitleFontFamilyProperty

		#region TitleFontSizeProperty

		/// <summary>
		/// Identifies the TitleFontSize dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleFontSizeProperty = DependencyPropertyUtilities.Register(
					"TitleFontSize",
			typeof(double),
			typeof(XamDomainChart), 
			0d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The title font size defaults to 0. For example, setting 20 unboxes 20.0 into
				// Implementation.TitleFontSize.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TitleFontSize = (double)v, "TitleFontSize");
			}
		);

		#endregion // TitleFontSizeProperty

		#region TitleFontStretchProperty

		/// <summary>
		/// Identifies the TitleFontStretch dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleFontStretchProperty = DependencyPropertyUtilities.Register(
					"TitleFontStretch",
			typeof(FontStretch),
			typeof(XamDomainChart), 
			default(FontStretch),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title stretch defaults to the zero-initialized FontStretch.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TitleFontStretch = (FontStretch)v, "TitleFontStretch");
			}
		);

		#endregion // TitleFontStretchProperty

		#region TitleFontStyleProperty

		/// <summary>
		/// Identifies the TitleFontStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleFontStyleProperty = DependencyPropertyUtilities.Register(
					"TitleFontStyle",
			typeof(FontStyle),
			typeof(XamDomainChart), 
			default(FontStyle),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title FontStyle defaults to the zero-initialized struct and is stored directly.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TitleFontStyle = (FontStyle)v, "TitleFontStyle");
			}
		);

		#endregion // TitleFontStyleProperty

		#region TitleFontWeightProperty

		/// <summary>
		/// Identifies the TitleFontWeight dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleFontWeightProperty = DependencyPropertyUtilities.Register(
					"TitleFontWeight",
			typeof(FontWeight),
			typeof(XamDomainChart), 
			default(FontWeight),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title FontWeight defaults to the zero-initialized struct.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TitleFontWeight = (FontWeight)v, "TitleFontWeight");
			}
		);

		#endregion // TitleFontWeightProperty

		#region TitleForegroundProperty

		/// <summary>
		/// Identifies the TitleForeground dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleForegroundProperty = DependencyPropertyUtilities.Register(
					"TitleForeground",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Title foreground brush forwarded unchanged.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TitleForeground = (Brush)v, "TitleForeground");
			}
		);

		#endregion // TitleForegroundProperty

		#region TitleMarginProperty

		/// <summary>
		/// Identifies the TitleMargin dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleMarginProperty = DependencyPropertyUtilities.Register(
					"TitleMargin",
			typeof(Thickness),
			typeof(XamDomainChart), 
			default(Thickness),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The title margin defaults to zero on all sides, via default(Thickness).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TitleMargin = (Thickness)v, "TitleMargin");
			}
		);

		#endregion // TitleMarginProperty

		#region ToolTipsProperty

		/// <summary>
		/// Identifies the ToolTips dependency property.
		/// </summary>
		public static readonly DependencyProperty ToolTipsProperty = DependencyPropertyUtilities.Register(
					"ToolTips",
			typeof(IList),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Tooltips are held as an IList reference. Adding items to the same list does not
				// change the property value, so it does not raise this callback.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ToolTips = (IList)v, "ToolTips");
			}
		);

		#endregion // ToolTipsProperty

		#region ToolTipStyleProperty

		/// <summary>
		/// Identifies the ToolTipStyle dependency property.
		/// </summary>
		public static readonly DependencyProperty ToolTipStyleProperty = DependencyPropertyUtilities.Register(
					"ToolTipStyle",
			typeof(Style),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// A WPF Style for tooltips is passed through by reference.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ToolTipStyle = (Style)v, "ToolTipStyle");
			}
		);

		#endregion // ToolTipStyleProperty

		#region ToolTipTypeProperty

		/// <summary>
		/// Identifies the ToolTipType dependency property.
		/// </summary>
		public static readonly DependencyProperty ToolTipTypeProperty = DependencyPropertyUtilities.Register(
					"ToolTipType",
			typeof(ToolTipType),
			typeof(XamDomainChart), 
			Infragistics.Reveal.Controls.Charts.ToolTipType.Data,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The tooltip type defaults to Data, fully qualified because the property and the
				// enum are both named ToolTipType.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ToolTipType = (ToolTipType)v, "ToolTipType");
			}
		);

		#endregion // ToolTipTypeProperty

		#region TransitionDurationProperty

		/// <summary>
		/// Identifies the TransitionDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionDurationProperty = DependencyPropertyUtilities.Register(
					"TransitionDuration",
			typeof(TimeSpan),
			typeof(XamDomainChart), 
			default(TimeSpan),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The general transition duration defaults to default(TimeSpan), which is zero.
				// The separate in and out durations default to one second.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TransitionDuration = (TimeSpan)v, "TransitionDuration");
			}
		);

		#endregion // TransitionDurationProperty

		#region TransitionEasingFunctionProperty

		/// <summary>
		/// Identifies the TransitionEasingFunction dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionEasingFunctionProperty = DependencyPropertyUtilities.Register(
					"TransitionEasingFunction",
			typeof(System.Windows.Media.Animation.EasingFunctionBase),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The easing function is typed as the WPF EasingFunctionBase. A null default
				// leaves the choice to the inner chart until one is assigned.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TransitionEasingFunction = (System.Windows.Media.Animation.EasingFunctionBase)v, "TransitionEasingFunction");
			}
		);

		#endregion // TransitionEasingFunctionProperty

		#region TransitionInDurationProperty

		/// <summary>
		/// Identifies the TransitionInDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionInDurationProperty = DependencyPropertyUtilities.Register(
					"TransitionInDuration",
			typeof(TimeSpan),
			typeof(XamDomainChart), 
			TimeSpan.FromSeconds(1d),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The transition-in duration defaults to TimeSpan.FromSeconds(1).
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TransitionInDuration = (TimeSpan)v, "TransitionInDuration");
			}
		);

		#endregion // TransitionInDurationProperty

		#region TransitionInEasingFunctionProperty

		/// <summary>
		/// Identifies the TransitionInEasingFunction dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionInEasingFunctionProperty = DependencyPropertyUtilities.Register(
					"TransitionInEasingFunction",
			typeof(System.Windows.Media.Animation.EasingFunctionBase),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The transition-in easing function is forwarded by reference, null by default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TransitionInEasingFunction = (System.Windows.Media.Animation.EasingFunctionBase)v, "TransitionInEasingFunction");
			}
		);

		#endregion // TransitionInEasingFunctionProperty

		#region TransitionOutDurationProperty

		/// <summary>
		/// Identifies the TransitionOutDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionOutDurationProperty = DependencyPropertyUtilities.Register(
					"TransitionOutDuration",
			typeof(TimeSpan),
			typeof(XamDomainChart), 
			TimeSpan.FromSeconds(1d),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The transition-out duration defaults to one second, matching the transition-in
				// duration.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TransitionOutDuration = (TimeSpan)v, "TransitionOutDuration");
			}
		);

		#endregion // TransitionOutDurationProperty

		#region TransitionOutEasingFunctionProperty

		/// <summary>
		/// Identifies the TransitionOutEasingFunction dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionOutEasingFunctionProperty = DependencyPropertyUtilities.Register(
					"TransitionOutEasingFunction",
			typeof(System.Windows.Media.Animation.EasingFunctionBase),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The transition-out easing function is null until set.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TransitionOutEasingFunction = (System.Windows.Media.Animation.EasingFunctionBase)v, "TransitionOutEasingFunction");
			}
		);

		#endregion // TransitionOutEasingFunctionProperty

		#region TrendLineBrushesProperty

		/// <summary>
		/// Identifies the TrendLineBrushes dependency property.
		/// </summary>
		public static readonly DependencyProperty TrendLineBrushesProperty = DependencyPropertyUtilities.Register(
					"TrendLineBrushes",
			typeof(BrushCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Trend line brushes are forwarded as a BrushCollection reference.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TrendLineBrushes = (BrushCollection)v, "TrendLineBrushes");
			}
		);

		#endregion // TrendLineBrushesProperty

		#region TrendLinePeriodProperty

		/// <summary>
		/// Identifies the TrendLinePeriod dependency property.
		/// </summary>
		public static readonly DependencyProperty TrendLinePeriodProperty = DependencyPropertyUtilities.Register(
					"TrendLinePeriod",
			typeof(int),
			typeof(XamDomainChart), 
			7,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The trend line period defaults to 7. Setting 14 unboxes 14 and writes it to
				// Implementation.TrendLinePeriod without any range check here.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TrendLinePeriod = (int)v, "TrendLinePeriod");
			}
		);

		#endregion // TrendLinePeriodProperty

		#region TrendLineThicknessProperty

		/// <summary>
		/// Identifies the TrendLineThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty TrendLineThicknessProperty = DependencyPropertyUtilities.Register(
					"TrendLineThickness",
			typeof(double),
			typeof(XamDomainChart), 
			1.5d,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Trend line thickness defaults to 1.5, a concrete width rather than the NaN used
				// for most thicknesses in this class.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TrendLineThickness = (double)v, "TrendLineThickness");
			}
		);

		#endregion // TrendLineThicknessProperty

		#region TrendLineTypeProperty

		/// <summary>
		/// Identifies the TrendLineType dependency property.
		/// </summary>
		public static readonly DependencyProperty TrendLineTypeProperty = DependencyPropertyUtilities.Register(
					"TrendLineType",
			typeof(TrendLineType),
			typeof(XamDomainChart), 
			TrendLineType.None,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The trend line type defaults to None, so no trend line type is passed to the
				// inner chart until this changes.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.TrendLineType = (TrendLineType)v, "TrendLineType");
			}
		);

		#endregion // TrendLineTypeProperty

		#region UnknownValuePlottingProperty

		/// <summary>
		/// Identifies the UnknownValuePlotting dependency property.
		/// </summary>
		public static readonly DependencyProperty UnknownValuePlottingProperty = DependencyPropertyUtilities.Register(
					"UnknownValuePlotting",
			typeof(UnknownValuePlotting),
			typeof(XamDomainChart), 
			UnknownValuePlotting.Default,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Unknown value plotting defaults to Default from the UnknownValuePlotting enum,
				// which shares the property's name.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.UnknownValuePlotting = (UnknownValuePlotting)v, "UnknownValuePlotting");
			}
		);

		#endregion // UnknownValuePlottingProperty

		#region UseValueForAutoCalloutLabelsProperty

		/// <summary>
		/// Identifies the UseValueForAutoCalloutLabels dependency property.
		/// </summary>
		public static readonly DependencyProperty UseValueForAutoCalloutLabelsProperty = DependencyPropertyUtilities.Register(
					"UseValueForAutoCalloutLabels",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Using the value for auto callout labels defaults to true.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.UseValueForAutoCalloutLabels = (bool)v, "UseValueForAutoCalloutLabels");
			}
		);

		#endregion // UseValueForAutoCalloutLabelsProperty

		#region ValueLinesProperty

		/// <summary>
		/// Identifies the ValueLines dependency property.
		/// </summary>
		public static readonly DependencyProperty ValueLinesProperty = DependencyPropertyUtilities.Register(
					"ValueLines",
			typeof(ValueModeCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value lines are held as a ValueModeCollection reference, null by default.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ValueLines = (ValueModeCollection)v, "ValueLines");
			}
		);

		#endregion // ValueLinesProperty

		#region ValueLinesBrushesProperty

		/// <summary>
		/// Identifies the ValueLinesBrushes dependency property.
		/// </summary>
		public static readonly DependencyProperty ValueLinesBrushesProperty = DependencyPropertyUtilities.Register(
					"ValueLinesBrushes",
			typeof(BrushCollection),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value line brushes are forwarded as a BrushCollection reference.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ValueLinesBrushes = (BrushCollection)v, "ValueLinesBrushes");
			}
		);

		#endregion // ValueLinesBrushesProperty

		#region ValueLinesThicknessProperty

		/// <summary>
		/// Identifies the ValueLinesThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty ValueLinesThicknessProperty = DependencyPropertyUtilities.Register(
					"ValueLinesThickness",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Value line thickness is NaN until set.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.ValueLinesThickness = (double)v, "ValueLinesThickness");
			}
		);

		#endregion // ValueLinesThicknessProperty
		#region VerticalViewScrollbarCornerRadiusProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarCornerRadius dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarCornerRadiusProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarCornerRadius",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical scrollbar corner radius is NaN until set. It mirrors the horizontal
				// setting with a separate member.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarCornerRadius = (double)v, "VerticalViewScrollbarCornerRadius");
			}
		);

		#endregion // VerticalViewScrollbarCornerRadiusProperty

		#region VerticalViewScrollbarFillProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarFill dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarFillProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarFill",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Vertical scrollbar fill brush forwarded unchanged.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarFill = (Brush)v, "VerticalViewScrollbarFill");
			}
		);

		#endregion // VerticalViewScrollbarFillProperty

		#region VerticalViewScrollbarInsetProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarInset dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarInsetProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarInset",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical scrollbar inset defaults to NaN.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarInset = (double)v, "VerticalViewScrollbarInset");
			}
		);

		#endregion // VerticalViewScrollbarInsetProperty

		#region VerticalViewScrollbarMaxOpacityProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarMaxOpacity dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarMaxOpacityProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarMaxOpacity",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical maximum opacity defaults to NaN and is forwarded without clamping.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarMaxOpacity = (double)v, "VerticalViewScrollbarMaxOpacity");
			}
		);

		#endregion // VerticalViewScrollbarMaxOpacityProperty

		#region VerticalViewScrollbarModeProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarMode dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarModeProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarMode",
			typeof(SeriesViewerScrollbarMode),
			typeof(XamDomainChart), 
			SeriesViewerScrollbarMode.None,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical scrollbar mode defaults to None, the same as the horizontal one.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarMode = (SeriesViewerScrollbarMode)v, "VerticalViewScrollbarMode");
			}
		);

		#endregion // VerticalViewScrollbarModeProperty

		#region VerticalViewScrollbarOutlineProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarOutline dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarOutlineProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarOutline",
			typeof(Brush),
			typeof(XamDomainChart), 
			null,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Vertical scrollbar outline brush passed through.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarOutline = (Brush)v, "VerticalViewScrollbarOutline");
			}
		);

		#endregion // VerticalViewScrollbarOutlineProperty

		#region VerticalViewScrollbarPositionProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarPosition dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarPositionProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarPosition",
			typeof(SeriesViewerVerticalScrollbarPosition),
			typeof(XamDomainChart), 
			SeriesViewerVerticalScrollbarPosition.Auto,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical position defaults to Auto, using its own
				// SeriesViewerVerticalScrollbarPosition enum.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarPosition = (SeriesViewerVerticalScrollbarPosition)v, "VerticalViewScrollbarPosition");
			}
		);

		#endregion // VerticalViewScrollbarPositionProperty

		#region VerticalViewScrollbarShouldAddAutoTrackInsetsProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarShouldAddAutoTrackInsets dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarShouldAddAutoTrackInsetsProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarShouldAddAutoTrackInsets",
			typeof(bool),
			typeof(XamDomainChart), 
			true,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// Vertical auto track insets default to true.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarShouldAddAutoTrackInsets = (bool)v, "VerticalViewScrollbarShouldAddAutoTrackInsets");
			}
		);

		#endregion // VerticalViewScrollbarShouldAddAutoTrackInsetsProperty

		#region VerticalViewScrollbarStrokeThicknessProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarStrokeThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarStrokeThicknessProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarStrokeThickness",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical scrollbar stroke thickness is NaN until set.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarStrokeThickness = (double)v, "VerticalViewScrollbarStrokeThickness");
			}
		);

		#endregion // VerticalViewScrollbarStrokeThicknessProperty

		#region VerticalViewScrollbarTrackEndInsetProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarTrackEndInset dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarTrackEndInsetProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarTrackEndInset",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical track end inset defaults to NaN.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarTrackEndInset = (double)v, "VerticalViewScrollbarTrackEndInset");
			}
		);

		#endregion // VerticalViewScrollbarTrackEndInsetProperty

		#region VerticalViewScrollbarTrackStartInsetProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarTrackStartInset dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarTrackStartInsetProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarTrackStartInset",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical track start inset defaults to NaN.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarTrackStartInset = (double)v, "VerticalViewScrollbarTrackStartInset");
			}
		);

		#endregion // VerticalViewScrollbarTrackStartInsetProperty

		#region VerticalViewScrollbarWidthProperty

		/// <summary>
		/// Identifies the VerticalViewScrollbarWidth dependency property.
		/// </summary>
		public static readonly DependencyProperty VerticalViewScrollbarWidthProperty = DependencyPropertyUtilities.Register(
					"VerticalViewScrollbarWidth",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The vertical scrollbar width is NaN until set. It is the counterpart of
				// HorizontalViewScrollbarHeight.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.VerticalViewScrollbarWidth = (double)v, "VerticalViewScrollbarWidth");
			}
		);

		#endregion // VerticalViewScrollbarWidthProperty

		#region ViewportProperty

		/// <summary>
		/// Identifies the Viewport read-only dependency property.
		/// </summary>
		public static readonly DependencyPropertyKey ViewportPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
					"Viewport",
			typeof(Rect),
			typeof(XamDomainChart), 
			default(Rect)
		);

		/// <summary>
		/// Identifies the Viewport dependency property.
		/// </summary>
		public static readonly DependencyProperty ViewportProperty = ViewportPropertyKey.DependencyProperty;

		#endregion // ViewportProperty

		#region WindowRectProperty

		/// <summary>
		/// Identifies the WindowRect dependency property.
		/// </summary>
		public static readonly DependencyProperty WindowRectProperty = DependencyPropertyUtilities.Register(
					"WindowRect",
			typeof(Rect),
			typeof(XamDomainChart), 
			new Rect(0d, 0d, 1d, 1d),
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The window rectangle defaults to Rect(0, 0, 1, 1), which spans the full unit
				// square. Assigning Rect(0.25, 0, 0.5, 1) runs this callback and copies that
				// struct to Implementation.WindowRect.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.WindowRect = (Rect)v, "WindowRect");
			}
		);

		#endregion // WindowRectProperty

		#region WindowRectMinHeightProperty

		/// <summary>
		/// Identifies the WindowRectMinHeight dependency property.
		/// </summary>
		public static readonly DependencyProperty WindowRectMinHeightProperty = DependencyPropertyUtilities.Register(
					"WindowRectMinHeight",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The minimum window height is NaN until set and is forwarded as a double.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.WindowRectMinHeight = (double)v, "WindowRectMinHeight");
			}
		);

		#endregion // WindowRectMinHeightProperty

		#region WindowRectMinWidthProperty

		/// <summary>
		/// Identifies the WindowRectMinWidth dependency property.
		/// </summary>
		public static readonly DependencyProperty WindowRectMinWidthProperty = DependencyPropertyUtilities.Register(
					"WindowRectMinWidth",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The minimum window width is NaN until set.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.WindowRectMinWidth = (double)v, "WindowRectMinWidth");
			}
		);

		#endregion // WindowRectMinWidthProperty

		#region WindowSizeMinHeightProperty

		/// <summary>
		/// Identifies the WindowSizeMinHeight dependency property.
		/// </summary>
		public static readonly DependencyProperty WindowSizeMinHeightProperty = DependencyPropertyUtilities.Register(
					"WindowSizeMinHeight",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The minimum window size height is NaN by default. It is a separate member from
				// WindowRectMinHeight.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.WindowSizeMinHeight = (double)v, "WindowSizeMinHeight");
			}
		);

		#endregion // WindowSizeMinHeightProperty

		#region WindowSizeMinWidthProperty

		/// <summary>
		/// Identifies the WindowSizeMinWidth dependency property.
		/// </summary>
		public static readonly DependencyProperty WindowSizeMinWidthProperty = DependencyPropertyUtilities.Register(
					"WindowSizeMinWidth",
			typeof(double),
			typeof(XamDomainChart), 
			double.NaN,
			delegate(DependencyObject d, DependencyPropertyChangedEventArgs e )
			{
				// The minimum window size width is NaN by default and is the last of the forwarded
				// properties.
				SetInnerProperty<XamDomainChart>((XamDomainChart)d, e.NewValue, (c, v) => c.Implementation.WindowSizeMinWidth = (double)v, "WindowSizeMinWidth");
			}
		);

		#endregion // WindowSizeMinWidthProperty

		#endregion // Properties

		#region Constructors

		/// <summary>
		/// Initializes the static members of <see cref="XamDomainChart"/>.
		/// </summary>
		static XamDomainChart()
		{
			// Overriding DefaultStyleKey metadata makes WPF look up the implicit style keyed by
			// typeof(XamDomainChart). Derived chart types inherit this metadata unless they
			// override it themselves. The static constructor runs once, before the first instance
			// is created and before any static member is accessed.
			System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(XamDomainChart), new FrameworkPropertyMetadata(typeof(XamDomainChart)));
		}

		#endregion // Constructors

		#endregion // Statics
	}
}
