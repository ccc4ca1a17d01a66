/*
 * Declares, for a button implementation object, the string keys used to look up theme values and
 * the string names of its settings, together with private backing fields and their starting
 * values. Style settings come in a global, unprefixed set and in one prefixed set per display
 * style (Raised, Flat, Outlined, Fab, Icon). Each set covers resting, hover, focus and disabled
 * looks plus ripple, border, corner and elevation entries, and "Actual" names stand beside the
 * global ones. Every Brush field starts as null, and display type, density and base theme start at
 * Raised, Comfortable and Material. Outside code reaches the object through a XamButton wrapper
 * that is built around this instance by CreateExternalObject.
 */
using System;
using System.Windows;
using System.Windows.Controls.Primitives;
using Infragistics.Reveal.Controls.Theming.Extensions;
using System.Windows.Media;
using System.Windows.Markup;
using Infragistics.Reveal.Controls.Theming;
using Infragistics.Reveal.Controls.Theming.Implementation;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Code;
using System.ComponentModel;
using Infragistics.Reveal.Controls.Helpers;
using System.Windows.Automation.Peers;
using Infragistics.Reveal.Controls;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    /// <summary>
    /// This is a control that helps the users take actions and make choices.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// The following are the different button styles available: 
    /// Raised - A ‘raised’ or ‘contained’ button contains little to no visual design. A dark color is given to the background of the button to make the button stand out against a light background. A lighter color is given to the background to create a highlighted effect when the user hovers over the button.
    /// Flat - A ‘flat’ button follows the same visual styles as raised buttons. Its style is to have no background until the user hovers over the button. The button will then appear with a light color behind the button content to highlight the button.
    /// Outlined - An ‘outlined’ button has a subtle border with a clean background and no design effects. The background will remain clean and empty until the user hovers over the button at which the button will change colors slightly.
    /// Fab - The FAB or Floating Action Button is well known for its flatness in Google’s material design. Its defining features are that it is completely flat, has no border and no color unless the user hovers over the button.
    /// Icon - An icon button does not contain any content of its own and only displays an icon. When the icon button is clicked, a ripple effect appears around the button.
    /// </para>
    /// <para class="body">
    /// Buttons inherit their color from context by default. To have more control over button colors, use themes. Additional themes can be customized or pre-built themes can be used. Button styles can also be customized.
    /// </para>
    /// </remarks>
    [Widget("Button")]
    [WidgetElement]
    [WidgetDependencyProperty]
    [XamWrapper]
    [WpfWidget("XamButton")]
    [UwpWidget("XamButton")]
    [TSWidget("XButton")]
    [TSClientName("XButton", AllowObfuscation = true)]
    [JsonAPIWidget("Button")]
    [MainWidget("Button")]
    [BlazorIgnore]
    internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Theme Keys

		/// <summary>
		/// Theme keys hold bare setting names with no display-style prefix, and several equal a
		/// global property name below. For example, ThemeBorderColorKey and BorderColorPropertyName
		/// both hold "BorderColor", so a string by itself cannot tell which constant produced it.
		/// These first three keys name three separate shadow colors.
		/// </summary>
		internal const string ThemeUmbraShadowColorKey = "UmbraShadowColor";
        internal const string ThemePenumbraShadowColorKey = "PenumbraShadowColor";
        internal const string ThemeAmbientShadowColorKey = "AmbientShadowColor";
        /// <summary>
        /// The key for the elevation mode; its global counterpart name is
        /// ElevationModePropertyName, with the same text "ElevationMode".
        /// </summary>
        internal const string ThemeElevationModeKey = "ElevationMode";

        /// <summary>
        /// Four disabled-state keys cover background, border, text and elevation, and their text
        /// matches the global Disabled* property names exactly.
        /// </summary>
        internal const string ThemeDisabledBackgroundColorKey = "DisabledBackgroundColor";
        internal const string ThemeDisabledBorderColorKey = "DisabledBorderColor";
        internal const string ThemeDisabledTextColorKey = "DisabledTextColor";
        internal const string ThemeDisabledElevationKey = "DisabledElevation";

        /// <summary>
        /// The elevation keys for the three interactive states; the disabled elevation key is kept
        /// with the other disabled keys above.
        /// </summary>
        internal const string ThemeRestingElevationKey = "RestingElevation";
        internal const string ThemeHoverElevationKey = "HoverElevation";
        internal const string ThemeFocusElevationKey = "FocusElevation";

        /// <summary>
        /// Keys for the border, ripple and corner appearance shared by all display styles when read
        /// from a theme.
        /// </summary>
        internal const string ThemeBorderColorKey = "BorderColor";
        internal const string ThemeRippleColorKey = "RippleColor";
        internal const string ThemeCornerRadiusKey = "CornerRadius";
        internal const string ThemeBorderWidthKey = "BorderWidth";

        /// <summary>
        /// The base background and text color keys; hover and focus variants follow as separate
        /// keys.
        /// </summary>
        internal const string ThemeBackgroundColorKey = "BackgroundColor";
        internal const string ThemeTextColorKey = "TextColor";

        internal const string ThemeHoverTextColorKey = "HoverTextColor";
        internal const string ThemeHoverBackgroundColorKey = "HoverBackgroundColor";

        internal const string ThemeFocusBackgroundColorKey = "FocusBackgroundColor";
        internal const string ThemeFocusTextColorKey = "FocusTextColor";

        /// <summary>
        /// Size keys spell out "Minimum", while the property names further down use "Min".
        /// ThemeMinimumWidthKey holds "MinimumWidth" but MinWidthPropertyName holds "MinWidth", so
        /// the two strings are not interchangeable in a lookup.
        /// </summary>
        internal const string ThemeMinimumWidthKey = "MinimumWidth";
        internal const string ThemeMinimumHeightKey = "MinimumHeight";
		/// <summary>
		/// Plain Width and Height keys, separate from the two minimum-size keys above.
		/// </summary>
		internal const string ThemeWidthKey = "Width";
        internal const string ThemeHeightKey = "Height";
        #endregion //Theme Keys

        /// <summary>
        /// Holds the same value as the initializer of _displayType, so a newly created instance
        /// already has the initial display style.
        /// </summary>
        internal const ButtonDisplayStyle InitialDisplayStyle = ButtonDisplayStyle.Raised;

		#region DisplayType

		/// <summary>
		/// Property names for the minimum size; compare the differently spelled theme keys
		/// MinimumWidth and MinimumHeight above.
		/// </summary>
		internal const string MinWidthPropertyName = "MinWidth";
		internal const string MinHeightPropertyName = "MinHeight";
        internal const string DisplayTypePropertyName = "DisplayType";
		/// <summary>
		/// Starts at Raised, the same value as InitialDisplayStyle.
		/// </summary>
		private ButtonDisplayStyle _displayType = ButtonDisplayStyle.Raised;
		#endregion //DisplayType

		#region Density

		/// <summary>
		/// Name of the requested density; ActualDensityPropertyName further down is a separate name
		/// with the "Actual" prefix.
		/// </summary>
		internal const string DensityPropertyName = "Density";
		/// <summary>
		/// A new instance starts with Comfortable density.
		/// </summary>
		private ControlDisplayDensity _density = ControlDisplayDensity.Comfortable;
        #endregion //Density
		
		#region Base Theme

		internal const string BaseThemePropertyName = "BaseTheme";
		/// <summary>
		/// A new instance starts with the Material base theme.
		/// </summary>
		private BaseControlTheme _baseTheme = BaseControlTheme.Material;
        #endregion //Base Theme

        #region Actual Themes

        /// <summary>
        /// Each "Actual" name is the global name with "Actual" in front. For example, BorderColor
        /// becomes ActualBorderColor, and Density becomes ActualDensity.
        /// </summary>
        internal const string ActualDensityPropertyName = "ActualDensity";
		internal const string ActualBorderColorPropertyName = "ActualBorderColor";
		internal const string ActualUmbraShadowColorPropertyName = "ActualUmbraShadowColor";
		internal const string ActualPenumbraShadowColorPropertyName = "ActualPenumbraShadowColor";
		internal const string ActualAmbientShadowColorPropertyName = "ActualAmbientShadowColor";

		internal const string ActualRestingElevationPropertyName = "ActualRestingElevation";
		internal const string ActualFocusElevationPropertyName = "ActualFocusElevation";
		internal const string ActualHoverElevationPropertyName = "ActualHoverElevation";
		internal const string ActualRippleColorPropertyName = "ActualRippleColor";
		internal const string ActualCornerRadiusPropertyName = "ActualCornerRadius";

		/// <summary>
		/// Resolved counterpart of BackgroundColorPropertyName.
		/// </summary>
		internal const string ActualBackgroundColorPropertyName = "ActualBackgroundColor";

		/// <summary>
		/// Resolved counterparts of the four global disabled-state names.
		/// </summary>
		internal const string ActualDisabledBackgroundColorPropertyName = "ActualDisabledBackgroundColor";
		internal const string ActualDisabledBorderColorPropertyName = "ActualDisabledBorderColor";
		internal const string ActualDisabledTextColorPropertyName = "ActualDisabledTextColor";
		internal const string ActualDisabledElevationPropertyName = "ActualDisabledElevation";

		/// <summary>
		/// Resolved counterparts of the elevation mode and of the text, hover and focus colors,
		/// plus the border width.
		/// </summary>
		internal const string ActualElevationModePropertyName = "ActualElevationMode";
		internal const string ActualTextColorPropertyName = "ActualTextColor";
		internal const string ActualHoverTextColorPropertyName = "ActualHoverTextColor";
		internal const string ActualFocusBackgroundColorPropertyName = "ActualFocusBackgroundColor";
		internal const string ActualFocusTextColorPropertyName = "ActualFocusTextColor";
		internal const string ActualHoverBackgroundColorPropertyName = "ActualHoverBackgroundColor";
		internal const string ActualBorderWidthPropertyName = "ActualBorderWidth";
        #endregion //Actual Themes
        

		#region Raised

		/// <summary>
		/// Each brush setting pairs a name constant with a Brush field that starts as null. The
		/// disabled elevation, the three state elevations, the border width and the corner radius
		/// are declared as names alone.
		/// </summary>
		internal const string RaisedBackgroundColorPropertyName = "RaisedBackgroundColor";
		private Brush _raisedBackgroundColor = null;

		internal const string RaisedDisabledBackgroundColorPropertyName = "RaisedDisabledBackgroundColor";
		private Brush _raisedDisabledBackgroundColor = null;

		internal const string RaisedDisabledBorderColorPropertyName = "RaisedDisabledBorderColor";
		private Brush _raisedDisabledBorderColor = null;

		internal const string RaisedDisabledTextColorPropertyName = "RaisedDisabledTextColor";
		private Brush _raisedDisabledTextColor = null;

		/// <summary>
		/// Name only; it follows the pattern of style prefix, then state, then setting.
		/// </summary>
		internal const string RaisedDisabledElevationPropertyName = "RaisedDisabledElevation";

		internal const string RaisedHoverBackgroundColorPropertyName = "RaisedHoverBackgroundColor";
		private Brush _raisedHoverBackgroundColor = null;

		internal const string RaisedBorderColorPropertyName = "RaisedBorderColor";
		private Brush _raisedBorderColor = null;

		/// <summary>
		/// Three state elevations named with the same prefix pattern, for example "Raised" plus
		/// "Hover" plus "Elevation".
		/// </summary>
		internal const string RaisedRestingElevationPropertyName = "RaisedRestingElevation";
		internal const string RaisedHoverElevationPropertyName = "RaisedHoverElevation";
		internal const string RaisedFocusElevationPropertyName = "RaisedFocusElevation";
		internal const string RaisedBorderWidthPropertyName = "RaisedBorderWidth";
		internal const string RaisedCornerRadiusPropertyName = "RaisedCornerRadius";

		/// <summary>
		/// Ripple brush for the Raised style, null until assigned.
		/// </summary>
		internal const string RaisedRippleColorPropertyName = "RaisedRippleColor";
		private Brush _raisedRippleColor = null;
        #endregion //Raised


		#region Flat

		/// <summary>
		/// The Flat set holds its own text, hover text, focus background and focus text brushes
		/// inside this region. The matching Raised brushes are declared in the Global region
		/// instead.
		/// </summary>
		internal const string FlatBackgroundColorPropertyName = "FlatBackgroundColor";
		private Brush _flatBackgroundColor = null;

		internal const string FlatDisabledBackgroundColorPropertyName = "FlatDisabledBackgroundColor";
		private Brush _flatDisabledBackgroundColor = null;

		internal const string FlatDisabledBorderColorPropertyName = "FlatDisabledBorderColor";
		private Brush _flatDisabledBorderColor = null;

		internal const string FlatDisabledTextColorPropertyName = "FlatDisabledTextColor";
		private Brush _flatDisabledTextColor = null;

		/// <summary>
		/// Disabled elevation name for Flat; like Raised, it has no brush field.
		/// </summary>
		internal const string FlatDisabledElevationPropertyName = "FlatDisabledElevation";

		internal const string FlatHoverBackgroundColorPropertyName = "FlatHoverBackgroundColor";
		private Brush _flatHoverBackgroundColor = null;

		internal const string FlatBorderColorPropertyName = "FlatBorderColor";
		private Brush _flatBorderColor = null;

		/// <summary>
		/// Flat elevation names for resting, hover and focus.
		/// </summary>
		internal const string FlatRestingElevationPropertyName = "FlatRestingElevation";
		internal const string FlatHoverElevationPropertyName = "FlatHoverElevation";
		internal const string FlatFocusElevationPropertyName = "FlatFocusElevation";

		internal const string FlatRippleColorPropertyName = "FlatRippleColor";
		private Brush _flatRippleColor = null;

		/// <summary>
		/// Text brushes for the Flat style, each null until assigned.
		/// </summary>
		internal const string FlatTextColorPropertyName = "FlatTextColor";
		private Brush _flatTextColor = null;

		internal const string FlatHoverTextColorPropertyName = "FlatHoverTextColor";
		private Brush _flatHoverTextColor = null;

		/// <summary>
		/// Focus-state brushes for the Flat style.
		/// </summary>
		internal const string FlatFocusBackgroundColorPropertyName = "FlatFocusBackgroundColor";
		private Brush _flatFocusBackgroundColor = null;

		internal const string FlatFocusTextColorPropertyName = "FlatFocusTextColor";
		private Brush _flatFocusTextColor = null;
		

		/// <summary>
		/// Flat border width and corner radius appear as names only.
		/// </summary>
		internal const string FlatBorderWidthPropertyName = "FlatBorderWidth";
		internal const string FlatCornerRadiusPropertyName = "FlatCornerRadius";
        #endregion //Flat

        #region Global

        /// <summary>
        /// Global names carry no style prefix. Many of them hold the same text as a theme key, for
        /// example "BackgroundColor" and "TextColor".
        /// </summary>
        internal const string BackgroundColorPropertyName = "BackgroundColor";
        private Brush _backgroundColor = null;

        /// <summary>
        /// Global disabled-state brushes, each starting null.
        /// </summary>
        internal const string DisabledBackgroundColorPropertyName = "DisabledBackgroundColor";
        private Brush _disabledBackgroundColor = null;

        internal const string DisabledBorderColorPropertyName = "DisabledBorderColor";
        private Brush _disabledBorderColor = null;

        internal const string DisabledTextColorPropertyName = "DisabledTextColor";
        private Brush _disabledTextColor = null;

        internal const string DisabledElevationPropertyName = "DisabledElevation";
		
		internal const string ElevationModePropertyName = "ElevationMode";
		/// <summary>
		/// default(ElevationMode) is whichever enum member has the underlying value zero.
		/// </summary>
		private ElevationMode _elevationMode = default(ElevationMode);

        /// <summary>
        /// Global hover background brush, null until assigned.
        /// </summary>
        internal const string HoverBackgroundColorPropertyName = "HoverBackgroundColor";
        private Brush _hoverBackgroundColor = null;

        internal const string BorderColorPropertyName = "BorderColor";
        private Brush _borderColor = null;

        /// <summary>
        /// Global elevation names for the three interactive states; DisabledElevation is named
        /// above.
        /// </summary>
        internal const string RestingElevationPropertyName = "RestingElevation";
        internal const string HoverElevationPropertyName = "HoverElevation";
        internal const string FocusElevationPropertyName = "FocusElevation";

        internal const string TextStylePropertyName = "TextStyle";
        /// <summary>
        /// The only FontInfo field among these settings, and it starts null. No style-prefixed text
        /// style name is declared, so one text style serves every display style.
        /// </summary>
        private FontInfo _textStyle = null;

        /// <summary>
        /// Global text and hover text brushes.
        /// </summary>
        internal const string TextColorPropertyName = "TextColor";
        private Brush _textColor = null;
             
        internal const string HoverTextColorPropertyName = "HoverTextColor";
        private Brush _hoverTextColor = null;

        /// <summary>
        /// Global ripple brush, null until assigned.
        /// </summary>
        internal const string RippleColorPropertyName = "RippleColor";
        private Brush _rippleColor = null;
        
        /// <summary>
        /// Although this is the Global region, these four fields belong to the Raised style: text,
        /// hover text, focus background and focus text. Look here as well when changing Raised
        /// settings.
        /// </summary>
        internal const string RaisedTextColorPropertyName = "RaisedTextColor";
        private Brush _raisedTextColor = null;

        internal const string RaisedHoverTextColorPropertyName = "RaisedHoverTextColor";
        private Brush _raisedHoverTextColor = null;

        internal const string RaisedFocusBackgroundColorPropertyName = "RaisedFocusBackgroundColor";
        private Brush _raisedFocusBackgroundColor = null;

        internal const string RaisedFocusTextColorPropertyName = "RaisedFocusTextColor";
        private Brush _raisedFocusTextColor = null;

 
        /// <summary>
        /// Global focus-state brushes, each starting null.
        /// </summary>
        internal const string FocusBackgroundColorPropertyName = "FocusBackgroundColor";
        private Brush _focusBackgroundColor = null;

        internal const string FocusTextColorPropertyName = "FocusTextColor";
        private Brush _focusTextColor = null;

        
        /// <summary>
        /// Global border width and corner radius names, with no field next to them.
        /// </summary>
        internal const string BorderWidthPropertyName = "BorderWidth";
        internal const string CornerRadiusPropertyName = "CornerRadius";

        #endregion //Global


        #region Outlined

        /// <summary>
        /// The Outlined set follows the same layout as Flat, with its text and focus brushes kept
        /// inside its own region.
        /// </summary>
        internal const string OutlinedBackgroundColorPropertyName = "OutlinedBackgroundColor";
        private Brush _outlinedBackgroundColor = null;

        internal const string OutlinedDisabledBackgroundColorPropertyName = "OutlinedDisabledBackgroundColor";
        private Brush _outlinedDisabledBackgroundColor = null;

        internal const string OutlinedDisabledBorderColorPropertyName = "OutlinedDisabledBorderColor";
        private Brush _outlinedDisabledBorderColor = null;

        internal const string OutlinedDisabledTextColorPropertyName = "OutlinedDisabledTextColor";
        private Brush _outlinedDisabledTextColor = null;

        /// <summary>
        /// Outlined disabled elevation, declared as a name only.
        /// </summary>
        internal const string OutlinedDisabledElevationPropertyName = "OutlinedDisabledElevation";


        /// <summary>
        /// Outlined hover background and border brushes, null until assigned.
        /// </summary>
        internal const string OutlinedHoverBackgroundColorPropertyName = "OutlinedHoverBackgroundColor";
        private Brush _outlinedHoverBackgroundColor = null;

        internal const string OutlinedBorderColorPropertyName = "OutlinedBorderColor";
        private Brush _outlinedBorderColor = null;

        /// <summary>
        /// Outlined elevation names for resting, hover and focus.
        /// </summary>
        internal const string OutlinedRestingElevationPropertyName = "OutlinedRestingElevation";
        internal const string OutlinedHoverElevationPropertyName = "OutlinedHoverElevation";
        internal const string OutlinedFocusElevationPropertyName = "OutlinedFocusElevation";


        /// <summary>
        /// Outlined border width and corner radius names.
        /// </summary>
        internal const string OutlinedBorderWidthPropertyName = "OutlinedBorderWidth";
        internal const string OutlinedCornerRadiusPropertyName = "OutlinedCornerRadius";


        /// <summary>
        /// Outlined ripple brush.
        /// </summary>
        internal const string OutlinedRippleColorPropertyName = "OutlinedRippleColor";
        private Brush _outlinedRippleColor = null;
                
        /// <summary>
        /// Outlined text and focus brushes, each starting null.
        /// </summary>
        internal const string OutlinedTextColorPropertyName = "OutlinedTextColor";
        private Brush _outlinedTextColor = null;

        internal const string OutlinedHoverTextColorPropertyName = "OutlinedHoverTextColor";
        private Brush _outlinedHoverTextColor = null;
        
        internal const string OutlinedFocusBackgroundColorPropertyName = "OutlinedFocusBackgroundColor";
        private Brush _outlinedFocusBackgroundColor = null;

        internal const string OutlinedFocusTextColorPropertyName = "OutlinedFocusTextColor";
        private Brush _outlinedFocusTextColor = null;
        #endregion //Outlined


        #region Fab

        /// <summary>
        /// The Fab set follows the same layout, with one difference in field naming noted below.
        /// </summary>
        internal const string FabBackgroundColorPropertyName = "FabBackgroundColor";
        private Brush _fabBackgroundColor = null;

        internal const string FabDisabledBackgroundColorPropertyName = "FabDisabledBackgroundColor";
        private Brush _fabDisabledBackgroundColor = null;

        internal const string FabDisabledBorderColorPropertyName = "FabDisabledBorderColor";
        private Brush _fabDisabledBorderColor = null;

        internal const string FabDisabledTextColorPropertyName = "FabDisabledTextColor";
        private Brush _fabDisabledTextColor = null;

        /// <summary>
        /// Fab disabled elevation, declared as a name only.
        /// </summary>
        internal const string FabDisabledElevationPropertyName = "FabDisabledElevation";

        internal const string FabHoverBackgroundColorPropertyName = "FabHoverBackgroundColor";
        /// <summary>
        /// The field name puts "hover" before "Fab", unlike _flatHoverBackgroundColor and the
        /// others. A search for a "_fabHover" prefix will find the hover text field but not this
        /// one.
        /// </summary>
        private Brush _hoverFabBackgroundColor = null;

        internal const string FabBorderColorPropertyName = "FabBorderColor";
        private Brush _fabBorderColor = null;

        /// <summary>
        /// Fab elevation, border width and corner radius names.
        /// </summary>
        internal const string FabRestingElevationPropertyName = "FabRestingElevation";
        internal const string FabHoverElevationPropertyName = "FabHoverElevation";
        internal const string FabFocusElevationPropertyName = "FabFocusElevation";

        internal const string FabBorderWidthPropertyName = "FabBorderWidth";
        internal const string FabCornerRadiusPropertyName = "FabCornerRadius";

        /// <summary>
        /// Fab ripple, text and focus brushes, each starting null.
        /// </summary>
        internal const string FabRippleColorPropertyName = "FabRippleColor";
        private Brush _fabRippleColor = null;
            
        internal const string FabTextColorPropertyName = "FabTextColor";
        private Brush _fabTextColor = null;

        internal const string FabHoverTextColorPropertyName = "FabHoverTextColor";
        private Brush _fabHoverTextColor = null;
        
        internal const string FabFocusBackgroundColorPropertyName = "FabFocusBackgroundColor";
        private Brush _fabFocusBackgroundColor = null;
        
        internal const string FabFocusTextColorPropertyName = "FabFocusTextColor";
        private Brush _fabFocusTextColor = null;
        #endregion //Fab


        #region Icon

        /// <summary>
        /// The Icon set mirrors the Flat, Outlined and Fab layout.
        /// </summary>
        internal const string IconBackgroundColorPropertyName = "IconBackgroundColor";
        private Brush _iconBackgroundColor = null;

        internal const string IconDisabledBackgroundColorPropertyName = "IconDisabledBackgroundColor";
        private Brush _iconDisabledBackgroundColor = null;

        internal const string IconDisabledBorderColorPropertyName = "IconDisabledBorderColor";
        private Brush _iconDisabledBorderColor = null;

        internal const string IconDisabledTextColorPropertyName = "IconDisabledTextColor";
        private Brush _iconDisabledTextColor = null;

        /// <summary>
        /// Icon disabled elevation, declared as a name only.
        /// </summary>
        internal const string IconDisabledElevationPropertyName = "IconDisabledElevation";


        internal const string IconHoverBackgroundColorPropertyName = "IconHoverBackgroundColor";
        private Brush _iconHoverBackgroundColor = null;

        internal const string IconBorderColorPropertyName = "IconBorderColor";
        private Brush _iconBorderColor = null;

        /// <summary>
        /// Icon elevation, border width and corner radius names.
        /// </summary>
        internal const string IconRestingElevationPropertyName = "IconRestingElevation";
        internal const string IconHoverElevationPropertyName = "IconHoverElevation";
        internal const string IconFocusElevationPropertyName = "IconFocusElevation";

        internal const string IconBorderWidthPropertyName = "IconBorderWidth";
        internal const string IconCornerRadiusPropertyName = "IconCornerRadius";


        /// <summary>
        /// Icon ripple, text and focus brushes, each starting null.
        /// </summary>
        internal const string IconRippleColorPropertyName = "IconRippleColor";
        private Brush _iconRippleColor = null;
        
        internal const string IconTextColorPropertyName = "IconTextColor";
        private Brush _iconTextColor = null;

        internal const string IconHoverTextColorPropertyName = "IconHoverTextColor";
        private Brush _iconHoverTextColor = null;
        
        internal const string IconFocusBackgroundColorPropertyName = "IconFocusBackgroundColor";
        private Brush _iconFocusBackgroundColor = null;
        
        internal const string IconFocusTextColorPropertyName = "IconFocusTextColor";
        private Brush _iconFocusTextColor = null;
        #endregion //Icon

        internal const string FillAvailableSpacePropertyName = "FillAvailableSpace";
		/// <summary>
		/// Starts false by the C# default for bool.
		/// </summary>
		private bool _fillAvailableSpace;

		internal const string IsFocusedPropertyName = "IsFocused";
		/// <summary>
		/// Focus flag, false on a new instance.
		/// </summary>
		private bool _isFocused;

		/// <summary>
		/// Name only; no bool is declared next to it.
		/// </summary>
		internal const string IsFocusStyleEnabledPropertyName = "IsFocusStyleEnabled";

		internal const string DisableRipplePropertyName = "DisableRipple";
		/// <summary>
		/// The requested ripple flag. It starts false, as does the separate "Actual" flag below.
		/// </summary>
		private bool _disableRipple;

		internal const string ActualDisableRipplePropertyName = "ActualDisableRipple";
		/// <summary>
		/// A second flag under the "Actual" naming used for resolved values. Both flags start
		/// false, and nothing here links the two.
		/// </summary>
		private bool _actualDisableRipple;

		internal const string DisableHoverPropertyName = "DisableHover";
		/// <summary>
		/// The hover-disabling flag and the current hover flag below are independent fields, both
		/// false at start.
		/// </summary>
		private bool _disableHover;

		internal const string IsHoverPropertyName = "IsHover";
		private bool _isHover;

        internal const string IsDisabledPropertyName = "IsDisabled";
        /// <summary>
        /// Disabled flag, false on a new instance.
        /// </summary>
        private bool _isDisabled;

        internal const string DisableTransitionsPropertyName = "DisableTransitions";
		/// <summary>
		/// Transitions are not disabled on a new instance.
		/// </summary>
		private bool _disableTransitions;

        internal const string DisablePointerPropertyName = "DisablePointer";
        /// <summary>
        /// Pointer is not disabled on a new instance.
        /// </summary>
        private bool _disablePointer;

        /// <summary>
        /// Names for the padding on each of the four sides and for the two content alignments; no
        /// fields are declared beside them.
        /// </summary>
        internal const string ContentPaddingLeftPropertyName = "ContentPaddingLeft";
        internal const string ContentPaddingTopPropertyName = "ContentPaddingTop";
        internal const string ContentPaddingRightPropertyName = "ContentPaddingRight";
        internal const string ContentPaddingBottomPropertyName = "ContentPaddingBottom";
        internal const string HorizontalContentAlignmentPropertyName = "HorizontalContentAlignment";
        internal const string VerticalContentAlignmentPropertyName = "VerticalContentAlignment";

        #region Behavior

        /// <summary>
        /// Name of the click tunneling behavior setting.
        /// </summary>
        internal const string ClickTunnelingPropertyName = "ClickTunneling";
        #endregion  //Behavior

        /// <summary>
        /// Builds a XamButton around this instance, then calls its OnImplementation_PropertyChanged
        /// once before returning it, so that call has run before any caller receives the wrapper.
        /// Being virtual, a derived class can override it to return another wrapper.
        /// </summary>
        internal virtual XamButton CreateExternalObject() { XamButton result = new XamButton(this); result.OnImplementation_PropertyChanged(string.Empty); return result; }
        /// <summary>
        /// Null until something assigns it; while it is null, the interface property below falls
        /// back to CreateExternalObject.
        /// </summary>
        internal XamButton ExternalObject;
        /// <summary>
        /// Returns the stored wrapper when the field is set, and otherwise the result of
        /// CreateExternalObject. The getter does not write to the field, so each read while the
        /// field is null builds a new XamButton.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return ExternalObject ?? CreateExternalObject(); } }
    }
}
