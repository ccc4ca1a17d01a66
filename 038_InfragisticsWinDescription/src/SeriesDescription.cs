/*
 * Holds several dozen independent values (strings, doubles, ints, bools and arrays) as public
 * properties on an abstract subclass of Description, so an instance always comes from a derived
 * class. Every settable property follows one pattern: a private field keeps the value, the getter
 * returns it as is, and the setter assigns it and then passes the property's PascalCase name to
 * the inherited MarkDirty. No getter or setter here touches another property's field, so
 * properties may be set in any order. The only computed member is the virtual Type, which returns
 * a fixed name that derived classes can replace.
 */
using System;

using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	#region SeriesDescription
	[DontHide]
	[DontObfuscate]
	public abstract class SeriesDescription : Description
	{
        #region Styling Properties

		/// <summary>
		/// Arrays are kept by reference. The setter holds on to the caller's array itself, so later
		/// edits to its elements show through the getter without ever running the setter or
		/// reaching MarkDirty.
		/// </summary>
		SeriesLayerPropertyOverlayDescription[] _highlightedValuesExtraPropertyOverlays;
		#region HighlightedValuesExtraPropertyOverlays

		/// <summary>
		/// ClientName carries the camelCase spelling of the property name, while MarkDirty below
		/// gets the PascalCase spelling. Both are string literals, so renaming the property updates
		/// neither of them.
		/// </summary>
		[ClientName("highlightedValuesExtraPropertyOverlays")]
		public SeriesLayerPropertyOverlayDescription[] HighlightedValuesExtraPropertyOverlays
		{
			get
			{
				// Returns null until something is assigned, because the empty constructor leaves
				// every field at its default.
				return this._highlightedValuesExtraPropertyOverlays;
			}
			set
			{
				// The field is written before MarkDirty runs, so anything MarkDirty does that
				// reads this property back sees the new value rather than the old one.
				this._highlightedValuesExtraPropertyOverlays = value;
				// No old-versus-new comparison comes first, so assigning the same array again, or
				// null over null, still calls MarkDirty.
				this.MarkDirty("HighlightedValuesExtraPropertyOverlays");
			}
		}

		#endregion //HighlightedValuesExtraPropertyOverlays	
    
		/// <summary>
		/// String settings like this one are stored verbatim. Null, empty or any other text goes in
		/// without trimming, parsing or a check against allowed values.
		/// </summary>
		string _dataSourceRef;
		#region DataSourceRef

		[ClientName("dataSourceRef")]
		public string DataSourceRef
		{
			get
			{
				return this._dataSourceRef;
			}
			set
			{
				this._dataSourceRef = value;
				this.MarkDirty("DataSourceRef");
			}
		}

		#endregion //DataSourceRef	
    
		/// <summary>
		/// This field is separate from _dataSourceRef; setting either one leaves the other and its
		/// MarkDirty name untouched.
		/// </summary>
		string _highlightedDataSourceRef;
		#region HighlightedDataSourceRef

		[ClientName("highlightedDataSourceRef")]
		public string HighlightedDataSourceRef
		{
			get
			{
				return this._highlightedDataSourceRef;
			}
			set
			{
				this._highlightedDataSourceRef = value;
				this.MarkDirty("HighlightedDataSourceRef");
			}
		}

		#endregion //HighlightedDataSourceRef	
    
		/// <summary>
		/// The legend-related strings from here through DiscreteLegendItemTemplateRef are
		/// independent fields. Setting LegendRef does not clear or fill any of the badge or
		/// template values.
		/// </summary>
		string _legendRef;
		#region LegendRef

		[ClientName("legendRef")]
		public string LegendRef
		{
			get
			{
				return this._legendRef;
			}
			set
			{
				this._legendRef = value;
				this.MarkDirty("LegendRef");
			}
		}

		#endregion //LegendRef	
    
		/// <summary>
		/// Typed as string rather than bool, so whatever text is assigned is kept without
		/// interpretation.
		/// </summary>
		string _legendItemVisibility;
		#region LegendItemVisibility

		[ClientName("legendItemVisibility")]
		public string LegendItemVisibility
		{
			get
			{
				return this._legendItemVisibility;
			}
			set
			{
				this._legendItemVisibility = value;
				this.MarkDirty("LegendItemVisibility");
			}
		}

		#endregion //LegendItemVisibility	
    
		string _legendItemBadgeTemplateRef;
		#region LegendItemBadgeTemplateRef

		[ClientName("legendItemBadgeTemplateRef")]
		public string LegendItemBadgeTemplateRef
		{
			get
			{
				return this._legendItemBadgeTemplateRef;
			}
			set
			{
				this._legendItemBadgeTemplateRef = value;
				this.MarkDirty("LegendItemBadgeTemplateRef");
			}
		}

		#endregion //LegendItemBadgeTemplateRef	
    
		/// <summary>
		/// The Actual-prefixed badge values are plain writable fields like the rest. Nothing in
		/// this class derives them from LegendItemBadgeTemplateRef, LegendItemBadgeShape or
		/// LegendItemBadgeMode; a caller must set them directly.
		/// </summary>
		string _actualLegendItemBadgeTemplateRef;
		#region ActualLegendItemBadgeTemplateRef

		[ClientName("actualLegendItemBadgeTemplateRef")]
		public string ActualLegendItemBadgeTemplateRef
		{
			get
			{
				return this._actualLegendItemBadgeTemplateRef;
			}
			set
			{
				this._actualLegendItemBadgeTemplateRef = value;
				this.MarkDirty("ActualLegendItemBadgeTemplateRef");
			}
		}

		#endregion //ActualLegendItemBadgeTemplateRef	
    
		string _actualLegendItemBadgeOutline;
		#region ActualLegendItemBadgeOutline

		[ClientName("actualLegendItemBadgeOutline")]
		public string ActualLegendItemBadgeOutline
		{
			get
			{
				return this._actualLegendItemBadgeOutline;
			}
			set
			{
				this._actualLegendItemBadgeOutline = value;
				this.MarkDirty("ActualLegendItemBadgeOutline");
			}
		}

		#endregion //ActualLegendItemBadgeOutline	
    
		string _actualLegendItemBadgeBrush;
		#region ActualLegendItemBadgeBrush

		[ClientName("actualLegendItemBadgeBrush")]
		public string ActualLegendItemBadgeBrush
		{
			get
			{
				return this._actualLegendItemBadgeBrush;
			}
			set
			{
				this._actualLegendItemBadgeBrush = value;
				this.MarkDirty("ActualLegendItemBadgeBrush");
			}
		}

		#endregion //ActualLegendItemBadgeBrush	
    
		/// <summary>
		/// Shape and mode are held as strings, so any text, including null, is accepted and
		/// returned unchanged.
		/// </summary>
		string _legendItemBadgeShape;
		#region LegendItemBadgeShape

		[ClientName("legendItemBadgeShape")]
		public string LegendItemBadgeShape
		{
			get
			{
				return this._legendItemBadgeShape;
			}
			set
			{
				this._legendItemBadgeShape = value;
				this.MarkDirty("LegendItemBadgeShape");
			}
		}

		#endregion //LegendItemBadgeShape	
    
		string _legendItemBadgeMode;
		#region LegendItemBadgeMode

		[ClientName("legendItemBadgeMode")]
		public string LegendItemBadgeMode
		{
			get
			{
				return this._legendItemBadgeMode;
			}
			set
			{
				this._legendItemBadgeMode = value;
				this.MarkDirty("LegendItemBadgeMode");
			}
		}

		#endregion //LegendItemBadgeMode	
    
		string _legendItemTemplateRef;
		#region LegendItemTemplateRef

		[ClientName("legendItemTemplateRef")]
		public string LegendItemTemplateRef
		{
			get
			{
				return this._legendItemTemplateRef;
			}
			set
			{
				this._legendItemTemplateRef = value;
				this.MarkDirty("LegendItemTemplateRef");
			}
		}

		#endregion //LegendItemTemplateRef	
    
		/// <summary>
		/// This is a field of its own, apart from _legendItemTemplateRef; both can hold different
		/// values at the same time.
		/// </summary>
		string _discreteLegendItemTemplateRef;
		#region DiscreteLegendItemTemplateRef

		[ClientName("discreteLegendItemTemplateRef")]
		public string DiscreteLegendItemTemplateRef
		{
			get
			{
				return this._discreteLegendItemTemplateRef;
			}
			set
			{
				this._discreteLegendItemTemplateRef = value;
				this.MarkDirty("DiscreteLegendItemTemplateRef");
			}
		}

		#endregion //DiscreteLegendItemTemplateRef	
    
		/// <summary>
		/// The general, in and out easing strings are three separate fields. Setting
		/// TransitionEasingFunctionRef does not copy its value into TransitionInEasingFunctionRef
		/// or TransitionOutEasingFunctionRef.
		/// </summary>
		string _transitionEasingFunctionRef;
		#region TransitionEasingFunctionRef

		[ClientName("transitionEasingFunctionRef")]
		public string TransitionEasingFunctionRef
		{
			get
			{
				return this._transitionEasingFunctionRef;
			}
			set
			{
				this._transitionEasingFunctionRef = value;
				this.MarkDirty("TransitionEasingFunctionRef");
			}
		}

		#endregion //TransitionEasingFunctionRef	
    
		string _transitionInEasingFunctionRef;
		#region TransitionInEasingFunctionRef

		[ClientName("transitionInEasingFunctionRef")]
		public string TransitionInEasingFunctionRef
		{
			get
			{
				return this._transitionInEasingFunctionRef;
			}
			set
			{
				this._transitionInEasingFunctionRef = value;
				this.MarkDirty("TransitionInEasingFunctionRef");
			}
		}

		#endregion //TransitionInEasingFunctionRef	
    
		string _transitionOutEasingFunctionRef;
		#region TransitionOutEasingFunctionRef

		[ClientName("transitionOutEasingFunctionRef")]
		public string TransitionOutEasingFunctionRef
		{
			get
			{
				return this._transitionOutEasingFunctionRef;
			}
			set
			{
				this._transitionOutEasingFunctionRef = value;
				this.MarkDirty("TransitionOutEasingFunctionRef");
			}
		}

		#endregion //TransitionOutEasingFunctionRef	
    
		/// <summary>
		/// An int that starts at 0. Any int, negative ones included, is stored as given, since the
		/// setter applies no range check.
		/// </summary>
		int _transitionDuration;
		#region TransitionDuration

		[ClientName("transitionDuration")]
		public int TransitionDuration
		{
			get
			{
				return this._transitionDuration;
			}
			set
			{
				this._transitionDuration = value;
				this.MarkDirty("TransitionDuration");
			}
		}

		#endregion //TransitionDuration	
    
		/// <summary>
		/// ActualResolution and Resolution below both start at 0.0 and are not linked. For example,
		/// setting Resolution to 2.5 leaves ActualResolution at 0.0 until it is assigned itself.
		/// </summary>
		double _actualResolution;
		#region ActualResolution

		[ClientName("actualResolution")]
		public double ActualResolution
		{
			get
			{
				return this._actualResolution;
			}
			set
			{
				this._actualResolution = value;
				this.MarkDirty("ActualResolution");
			}
		}

		#endregion //ActualResolution	
    
		double _resolution;
		#region Resolution

		[ClientName("resolution")]
		public double Resolution
		{
			get
			{
				return this._resolution;
			}
			set
			{
				this._resolution = value;
				this.MarkDirty("Resolution");
			}
		}

		#endregion //Resolution	
    
		/// <summary>
		/// The four margins each have their own field and MarkDirty name, so setting all four sides
		/// makes four separate MarkDirty calls, one per property.
		/// </summary>
		double _visibleRangeMarginTop;
		#region VisibleRangeMarginTop

		[ClientName("visibleRangeMarginTop")]
		public double VisibleRangeMarginTop
		{
			get
			{
				return this._visibleRangeMarginTop;
			}
			set
			{
				this._visibleRangeMarginTop = value;
				this.MarkDirty("VisibleRangeMarginTop");
			}
		}

		#endregion //VisibleRangeMarginTop	
    
		double _visibleRangeMarginBottom;
		#region VisibleRangeMarginBottom

		[ClientName("visibleRangeMarginBottom")]
		public double VisibleRangeMarginBottom
		{
			get
			{
				return this._visibleRangeMarginBottom;
			}
			set
			{
				this._visibleRangeMarginBottom = value;
				this.MarkDirty("VisibleRangeMarginBottom");
			}
		}

		#endregion //VisibleRangeMarginBottom	
    
		double _visibleRangeMarginLeft;
		#region VisibleRangeMarginLeft

		[ClientName("visibleRangeMarginLeft")]
		public double VisibleRangeMarginLeft
		{
			get
			{
				return this._visibleRangeMarginLeft;
			}
			set
			{
				this._visibleRangeMarginLeft = value;
				this.MarkDirty("VisibleRangeMarginLeft");
			}
		}

		#endregion //VisibleRangeMarginLeft	
    
		double _visibleRangeMarginRight;
		#region VisibleRangeMarginRight

		[ClientName("visibleRangeMarginRight")]
		public double VisibleRangeMarginRight
		{
			get
			{
				return this._visibleRangeMarginRight;
			}
			set
			{
				this._visibleRangeMarginRight = value;
				this.MarkDirty("VisibleRangeMarginRight");
			}
		}

		#endregion //VisibleRangeMarginRight	
    
		/// <summary>
		/// Null until assigned. Nothing in this class combines the suffix with Title.
		/// </summary>
		string _highlightedTitleSuffix;
		#region HighlightedTitleSuffix

		[ClientName("highlightedTitleSuffix")]
		public string HighlightedTitleSuffix
		{
			get
			{
				return this._highlightedTitleSuffix;
			}
			set
			{
				this._highlightedTitleSuffix = value;
				this.MarkDirty("HighlightedTitleSuffix");
			}
		}

		#endregion //HighlightedTitleSuffix	
    
		/// <summary>
		/// Brush, ActualBrush and SafeActualBrush are three separate strings. Setting Brush to some
		/// text leaves ActualBrush and SafeActualBrush at null unless they are set too.
		/// </summary>
		string _brush;
		#region Brush

		[ClientName("brush")]
		public string Brush
		{
			get
			{
				return this._brush;
			}
			set
			{
				this._brush = value;
				this.MarkDirty("Brush");
			}
		}

		#endregion //Brush	
    
		string _actualBrush;
		#region ActualBrush

		[ClientName("actualBrush")]
		public string ActualBrush
		{
			get
			{
				return this._actualBrush;
			}
			set
			{
				this._actualBrush = value;
				this.MarkDirty("ActualBrush");
			}
		}

		#endregion //ActualBrush	
    
		/// <summary>
		/// Stored as given. This class neither derives it from ActualBrush nor reads
		/// ShouldShiftOpacityForSafeActualBrush when it is assigned.
		/// </summary>
		string _safeActualBrush;
		#region SafeActualBrush

		[ClientName("safeActualBrush")]
		public string SafeActualBrush
		{
			get
			{
				return this._safeActualBrush;
			}
			set
			{
				this._safeActualBrush = value;
				this.MarkDirty("SafeActualBrush");
			}
		}

		#endregion //SafeActualBrush	
    
		/// <summary>
		/// Outline and ActualOutline follow the same split as the brush pair, with no value copied
		/// between them.
		/// </summary>
		string _outline;
		#region Outline

		[ClientName("outline")]
		public string Outline
		{
			get
			{
				return this._outline;
			}
			set
			{
				this._outline = value;
				this.MarkDirty("Outline");
			}
		}

		#endregion //Outline	
    
		string _actualOutline;
		#region ActualOutline

		[ClientName("actualOutline")]
		public string ActualOutline
		{
			get
			{
				return this._actualOutline;
			}
			set
			{
				this._actualOutline = value;
				this.MarkDirty("ActualOutline");
			}
		}

		#endregion //ActualOutline	
    
		/// <summary>
		/// A string like LineCap further down; the two are separate fields and are set separately.
		/// </summary>
		string _lineJoin;
		#region LineJoin

		[ClientName("lineJoin")]
		public string LineJoin
		{
			get
			{
				return this._lineJoin;
			}
			set
			{
				this._lineJoin = value;
				this.MarkDirty("LineJoin");
			}
		}

		#endregion //LineJoin	
    
		/// <summary>
		/// A mode held as text, with no parsing or validation at this point.
		/// </summary>
		string _highlightedValuesDisplayMode;
		#region HighlightedValuesDisplayMode

		[ClientName("highlightedValuesDisplayMode")]
		public string HighlightedValuesDisplayMode
		{
			get
			{
				return this._highlightedValuesDisplayMode;
			}
			set
			{
				this._highlightedValuesDisplayMode = value;
				this.MarkDirty("HighlightedValuesDisplayMode");
			}
		}

		#endregion //HighlightedValuesDisplayMode	
    
		/// <summary>
		/// Starts false, like every bool field here, because the constructor sets nothing.
		/// </summary>
		bool _shouldAnimateOnDataSourceSwap;
		#region ShouldAnimateOnDataSourceSwap

		[ClientName("shouldAnimateOnDataSourceSwap")]
		public bool ShouldAnimateOnDataSourceSwap
		{
			get
			{
				return this._shouldAnimateOnDataSourceSwap;
			}
			set
			{
				this._shouldAnimateOnDataSourceSwap = value;
				this.MarkDirty("ShouldAnimateOnDataSourceSwap");
			}
		}

		#endregion //ShouldAnimateOnDataSourceSwap	
    
		/// <summary>
		/// Thickness and ActualThickness are independent doubles starting at 0. Negative or NaN
		/// values are stored as given.
		/// </summary>
		double _thickness;
		#region Thickness

		[ClientName("thickness")]
		public double Thickness
		{
			get
			{
				return this._thickness;
			}
			set
			{
				this._thickness = value;
				this.MarkDirty("Thickness");
			}
		}

		#endregion //Thickness	
    
		double _actualThickness;
		#region ActualThickness

		[ClientName("actualThickness")]
		public double ActualThickness
		{
			get
			{
				return this._actualThickness;
			}
			set
			{
				this._actualThickness = value;
				this.MarkDirty("ActualThickness");
			}
		}

		#endregion //ActualThickness	
    
		/// <summary>
		/// Null until assigned. Arrays keep the reference rule noted at the top: after DashArray =
		/// arr with arr = {4, 2}, setting arr[0] = 6 makes the getter return {6, 2}, yet MarkDirty
		/// was only called once, at assignment.
		/// </summary>
		double[] _dashArray;
		#region DashArray

		[ClientName("dashArray")]
		public double[] DashArray
		{
			get
			{
				return this._dashArray;
			}
			set
			{
				this._dashArray = value;
				this.MarkDirty("DashArray");
			}
		}

		#endregion //DashArray	
    
		/// <summary>
		/// Held as a string and not derived from IsHighlightingEnabled or
		/// IsComponentHighlightingModeIgnored.
		/// </summary>
		string _actualHighlightingMode;
		#region ActualHighlightingMode

		[ClientName("actualHighlightingMode")]
		public string ActualHighlightingMode
		{
			get
			{
				return this._actualHighlightingMode;
			}
			set
			{
				this._actualHighlightingMode = value;
				this.MarkDirty("ActualHighlightingMode");
			}
		}

		#endregion //ActualHighlightingMode	
    
		/// <summary>
		/// The four fade-opacity doubles, two of them Actual-prefixed, all start at 0.0 and are not
		/// clamped. A value such as 1.5 or -0.2 is stored exactly.
		/// </summary>
		double _actualHighlightedValuesFadeOpacity;
		#region ActualHighlightedValuesFadeOpacity

		[ClientName("actualHighlightedValuesFadeOpacity")]
		public double ActualHighlightedValuesFadeOpacity
		{
			get
			{
				return this._actualHighlightedValuesFadeOpacity;
			}
			set
			{
				this._actualHighlightedValuesFadeOpacity = value;
				this.MarkDirty("ActualHighlightedValuesFadeOpacity");
			}
		}

		#endregion //ActualHighlightedValuesFadeOpacity	
    
		double _highlightedValuesFadeOpacity;
		#region HighlightedValuesFadeOpacity

		[ClientName("highlightedValuesFadeOpacity")]
		public double HighlightedValuesFadeOpacity
		{
			get
			{
				return this._highlightedValuesFadeOpacity;
			}
			set
			{
				this._highlightedValuesFadeOpacity = value;
				this.MarkDirty("HighlightedValuesFadeOpacity");
			}
		}

		#endregion //HighlightedValuesFadeOpacity	
    
		double _actualHighlightingFadeOpacity;
		#region ActualHighlightingFadeOpacity

		[ClientName("actualHighlightingFadeOpacity")]
		public double ActualHighlightingFadeOpacity
		{
			get
			{
				return this._actualHighlightingFadeOpacity;
			}
			set
			{
				this._actualHighlightingFadeOpacity = value;
				this.MarkDirty("ActualHighlightingFadeOpacity");
			}
		}

		#endregion //ActualHighlightingFadeOpacity	
    
		double _highlightingFadeOpacity;
		#region HighlightingFadeOpacity

		[ClientName("highlightingFadeOpacity")]
		public double HighlightingFadeOpacity
		{
			get
			{
				return this._highlightingFadeOpacity;
			}
			set
			{
				this._highlightingFadeOpacity = value;
				this.MarkDirty("HighlightingFadeOpacity");
			}
		}

		#endregion //HighlightingFadeOpacity	
    
		/// <summary>
		/// A bool writable like any other; this class computes it from nothing.
		/// </summary>
		bool _isActualLegendFinancial;
		#region IsActualLegendFinancial

		[ClientName("isActualLegendFinancial")]
		public bool IsActualLegendFinancial
		{
			get
			{
				return this._isActualLegendFinancial;
			}
			set
			{
				this._isActualLegendFinancial = value;
				this.MarkDirty("IsActualLegendFinancial");
			}
		}

		#endregion //IsActualLegendFinancial	
    
		/// <summary>
		/// Independent of IsHighlightingEnabled below. Each flag holds its own value and sends its
		/// own MarkDirty name.
		/// </summary>
		bool _isComponentHighlightingModeIgnored;
		#region IsComponentHighlightingModeIgnored

		[ClientName("isComponentHighlightingModeIgnored")]
		public bool IsComponentHighlightingModeIgnored
		{
			get
			{
				return this._isComponentHighlightingModeIgnored;
			}
			set
			{
				this._isComponentHighlightingModeIgnored = value;
				this.MarkDirty("IsComponentHighlightingModeIgnored");
			}
		}

		#endregion //IsComponentHighlightingModeIgnored	
    
		bool _isHighlightingEnabled;
		#region IsHighlightingEnabled

		[ClientName("isHighlightingEnabled")]
		public bool IsHighlightingEnabled
		{
			get
			{
				return this._isHighlightingEnabled;
			}
			set
			{
				this._isHighlightingEnabled = value;
				this.MarkDirty("IsHighlightingEnabled");
			}
		}

		#endregion //IsHighlightingEnabled	
    
		bool _shouldShiftOpacityForSafeActualBrush;
		#region ShouldShiftOpacityForSafeActualBrush

		[ClientName("shouldShiftOpacityForSafeActualBrush")]
		public bool ShouldShiftOpacityForSafeActualBrush
		{
			get
			{
				return this._shouldShiftOpacityForSafeActualBrush;
			}
			set
			{
				this._shouldShiftOpacityForSafeActualBrush = value;
				this.MarkDirty("ShouldShiftOpacityForSafeActualBrush");
			}
		}

		#endregion //ShouldShiftOpacityForSafeActualBrush	
    
		/// <summary>
		/// Starts false, so a fresh instance reports this flag off until it is set.
		/// </summary>
		bool _shouldHideAutoCallouts;
		#region ShouldHideAutoCallouts

		[ClientName("shouldHideAutoCallouts")]
		public bool ShouldHideAutoCallouts
		{
			get
			{
				return this._shouldHideAutoCallouts;
			}
			set
			{
				this._shouldHideAutoCallouts = value;
				this.MarkDirty("ShouldHideAutoCallouts");
			}
		}

		#endregion //ShouldHideAutoCallouts	
    
		/// <summary>
		/// The six shadow properties, from this flag through ShadowOffsetY, are independent.
		/// Setting ShadowBlur or ShadowColor does not turn IsDropShadowEnabled on.
		/// </summary>
		bool _isDropShadowEnabled;
		#region IsDropShadowEnabled

		[ClientName("isDropShadowEnabled")]
		public bool IsDropShadowEnabled
		{
			get
			{
				return this._isDropShadowEnabled;
			}
			set
			{
				this._isDropShadowEnabled = value;
				this.MarkDirty("IsDropShadowEnabled");
			}
		}

		#endregion //IsDropShadowEnabled	
    
		double _shadowBlur;
		#region ShadowBlur

		[ClientName("shadowBlur")]
		public double ShadowBlur
		{
			get
			{
				return this._shadowBlur;
			}
			set
			{
				this._shadowBlur = value;
				this.MarkDirty("ShadowBlur");
			}
		}

		#endregion //ShadowBlur	
    
		string _shadowColor;
		#region ShadowColor

		[ClientName("shadowColor")]
		public string ShadowColor
		{
			get
			{
				return this._shadowColor;
			}
			set
			{
				this._shadowColor = value;
				this.MarkDirty("ShadowColor");
			}
		}

		#endregion //ShadowColor	
    
		/// <summary>
		/// Starts false. Its setter does not check IsDropShadowEnabled.
		/// </summary>
		bool _useSingleShadow;
		#region UseSingleShadow

		[ClientName("useSingleShadow")]
		public bool UseSingleShadow
		{
			get
			{
				return this._useSingleShadow;
			}
			set
			{
				this._useSingleShadow = value;
				this.MarkDirty("UseSingleShadow");
			}
		}

		#endregion //UseSingleShadow	
    
		/// <summary>
		/// The X and Y offsets are separate doubles starting at 0, so setting one leaves the other
		/// at whatever it held before.
		/// </summary>
		double _shadowOffsetX;
		#region ShadowOffsetX

		[ClientName("shadowOffsetX")]
		public double ShadowOffsetX
		{
			get
			{
				return this._shadowOffsetX;
			}
			set
			{
				this._shadowOffsetX = value;
				this.MarkDirty("ShadowOffsetX");
			}
		}

		#endregion //ShadowOffsetX	
    
		double _shadowOffsetY;
		#region ShadowOffsetY

		[ClientName("shadowOffsetY")]
		public double ShadowOffsetY
		{
			get
			{
				return this._shadowOffsetY;
			}
			set
			{
				this._shadowOffsetY = value;
				this.MarkDirty("ShadowOffsetY");
			}
		}

		#endregion //ShadowOffsetY	
    
		/// <summary>
		/// AreaFillOpacity and ActualAreaFillOpacity start at 0.0 and are independent. A range such
		/// as 0 to 1 is not enforced here.
		/// </summary>
		double _areaFillOpacity;
		#region AreaFillOpacity

		[ClientName("areaFillOpacity")]
		public double AreaFillOpacity
		{
			get
			{
				return this._areaFillOpacity;
			}
			set
			{
				this._areaFillOpacity = value;
				this.MarkDirty("AreaFillOpacity");
			}
		}

		#endregion //AreaFillOpacity	
    
		double _actualAreaFillOpacity;
		#region ActualAreaFillOpacity

		[ClientName("actualAreaFillOpacity")]
		public double ActualAreaFillOpacity
		{
			get
			{
				return this._actualAreaFillOpacity;
			}
			set
			{
				this._actualAreaFillOpacity = value;
				this.MarkDirty("ActualAreaFillOpacity");
			}
		}

		#endregion //ActualAreaFillOpacity	
    
		/// <summary>
		/// The marker pair mirrors the area pair: two unclamped doubles, with no value passed
		/// between them.
		/// </summary>
		double _markerFillOpacity;
		#region MarkerFillOpacity

		[ClientName("markerFillOpacity")]
		public double MarkerFillOpacity
		{
			get
			{
				return this._markerFillOpacity;
			}
			set
			{
				this._markerFillOpacity = value;
				this.MarkDirty("MarkerFillOpacity");
			}
		}

		#endregion //MarkerFillOpacity	
    
		double _actualMarkerFillOpacity;
		#region ActualMarkerFillOpacity

		[ClientName("actualMarkerFillOpacity")]
		public double ActualMarkerFillOpacity
		{
			get
			{
				return this._actualMarkerFillOpacity;
			}
			set
			{
				this._actualMarkerFillOpacity = value;
				this.MarkDirty("ActualMarkerFillOpacity");
			}
		}

		#endregion //ActualMarkerFillOpacity	
    
		/// <summary>
		/// IsDefaultToolTipSelected and ShowDefaultTooltip below, with their different casing, are
		/// two distinct bools. Setting one does not change the other.
		/// </summary>
		bool _isDefaultToolTipSelected;
		#region IsDefaultToolTipSelected

		[ClientName("isDefaultToolTipSelected")]
		public bool IsDefaultToolTipSelected
		{
			get
			{
				return this._isDefaultToolTipSelected;
			}
			set
			{
				this._isDefaultToolTipSelected = value;
				this.MarkDirty("IsDefaultToolTipSelected");
			}
		}

		#endregion //IsDefaultToolTipSelected	
    
		bool _showDefaultTooltip;
		#region ShowDefaultTooltip

		[ClientName("showDefaultTooltip")]
		public bool ShowDefaultTooltip
		{
			get
			{
				return this._showDefaultTooltip;
			}
			set
			{
				this._showDefaultTooltip = value;
				this.MarkDirty("ShowDefaultTooltip");
			}
		}

		#endregion //ShowDefaultTooltip	

        #endregion //Styling Properties

        #region Constructor

		/// <summary>
		/// Sets nothing, so fields take their language defaults: null for strings and arrays, 0 for
		/// int and double, false for bool. A new instance therefore reports Opacity 0 and
		/// Visibility null. Because the class is abstract, this runs only as part of a derived
		/// constructor.
		/// </summary>
		public SeriesDescription()
		{
		}
	
        #endregion //Constructor

        #region Descendant Type Name

        /// <summary>
        /// Computed and read-only, with no backing field and no setter, so it never calls
        /// MarkDirty. A derived class that does not override it reports "Series".
        /// </summary>
        public virtual string Type { get { return "Series"; }}
		#endregion //Descendant Type Name

		#region Other Properties
		/// <summary>
		/// The properties in this region use the same field, getter and MarkDirty pattern as the
		/// styling region; only the grouping differs.
		/// </summary>
		string _visibleRangeMode;
		#region VisibleRangeMode

		[ClientName("visibleRangeMode")]
		public string VisibleRangeMode
		{
			get
			{
				return this._visibleRangeMode;
			}
			set
			{
				this._visibleRangeMode = value;
				this.MarkDirty("VisibleRangeMode");
			}
		}

		#endregion //VisibleRangeMode	
    
		/// <summary>
		/// Kept as text and not tied to Outline or ActualOutline.
		/// </summary>
		string _outlineMode;
		#region OutlineMode

		[ClientName("outlineMode")]
		public string OutlineMode
		{
			get
			{
				return this._outlineMode;
			}
			set
			{
				this._outlineMode = value;
				this.MarkDirty("OutlineMode");
			}
		}

		#endregion //OutlineMode	
    
		/// <summary>
		/// TransitionInDuration and TransitionOutDuration are separate ints, apart from
		/// TransitionDuration. Setting TransitionDuration to 500 leaves both of them at 0.
		/// </summary>
		int _transitionInDuration;
		#region TransitionInDuration

		[ClientName("transitionInDuration")]
		public int TransitionInDuration
		{
			get
			{
				return this._transitionInDuration;
			}
			set
			{
				this._transitionInDuration = value;
				this.MarkDirty("TransitionInDuration");
			}
		}

		#endregion //TransitionInDuration	
    
		int _transitionOutDuration;
		#region TransitionOutDuration

		[ClientName("transitionOutDuration")]
		public int TransitionOutDuration
		{
			get
			{
				return this._transitionOutDuration;
			}
			set
			{
				this._transitionOutDuration = value;
				this.MarkDirty("TransitionOutDuration");
			}
		}

		#endregion //TransitionOutDuration	
    
		/// <summary>
		/// The in and out speed types are independent strings, stored without checking.
		/// </summary>
		string _transitionInSpeedType;
		#region TransitionInSpeedType

		[ClientName("transitionInSpeedType")]
		public string TransitionInSpeedType
		{
			get
			{
				return this._transitionInSpeedType;
			}
			set
			{
				this._transitionInSpeedType = value;
				this.MarkDirty("TransitionInSpeedType");
			}
		}

		#endregion //TransitionInSpeedType	
    
		string _transitionOutSpeedType;
		#region TransitionOutSpeedType

		[ClientName("transitionOutSpeedType")]
		public string TransitionOutSpeedType
		{
			get
			{
				return this._transitionOutSpeedType;
			}
			set
			{
				this._transitionOutSpeedType = value;
				this.MarkDirty("TransitionOutSpeedType");
			}
		}

		#endregion //TransitionOutSpeedType	
    
		string _lineCap;
		#region LineCap

		[ClientName("lineCap")]
		public string LineCap
		{
			get
			{
				return this._lineCap;
			}
			set
			{
				this._lineCap = value;
				this.MarkDirty("LineCap");
			}
		}

		#endregion //LineCap	
    
		/// <summary>
		/// Starts false. Nothing here reads it when other properties change.
		/// </summary>
		bool _mouseOverEnabled;
		#region MouseOverEnabled

		[ClientName("mouseOverEnabled")]
		public bool MouseOverEnabled
		{
			get
			{
				return this._mouseOverEnabled;
			}
			set
			{
				this._mouseOverEnabled = value;
				this.MarkDirty("MouseOverEnabled");
			}
		}

		#endregion //MouseOverEnabled	
    
		string _coercionMethodsRef;
		#region CoercionMethodsRef

		[ClientName("coercionMethodsRef")]
		public string CoercionMethodsRef
		{
			get
			{
				return this._coercionMethodsRef;
			}
			set
			{
				this._coercionMethodsRef = value;
				this.MarkDirty("CoercionMethodsRef");
			}
		}

		#endregion //CoercionMethodsRef	
    
		/// <summary>
		/// A bool that starts false and is stored as given.
		/// </summary>
		bool _expectFunctions;
		#region ExpectFunctions

		[ClientName("expectFunctions")]
		public bool ExpectFunctions
		{
			get
			{
				return this._expectFunctions;
			}
			set
			{
				this._expectFunctions = value;
				this.MarkDirty("ExpectFunctions");
			}
		}

		#endregion //ExpectFunctions	
    
		/// <summary>
		/// HitTestMode and ActualHitTestMode follow the requested-versus-Actual split seen
		/// elsewhere: two independent strings with no resolution logic in this class.
		/// </summary>
		string _hitTestMode;
		#region HitTestMode

		[ClientName("hitTestMode")]
		public string HitTestMode
		{
			get
			{
				return this._hitTestMode;
			}
			set
			{
				this._hitTestMode = value;
				this.MarkDirty("HitTestMode");
			}
		}

		#endregion //HitTestMode	
    
		string _actualHitTestMode;
		#region ActualHitTestMode

		[ClientName("actualHitTestMode")]
		public string ActualHitTestMode
		{
			get
			{
				return this._actualHitTestMode;
			}
			set
			{
				this._actualHitTestMode = value;
				this.MarkDirty("ActualHitTestMode");
			}
		}

		#endregion //ActualHitTestMode	
    
		/// <summary>
		/// FinalValue and PercentChange below are stored doubles. Nothing here computes
		/// PercentChange from FinalValue, so each holds whatever was last assigned, 0 by default.
		/// </summary>
		double _finalValue;
		#region FinalValue

		[ClientName("finalValue")]
		public double FinalValue
		{
			get
			{
				return this._finalValue;
			}
			set
			{
				this._finalValue = value;
				this.MarkDirty("FinalValue");
			}
		}

		#endregion //FinalValue	
    
		double _percentChange;
		#region PercentChange

		[ClientName("percentChange")]
		public double PercentChange
		{
			get
			{
				return this._percentChange;
			}
			set
			{
				this._percentChange = value;
				this.MarkDirty("PercentChange");
			}
		}

		#endregion //PercentChange	
    
		/// <summary>
		/// Layers and ActualLayers are separate array references that both start null. Assigning
		/// Layers does not populate ActualLayers, and element edits bypass MarkDirty as noted for
		/// arrays above.
		/// </summary>
		SeriesLayerDescription[] _layers;
		#region Layers

		[ClientName("layers")]
		public SeriesLayerDescription[] Layers
		{
			get
			{
				return this._layers;
			}
			set
			{
				this._layers = value;
				this.MarkDirty("Layers");
			}
		}

		#endregion //Layers	
    
		SeriesLayerDescription[] _actualLayers;
		#region ActualLayers

		[ClientName("actualLayers")]
		public SeriesLayerDescription[] ActualLayers
		{
			get
			{
				return this._actualLayers;
			}
			set
			{
				this._actualLayers = value;
				this.MarkDirty("ActualLayers");
			}
		}

		#endregion //ActualLayers	
    
		/// <summary>
		/// Starts at 0.0, not 1.0, because the constructor sets no defaults. The value is not
		/// clamped.
		/// </summary>
		double _opacity;
		#region Opacity

		[ClientName("opacity")]
		public double Opacity
		{
			get
			{
				return this._opacity;
			}
			set
			{
				this._opacity = value;
				this.MarkDirty("Opacity");
			}
		}

		#endregion //Opacity	
    
		/// <summary>
		/// Visibility is text here, not a bool; any string is accepted.
		/// </summary>
		string _visibility;
		#region Visibility

		[ClientName("visibility")]
		public string Visibility
		{
			get
			{
				return this._visibility;
			}
			set
			{
				this._visibility = value;
				this.MarkDirty("Visibility");
			}
		}

		#endregion //Visibility	
    
		/// <summary>
		/// The backing field is named _renderRequested while the property is RenderRequestedRef.
		/// MarkDirty and ClientName use the property's name, not the field's.
		/// </summary>
		string _renderRequested;
		#region RenderRequestedRef

		/// <summary>
		/// The only property in this class that carries NativeProperty in addition to ClientName.
		/// </summary>
		[NativeProperty]
		[ClientName("renderRequestedRef")]
		public string RenderRequestedRef
		{
			get
			{
				return this._renderRequested;
			}
			set
			{
				this._renderRequested = value;
				this.MarkDirty("RenderRequestedRef");
			}
		}

		#endregion //RenderRequestedRef	
    
		/// <summary>
		/// Null until set, like every other string field here.
		/// </summary>
		string _tooltipTemplateRef;
		#region TooltipTemplateRef

		[ClientName("tooltipTemplateRef")]
		public string TooltipTemplateRef
		{
			get
			{
				return this._tooltipTemplateRef;
			}
			set
			{
				this._tooltipTemplateRef = value;
				this.MarkDirty("TooltipTemplateRef");
			}
		}

		#endregion //TooltipTemplateRef	
    
		string _title;
		#region Title

		/// <summary>
		/// The only property in this class declared without a ClientName attribute. Its setter
		/// still passes "Title" to MarkDirty, the same as the others.
		/// </summary>
		public string Title
		{
			get
			{
				return this._title;
			}
			set
			{
				this._title = value;
				this.MarkDirty("Title");
			}
		}

		#endregion //Title	

		#endregion // Other Properties
	}
	#endregion //SeriesDescription
}
