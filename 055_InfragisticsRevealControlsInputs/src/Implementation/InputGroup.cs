/*
 * Holds the implementation state behind an input-group widget: the link to its XamInputGroup
 * counterpart, string keys for theme values and for property change names, and backing fields for
 * styling, interaction state and animations. The counterpart is built on demand through the
 * IWidgetInternalObject interface. It receives this instance and one change notification before it
 * is handed out. Styling names come in parallel groups: a plain group, an Actual group, and one
 * group each prefixed LineType, BoxType, BorderType and SearchType, all naming the same aspects,
 * such as border width, underline color and opacity. Brush fields hold the color aspects. The
 * expanded, hovered and focused states each pair a value with a second flag, and three key-frame
 * animations each have a dirty flag.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    [JsonAPIWidget("InputGroup")]
    [MainWidget("InputGroup")]
    [TSWidget("XInputGroup")]
    [BlazorIgnore]
    [WpfWidget("XamInputGroup")]
    [UwpWidget("XamInputGroup")]
    [Widget("InputGroup")]
    [WidgetElement]
    [WidgetDependencyProperty]
    [TSClientName("XInputGroup", AllowObfuscation = true)]

    [XamWrapper]
    internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged
    {
        #region Constructor

        /// <summary>
        /// Builds a new XamInputGroup around this instance. Being internal virtual, a derived
        /// implementation can return its own wrapper type. The interface getter below calls it
        /// whenever the ExternalObject field is null.
        /// </summary>
        internal virtual XamInputGroup CreateExternalObject() 
        {
            // Passing this ties the wrapper to this implementation object, so changes made here
            // can be relayed to that wrapper.
            XamInputGroup externalObject = new XamInputGroup(this);
            // Runs before the wrapper is returned, so the caller never gets a wrapper that has not
            // yet received this first notification. The argument is string.Empty rather than the
            // name of one property.
            externalObject.OnImplementation_PropertyChanged(string.Empty);
            return externalObject;
        }

        #endregion Constructor

        #region IWidgetInternalObject interface

        /// <summary>
        /// Starts null. The field and the explicit interface property below share the name
        /// ExternalObject. Code holding an InputGroup reference reads this field, while code
        /// holding an IWidgetInternalObject reference goes through the property.
        /// </summary>
        internal XamInputGroup ExternalObject = null;

        /// <summary>
        /// Implemented explicitly, so it is reachable only through the interface and does not clash
        /// with the field of the same name. Its type is object, so interface callers must cast it
        /// to use it as a XamInputGroup.
        /// </summary>
        object IWidgetInternalObject.ExternalObject 
        {
            // When the field holds a wrapper, that wrapper is returned. When it is null, ?? falls
            // through to CreateExternalObject. This getter does not itself assign the field, so
            // whether a later call sees the same wrapper depends on what sets the field elsewhere.
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }

        #endregion IWidgetInternalObject interface

        /// <summary>
        /// Theme value keys. Each string equals the matching property name constant further down:
        /// for example, ThemeBorderWidth and BorderWidthPropertyName are both "BorderWidth". A
        /// comparison by value therefore cannot tell a theme key from a property name, and renaming
        /// one string without the other breaks that equality.
        /// </summary>
        internal const string ThemeBorderWidth = "BorderWidth";
        internal const string ThemeFocusBorderWidth = "FocusBorderWidth";

        /// <summary>
        /// Keys for the shape of the box: corner rounding and inner padding. They follow the same
        /// naming as the other theme keys.
        /// </summary>
        internal const string ThemeCornerRadius = "CornerRadius";
        internal const string ThemeContentPadding = "ContentPadding";


        /// <summary>
        /// Color keys for the border in its normal and focused states, plus a focused label color.
        /// </summary>
        internal const string ThemeBorderColor = "BorderColor";
        internal const string ThemeFocusBorderColor = "FocusBorderColor";
        internal const string ThemeFocusLabelColor = "FocusLabelColor";

        /// <summary>
        /// Underline keys come in three kinds: width, color and opacity. Each kind covers some of
        /// the plain, ripple, hover and focus variants; not every kind covers all four.
        /// </summary>
        internal const string ThemeUnderlineWidth = "UnderlineWidth";
        internal const string ThemeUnderlineRippleWidth = "UnderlineRippleWidth";
        internal const string ThemeHoverUnderlineWidth = "HoverUnderlineWidth";

        /// <summary>
        /// The color kind covers all four variants: plain, ripple, hover and focus.
        /// </summary>
        internal const string ThemeUnderlineColor = "UnderlineColor";
        internal const string ThemeUnderlineRippleColor = "UnderlineRippleColor";
        internal const string ThemeHoverUnderlineColor = "HoverUnderlineColor";
        internal const string ThemeFocusUnderlineColor = "FocusUnderlineColor";

        /// <summary>
        /// The opacity kind covers five variants, the only one that distinguishes a focused ripple
        /// from a plain ripple.
        /// </summary>
        internal const string ThemeUnderlineOpacity = "UnderlineOpacity";
        internal const string ThemeHoverUnderlineOpacity = "HoverUnderlineOpacity";
        internal const string ThemeFocusUnderlineOpacity = "FocusUnderlineOpacity";
        internal const string ThemeFocusUnderlineRippleOpacity = "FocusUnderlineRippleOpacity";
        internal const string ThemeUnderlineRippleOpacity = "UnderlineRippleOpacity";

        /// <summary>
        /// Background key, the last theme key. From here on the constants name properties rather
        /// than theme values.
        /// </summary>
        internal const string ThemeBackgroundColor = "BackgroundColor";

        /// <summary>
        /// A const, so the Line value is written into each use site at compile time rather than
        /// read from this class at run time.
        /// </summary>
        internal const InputGroupDisplayType InitialDisplayStyle = InputGroupDisplayType.Line;

        internal const string DisplayTypePropertyName = "DisplayType";
        /// <summary>
        /// Backing field for the display type. Until assigned it holds
        /// default(InputGroupDisplayType). Nothing in this declaration initialises it from
        /// InitialDisplayStyle.
        /// </summary>
        private InputGroupDisplayType _displayType;
        #region DisplayType

        #endregion DisplayType

        internal const string DensityPropertyName = "Density";
        #region Density
        #endregion Density

        internal const string ActualDensityPropertyName = "ActualDensity";
        #region ActualDensity
        #endregion ActualDensity

        /// <summary>
        /// Indicates whether the expand and collapse animations are suspended.
        /// </summary>
        private bool expandCollapseAnimationsSuspended = false;

        /// <summary>
        /// Name reported when the base theme changes.
        /// </summary>
        internal const string BaseThemePropertyName = "BaseTheme";
        #region BaseTheme
        /// <summary>
        /// Starts null until a theme object is assigned. The type name is written relative to the
        /// enclosing namespace, so C# resolves Theming by searching outward from
        /// Infragistics.Reveal.Controls.Inputs.Implementation.
        /// </summary>
        private Theming.Implementation.BaseControlTheme _baseTheme;

        #endregion BaseTheme

        /// <summary>
        /// Key-frame animations for the underline and the border. Both stay null until created. The
        /// ripple animation and the dirty flags for all three are declared near the end of the
        /// class.
        /// </summary>
        private IKeyFrameAnimation _underlineAnimation;
        private IKeyFrameAnimation _borderAnimation;

        #region ActualBorderColor
        /// <summary>
        /// Start of the Actual group. Each name is the plain aspect name with Actual in front:
        /// ActualBorderColor pairs with BorderColor and with LineTypeBorderColor. This group covers
        /// the same set of aspects as the plain and the per-type groups.
        /// </summary>
        internal const string ActualBorderColorPropertyName = "ActualBorderColor";
        #endregion ActualBorderColor

        #region ActualFocusBorderColor
        internal const string ActualFocusBorderColorPropertyName = "ActualFocusBorderColor";
        #endregion ActualFocusBorderColor

        #region ActualBorderWidth
        internal const string ActualBorderWidthPropertyName = "ActualBorderWidth";
        #endregion ActualBorderWidth

        #region ActualFocusBorderWidth
        internal const string ActualFocusBorderWidthPropertyName = "ActualFocusBorderWidth";
      
        #endregion ActualFocusBorderWidth
      
        #region ActualCornerRadius
        internal const string ActualCornerRadiusPropertyName = "ActualCornerRadius";
      
        #endregion ActualCornerRadius
      
        #region ActualContentPadding
        internal const string ActualContentPaddingPropertyName = "ActualContentPadding";
      
        #endregion ActualContentPadding
      
        #region ActualUnderlineWidth
        internal const string ActualUnderlineWidthPropertyName = "ActualUnderlineWidth";
      
        #endregion ActualUnderlineWidth
      
        #region ActualUnderlineRippleWidth
        internal const string ActualUnderlineRippleWidthPropertyName = "ActualUnderlineRippleWidth";
      
        #endregion ActualUnderlineRippleWidth
      
        #region ActualHoverUnderlineWidth
        internal const string ActualHoverUnderlineWidthPropertyName = "ActualHoverUnderlineWidth";

        #endregion ActualHoverUnderlineWidth

        #region ActualUnderlineColor
        /// <summary>
        /// Underline colors in the Actual group follow the same plain, ripple, hover and focus
        /// split as the theme keys.
        /// </summary>
        internal const string ActualUnderlineColorPropertyName = "ActualUnderlineColor";
        #endregion ActualUnderlineColor

        #region ActualUnderlineRippleColor
        internal const string ActualUnderlineRippleColorPropertyName = "ActualUnderlineRippleColor";
  
        #endregion ActualUnderlineRippleColor
      
        #region ActualHoverUnderlineColor
        internal const string ActualHoverUnderlineColorPropertyName = "ActualHoverUnderlineColor";
        #endregion ActualHoverUnderlineColor

        #region ActualFocusUnderlineColor
        internal const string ActualFocusUnderlineColorPropertyName = "ActualFocusUnderlineColor";

        #endregion ActualFocusUnderlineColor

        #region ActualUnderlineOpacity
        /// <summary>
        /// Opacity names in the Actual group, with the same five variants as the opacity theme
        /// keys.
        /// </summary>
        internal const string ActualUnderlineOpacityPropertyName = "ActualUnderlineOpacity";

        #endregion ActualUnderlineOpacity

        #region ActualHoverUnderlineOpacity
        internal const string ActualHoverUnderlineOpacityPropertyName = "ActualHoverUnderlineOpacity";

        #endregion ActualHoverUnderlineOpacity
      
        #region ActualFocusUnderlineOpacity
        internal const string ActualFocusUnderlineOpacityPropertyName = "ActualFocusUnderlineOpacity";
       
        #endregion ActualFocusUnderlineOpacity
      
        #region ActualFocusUnderlineRippleOpacity
        internal const string ActualFocusUnderlineRippleOpacityPropertyName = "ActualFocusUnderlineRippleOpacity";

        #endregion ActualFocusUnderlineRippleOpacity

        #region ActualUnderlineRippleOpacity
        internal const string ActualUnderlineRippleOpacityPropertyName = "ActualUnderlineRippleOpacity";
        #endregion ActualUnderlineRippleOpacity

        #region ActualBackgroundColor
        /// <summary>
        /// Last name in the Actual group.
        /// </summary>
        internal const string ActualBackgroundColorPropertyName = "ActualBackgroundColor";

        #endregion ActualBackgroundColor

        #region BorderWidth
        /// <summary>
        /// Start of the plain group. These names have the same string values as the theme keys
        /// above. FocusBorderColor belongs to this group but is declared further down, after the
        /// state fields.
        /// </summary>
        internal const string BorderWidthPropertyName = "BorderWidth";

        #endregion BorderWidth

        #region FocusBorderWidth
        internal const string FocusBorderWidthPropertyName = "FocusBorderWidth";
      
        #endregion FocusBorderWidth

        #region BorderColor
        internal const string BorderColorPropertyName = "BorderColor";

        /// <summary>
        /// Brush is a reference type, so this field starts null. A color that has never been set
        /// can be told apart from one that has only by checking for null.
        /// </summary>
        private Brush _borderColor;

        #endregion BorderColor

        #region CornerRadius
        internal const string CornerRadiusPropertyName = "CornerRadius";

        #endregion CornerRadius

        #region ContentPadding
        internal const string ContentPaddingPropertyName = "ContentPadding";

        #endregion ContentPadding

        #region UnderlineWidth
        internal const string UnderlineWidthPropertyName = "UnderlineWidth";

        #endregion UnderlineWidth

        #region UnderlineRippleWidth
        internal const string UnderlineRippleWidthPropertyName = "UnderlineRippleWidth";

        #endregion UnderlineRippleWidth

        #region HoverUnderlineWidth
        internal const string HoverUnderlineWidthPropertyName = "HoverUnderlineWidth";

        #endregion HoverUnderlineWidth

        #region UnderlineColor
        internal const string UnderlineColorPropertyName = "UnderlineColor";

        /// <summary>
        /// Underline brush fields for the plain group. Each one starts null and matches by name the
        /// constant just above it.
        /// </summary>
        private Brush _underlineColor;

        #endregion UnderlineColor

        #region UnderlineRippleColor
        internal const string UnderlineRippleColorPropertyName = "UnderlineRippleColor";

        private Brush _underlineRippleColor;

        #endregion UnderlineRippleColor

        #region HoverUnderlineColor
        internal const string HoverUnderlineColorPropertyName = "HoverUnderlineColor";

        private Brush _hoverUnderlineColor;

        #endregion HoverUnderlineColor

        #region FocusUnderlineColor
        internal const string FocusUnderlineColorPropertyName = "FocusUnderlineColor";

        private Brush _focusUnderlineColor;

        #endregion FocusUnderlineColor

        #region UnderlineOpacity
        internal const string UnderlineOpacityPropertyName = "UnderlineOpacity";

        #endregion UnderlineOpacity

        #region HoverUnderlineOpacity
        internal const string HoverUnderlineOpacityPropertyName = "HoverUnderlineOpacity";

        #endregion HoverUnderlineOpacity

        #region FocusUnderlineOpacity
        internal const string FocusUnderlineOpacityPropertyName = "FocusUnderlineOpacity";

        #endregion FocusUnderlineOpacity

        #region FocusUnderlineRippleOpacity
        internal const string FocusUnderlineRippleOpacityPropertyName = "FocusUnderlineRippleOpacity";
      
        #endregion FocusUnderlineRippleOpacity
      
        #region UnderlineRippleOpacity
        internal const string UnderlineRippleOpacityPropertyName = "UnderlineRippleOpacity";

        #endregion UnderlineRippleOpacity
      
        #region BackgroundColor
        internal const string BackgroundColorPropertyName = "BackgroundColor";

        /// <summary>
        /// Background brush for the plain group. It starts null, like the other Brush fields.
        /// </summary>
        private Brush _backgroundColor;

        #endregion BackgroundColor

        #region LineTypeBorderWidth
        /// <summary>
        /// Start of the LineType group. It has the same aspects as the plain group, each prefixed
        /// LineType. In this group the focus border color is declared right after the focus border
        /// width. The BoxType, BorderType and SearchType groups below repeat the same layout, so to
        /// keep the groups parallel, an aspect added to one is added to each of them and to the
        /// Actual group.
        /// </summary>
        internal const string LineTypeBorderWidthPropertyName = "LineTypeBorderWidth";

        #endregion LineTypeBorderWidth

        #region LineTypeFocusBorderWidth
        internal const string LineTypeFocusBorderWidthPropertyName = "LineTypeFocusBorderWidth";

        #endregion LineTypeFocusBorderWidth

        #region LineTypeFocusBorderColor
        internal const string LineTypeFocusBorderColorPropertyName = "LineTypeFocusBorderColor";

        /// <summary>
        /// The LineType brush fields start null, like every other Brush field in this class.
        /// </summary>
        private Brush _lineTypeFocusBorderColor;

        #endregion LineTypeFocusBorderColor

        #region LineTypeBorderColor
        internal const string LineTypeBorderColorPropertyName = "LineTypeBorderColor";

        private Brush _lineTypeBorderColor;

        #endregion LineTypeBorderColor

        #region LineTypeCornerRadius
        internal const string LineTypeCornerRadiusPropertyName = "LineTypeCornerRadius";

        #endregion LineTypeCornerRadius

        #region LineTypeContentPadding
        internal const string LineTypeContentPaddingPropertyName = "LineTypeContentPadding";

        #endregion LineTypeContentPadding

        #region LineTypeUnderlineWidth
        internal const string LineTypeUnderlineWidthPropertyName = "LineTypeUnderlineWidth";

        #endregion LineTypeUnderlineWidth

        #region LineTypeUnderlineRippleWidth
        internal const string LineTypeUnderlineRippleWidthPropertyName = "LineTypeUnderlineRippleWidth";

        #endregion LineTypeUnderlineRippleWidth

        #region LineTypeHoverUnderlineWidth
        internal const string LineTypeHoverUnderlineWidthPropertyName = "LineTypeHoverUnderlineWidth";

        #endregion LineTypeHoverUnderlineWidth

        #region LineTypeUnderlineColor
        internal const string LineTypeUnderlineColorPropertyName = "LineTypeUnderlineColor";

        private Brush _lineTypeUnderlineColor;

        #endregion LineTypeUnderlineColor

        #region LineTypeUnderlineRippleColor
        internal const string LineTypeUnderlineRippleColorPropertyName = "LineTypeUnderlineRippleColor";

        private Brush _lineTypeUnderlineRippleColor;

        #endregion LineTypeUnderlineRippleColor

        #region LineTypeHoverUnderlineColor
        internal const string LineTypeHoverUnderlineColorPropertyName = "LineTypeHoverUnderlineColor";

        private Brush _lineTypeHoverUnderlineColor;

        #endregion LineTypeHoverUnderlineColor

        #region LineTypeFocusUnderlineColor
        internal const string LineTypeFocusUnderlineColorPropertyName = "LineTypeFocusUnderlineColor";

        private Brush _lineTypeFocusUnderlineColor;

        #endregion LineTypeFocusUnderlineColor

        #region LineTypeUnderlineOpacity
        internal const string LineTypeUnderlineOpacityPropertyName = "LineTypeUnderlineOpacity";

        #endregion LineTypeUnderlineOpacity

        #region LineTypeHoverUnderlineOpacity
        internal const string LineTypeHoverUnderlineOpacityPropertyName = "LineTypeHoverUnderlineOpacity";

        #endregion LineTypeHoverUnderlineOpacity

        #region LineTypeFocusUnderlineOpacity
        internal const string LineTypeFocusUnderlineOpacityPropertyName = "LineTypeFocusUnderlineOpacity";

        #endregion LineTypeFocusUnderlineOpacity

        #region LineTypeFocusUnderlineRippleOpacity
        internal const string LineTypeFocusUnderlineRippleOpacityPropertyName = "LineTypeFocusUnderlineRippleOpacity";

        #endregion LineTypeFocusUnderlineRippleOpacity

        #region LineTypeUnderlineRippleOpacity
        internal const string LineTypeUnderlineRippleOpacityPropertyName = "LineTypeUnderlineRippleOpacity";

        #endregion LineTypeUnderlineRippleOpacity

        #region LineTypeBackgroundColor
        internal const string LineTypeBackgroundColorPropertyName = "LineTypeBackgroundColor";

        /// <summary>
        /// Last field in the LineType group.
        /// </summary>
        private Brush _lineTypeBackgroundColor;

        #endregion LineTypeBackgroundColor

        #region BoxTypeBorderWidth
        /// <summary>
        /// Start of the BoxType group. Same aspects and order as the LineType group, each prefixed
        /// BoxType.
        /// </summary>
        internal const string BoxTypeBorderWidthPropertyName = "BoxTypeBorderWidth";

        #endregion BoxTypeBorderWidth

        #region BoxTypeFocusBorderWidth
        internal const string BoxTypeFocusBorderWidthPropertyName = "BoxTypeFocusBorderWidth";
      
        #endregion BoxTypeFocusBorderWidth

        #region BoxTypeFocusBorderColor
        internal const string BoxTypeFocusBorderColorPropertyName = "BoxTypeFocusBorderColor";

        private Brush _boxTypeFocusBorderColor;

        #endregion BoxTypeFocusBorderColor

        #region BoxTypeBorderColor
        internal const string BoxTypeBorderColorPropertyName = "BoxTypeBorderColor";

        private Brush _boxTypeBorderColor;

        #endregion BoxTypeBorderColor

        #region BoxTypeCornerRadius
        internal const string BoxTypeCornerRadiusPropertyName = "BoxTypeCornerRadius";

        #endregion BoxTypeCornerRadius

        #region BoxTypeContentPadding
        internal const string BoxTypeContentPaddingPropertyName = "BoxTypeContentPadding";

        #endregion BoxTypeContentPadding

        #region BoxTypeUnderlineWidth
        internal const string BoxTypeUnderlineWidthPropertyName = "BoxTypeUnderlineWidth";

        #endregion BoxTypeUnderlineWidth

        #region BoxTypeUnderlineRippleWidth
        internal const string BoxTypeUnderlineRippleWidthPropertyName = "BoxTypeUnderlineRippleWidth";
      
        #endregion BoxTypeUnderlineRippleWidth
      
        #region BoxTypeHoverUnderlineWidth
        internal const string BoxTypeHoverUnderlineWidthPropertyName = "BoxTypeHoverUnderlineWidth";
      
        #endregion BoxTypeHoverUnderlineWidth
      
        #region BoxTypeUnderlineColor
        internal const string BoxTypeUnderlineColorPropertyName = "BoxTypeUnderlineColor";

        private Brush _boxTypeUnderlineColor;

        #endregion BoxTypeUnderlineColor

        #region BoxTypeUnderlineRippleColor
        internal const string BoxTypeUnderlineRippleColorPropertyName = "BoxTypeUnderlineRippleColor";

        private Brush _boxTypeUnderlineRippleColor;

        #endregion BoxTypeUnderlineRippleColor

        #region BoxTypeHoverUnderlineColor
        internal const string BoxTypeHoverUnderlineColorPropertyName = "BoxTypeHoverUnderlineColor";

        private Brush _boxTypeHoverUnderlineColor;

        #endregion BoxTypeHoverUnderlineColor

        #region BoxTypeFocusUnderlineColor
        internal const string BoxTypeFocusUnderlineColorPropertyName = "BoxTypeFocusUnderlineColor";

        private Brush _boxTypeFocusUnderlineColor;

        #endregion BoxTypeFocusUnderlineColor

        #region BoxTypeUnderlineOpacity
        internal const string BoxTypeUnderlineOpacityPropertyName = "BoxTypeUnderlineOpacity";

        #endregion BoxTypeUnderlineOpacity

        #region BoxTypeHoverUnderlineOpacity
        internal const string BoxTypeHoverUnderlineOpacityPropertyName = "BoxTypeHoverUnderlineOpacity";

        #endregion BoxTypeHoverUnderlineOpacity

        #region BoxTypeFocusUnderlineOpacity
        internal const string BoxTypeFocusUnderlineOpacityPropertyName = "BoxTypeFocusUnderlineOpacity";

        #endregion BoxTypeFocusUnderlineOpacity

        #region BoxTypeFocusUnderlineRippleOpacity
        internal const string BoxTypeFocusUnderlineRippleOpacityPropertyName = "BoxTypeFocusUnderlineRippleOpacity";
      
        #endregion BoxTypeFocusUnderlineRippleOpacity
      
        #region BoxTypeUnderlineRippleOpacity
        internal const string BoxTypeUnderlineRippleOpacityPropertyName = "BoxTypeUnderlineRippleOpacity";

        #endregion BoxTypeUnderlineRippleOpacity

        #region BoxTypeBackgroundColor
        internal const string BoxTypeBackgroundColorPropertyName = "BoxTypeBackgroundColor";

        /// <summary>
        /// Last field in the BoxType group.
        /// </summary>
        private Brush _boxTypeBackgroundColor;

        #endregion BoxTypeBackgroundColor

        #region BorderTypeBorderWidth
        /// <summary>
        /// Start of the BorderType group. Same aspects and order as the LineType group, each
        /// prefixed BorderType.
        /// </summary>
        internal const string BorderTypeBorderWidthPropertyName = "BorderTypeBorderWidth";

        #endregion BorderTypeBorderWidth

        #region BorderTypeFocusBorderWidth
        internal const string BorderTypeFocusBorderWidthPropertyName = "BorderTypeFocusBorderWidth";
      
        #endregion BorderTypeFocusBorderWidth
      
        #region BorderTypeFocusBorderColor
        internal const string BorderTypeFocusBorderColorPropertyName = "BorderTypeFocusBorderColor";

        private Brush _borderTypeFocusBorderColor;

        #endregion BorderTypeFocusBorderColor

        #region BorderTypeBorderColor
        internal const string BorderTypeBorderColorPropertyName = "BorderTypeBorderColor";

        private Brush _borderTypeBorderColor;

        #endregion BorderTypeBorderColor

        #region BorderTypeCornerRadius
        internal const string BorderTypeCornerRadiusPropertyName = "BorderTypeCornerRadius";

        #endregion BorderTypeCornerRadius

        #region BorderTypeContentPadding
        internal const string BorderTypeContentPaddingPropertyName = "BorderTypeContentPadding";

        #endregion BorderTypeContentPadding

        #region BorderTypeUnderlineWidth
        internal const string BorderTypeUnderlineWidthPropertyName = "BorderTypeUnderlineWidth";

        #endregion BorderTypeUnderlineWidth

        #region BorderTypeUnderlineRippleWidth
        internal const string BorderTypeUnderlineRippleWidthPropertyName = "BorderTypeUnderlineRippleWidth";
      
        #endregion BorderTypeUnderlineRippleWidth
      
        #region BorderTypeHoverUnderlineWidth
        internal const string BorderTypeHoverUnderlineWidthPropertyName = "BorderTypeHoverUnderlineWidth";

        #endregion BorderTypeHoverUnderlineWidth

        #region BorderTypeUnderlineColor
        internal const string BorderTypeUnderlineColorPropertyName = "BorderTypeUnderlineColor";

        private Brush _borderTypeUnderlineColor;

        #endregion BorderTypeUnderlineColor

        #region BorderTypeUnderlineRippleColor
        internal const string BorderTypeUnderlineRippleColorPropertyName = "BorderTypeUnderlineRippleColor";

        private Brush _borderTypeUnderlineRippleColor;

        #endregion BorderTypeUnderlineRippleColor

        #region BorderTypeHoverUnderlineColor
        internal const string BorderTypeHoverUnderlineColorPropertyName = "BorderTypeHoverUnderlineColor";

        private Brush _borderTypeHoverUnderlineColor;

        #endregion BorderTypeHoverUnderlineColor

        #region BorderTypeFocusUnderlineColor
        internal const string BorderTypeFocusUnderlineColorPropertyName = "BorderTypeFocusUnderlineColor";

        private Brush _borderTypeFocusUnderlineColor;

        #endregion BorderTypeFocusUnderlineColor

        #region BorderTypeUnderlineOpacity
        internal const string BorderTypeUnderlineOpacityPropertyName = "BorderTypeUnderlineOpacity";

        #endregion BorderTypeUnderlineOpacity

        #region BorderTypeHoverUnderlineOpacity
        internal const string BorderTypeHoverUnderlineOpacityPropertyName = "BorderTypeHoverUnderlineOpacity";

        #endregion BorderTypeHoverUnderlineOpacity

        #region BorderTypeFocusUnderlineOpacity
        internal const string BorderTypeFocusUnderlineOpacityPropertyName = "BorderTypeFocusUnderlineOpacity";

        #endregion BorderTypeFocusUnderlineOpacity

        #region BorderTypeFocusUnderlineRippleOpacity
        internal const string BorderTypeFocusUnderlineRippleOpacityPropertyName = "BorderTypeFocusUnderlineRippleOpacity";
      
        #endregion BorderTypeFocusUnderlineRippleOpacity
      
        #region BorderTypeUnderlineRippleOpacity
        internal const string BorderTypeUnderlineRippleOpacityPropertyName = "BorderTypeUnderlineRippleOpacity";

        #endregion BorderTypeUnderlineRippleOpacity

        #region BorderTypeBackgroundColor
        internal const string BorderTypeBackgroundColorPropertyName = "BorderTypeBackgroundColor";

        /// <summary>
        /// Last field in the BorderType group.
        /// </summary>
        private Brush _borderTypeBackgroundColor;

        #endregion BorderTypeBackgroundColor

        #region SearchTypeBorderWidth
        /// <summary>
        /// Start of the SearchType group, the last of the four per-type groups. Same aspects and
        /// order, each prefixed SearchType.
        /// </summary>
        internal const string SearchTypeBorderWidthPropertyName = "SearchTypeBorderWidth";

        #endregion SearchTypeBorderWidth

        #region SearchTypeFocusBorderWidth
        internal const string SearchTypeFocusBorderWidthPropertyName = "SearchTypeFocusBorderWidth";

        #endregion SearchTypeFocusBorderWidth

        #region SearchTypeFocusBorderColor
        internal const string SearchTypeFocusBorderColorPropertyName = "SearchTypeFocusBorderColor";

        private Brush _searchTypeFocusBorderColor;

        #endregion SearchTypeFocusBorderColor

        #region SearchTypeBorderColor
        internal const string SearchTypeBorderColorPropertyName = "SearchTypeBorderColor";

        private Brush _searchTypeBorderColor;

        #endregion SearchTypeBorderColor

        #region SearchTypeCornerRadius
        internal const string SearchTypeCornerRadiusPropertyName = "SearchTypeCornerRadius";

        #endregion SearchTypeCornerRadius

        #region SearchTypeContentPadding
        internal const string SearchTypeContentPaddingPropertyName = "SearchTypeContentPadding";

        #endregion SearchTypeContentPadding

        #region SearchTypeUnderlineWidth
        internal const string SearchTypeUnderlineWidthPropertyName = "SearchTypeUnderlineWidth";

        #endregion SearchTypeUnderlineWidth

        #region SearchTypeUnderlineRippleWidth
        internal const string SearchTypeUnderlineRippleWidthPropertyName = "SearchTypeUnderlineRippleWidth";

        #endregion SearchTypeUnderlineRippleWidth

        #region SearchTypeHoverUnderlineWidth
        internal const string SearchTypeHoverUnderlineWidthPropertyName = "SearchTypeHoverUnderlineWidth";

        #endregion SearchTypeHoverUnderlineWidth

        #region SearchTypeUnderlineColor
        internal const string SearchTypeUnderlineColorPropertyName = "SearchTypeUnderlineColor";

        private Brush _searchTypeUnderlineColor;

        #endregion SearchTypeUnderlineColor

        #region SearchTypeUnderlineRippleColor
        internal const string SearchTypeUnderlineRippleColorPropertyName = "SearchTypeUnderlineRippleColor";

        private Brush _searchTypeUnderlineRippleColor;

        #endregion SearchTypeUnderlineRippleColor

        #region SearchTypeHoverUnderlineColor
        internal const string SearchTypeHoverUnderlineColorPropertyName = "SearchTypeHoverUnderlineColor";

        private Brush _searchTypeHoverUnderlineColor;

        #endregion SearchTypeHoverUnderlineColor

        #region SearchTypeFocusUnderlineColor
        internal const string SearchTypeFocusUnderlineColorPropertyName = "SearchTypeFocusUnderlineColor";

        private Brush _searchTypeFocusUnderlineColor;

        #endregion SearchTypeFocusUnderlineColor

        #region SearchTypeUnderlineOpacity
        internal const string SearchTypeUnderlineOpacityPropertyName = "SearchTypeUnderlineOpacity";

        #endregion SearchTypeUnderlineOpacity

        #region SearchTypeHoverUnderlineOpacity
        internal const string SearchTypeHoverUnderlineOpacityPropertyName = "SearchTypeHoverUnderlineOpacity";

        #endregion SearchTypeHoverUnderlineOpacity

        #region SearchTypeFocusUnderlineOpacity
        internal const string SearchTypeFocusUnderlineOpacityPropertyName = "SearchTypeFocusUnderlineOpacity";

        #endregion SearchTypeFocusUnderlineOpacity

        #region SearchTypeFocusUnderlineRippleOpacity
        internal const string SearchTypeFocusUnderlineRippleOpacityPropertyName = "SearchTypeFocusUnderlineRippleOpacity";

        #endregion SearchTypeFocusUnderlineRippleOpacity

        #region SearchTypeUnderlineRippleOpacity
        internal const string SearchTypeUnderlineRippleOpacityPropertyName = "SearchTypeUnderlineRippleOpacity";

        #endregion SearchTypeUnderlineRippleOpacity

        #region SearchTypeBackgroundColor
        internal const string SearchTypeBackgroundColorPropertyName = "SearchTypeBackgroundColor";

        /// <summary>
        /// Last styling field. The declarations after it hold interaction state rather than
        /// appearance.
        /// </summary>
        private Brush _searchTypeBackgroundColor;

        #endregion SearchTypeBackgroundColor

        #region Is Expanded

        /// <summary>
        /// Name reported when the expanded state changes.
        /// </summary>
        internal const string IsExpandedPropertyName = "IsExpanded";

        /// <summary>
        /// Both this value and the flag below start false. A plain bool cannot record whether it
        /// was ever assigned, so false alone does not show whether the state was set.
        /// </summary>
        private bool _isExpanded;

        /// <summary>
        /// Separate flag kept beside _isExpanded, so a false value and an unassigned one can be
        /// told apart only through this field.
        /// </summary>
        private bool _hasUserIsExpanded;

        #endregion // Is Expanded

        #region Is Hovered

        /// <summary>
        /// Hovered state, with the same value-plus-flag layout as the expanded state. Both fields
        /// start false.
        /// </summary>
        internal const string IsHoveredPropertyName = "IsHovered";
        private bool _isHovered;

        private bool _hasUserIsHovered;

        #endregion // Is Hovered

        #region Is Focused

        /// <summary>
        /// Focused state, with the same value-plus-flag layout. Both fields start false.
        /// </summary>
        internal const string IsFocusedPropertyName = "IsFocused";
        private bool _isFocused;

        private bool _hasUserIsFocused;

        #endregion // Is Focused

        #region ActualIsExpanded
        /// <summary>
        /// Name constant kept separate from IsExpandedPropertyName, so changes to the two values
        /// are reported under different names.
        /// </summary>
        internal const string ActualIsExpandedPropertyName = "ActualIsExpanded";
        /// <summary>
        /// Its own field, apart from _isExpanded, so the two can hold different values. It starts
        /// false.
        /// </summary>
        private bool _actualIsExpanded;

        #endregion ActualIsExpanded

        #region FocusBorderColor
        /// <summary>
        /// Plain-group focus border color, declared after the state fields. Its string equals
        /// ThemeFocusBorderColor.
        /// </summary>
        internal const string FocusBorderColorPropertyName = "FocusBorderColor";

        private Brush _focusBorderColor;

        #endregion FocusBorderColor

        #region IsDisabled
        /// <summary>
        /// Name reported when the disabled state changes.
        /// </summary>
        internal const string IsDisabledPropertyName = "IsDisabled";

        /// <summary>
        /// Unlike the expanded, hovered and focused states, this state has no second flag beside
        /// it. It starts false.
        /// </summary>
        private bool _isDisabled;

        #endregion IsDisabled

        #region Inputs

        /// <summary>
        /// Property name only. No field for the inputs is declared beside it.
        /// </summary>
        internal const string InputsPropertyName = "Inputs";

        #endregion Inputs

        /// <summary>
        /// Third key-frame animation, joining the underline and border ones declared earlier. It is
        /// null until created.
        /// </summary>
        private IKeyFrameAnimation _rippleAnimation;
        /// <summary>
        /// One dirty flag per animation, paired by name: underline, border, ripple. Each starts
        /// false.
        /// </summary>
        private bool _underlineAnimationDirty = false;
        private bool _borderAnimationDirty = false;
        private bool _rippleAnimationDirty = false;

        /// <summary>
        /// Nullable, so null is a separate state from 0: an unset count and a count of zero never
        /// compare equal.
        /// </summary>
        private Nullable<int> labelCount = null;
    }
}
