/*
 * Holds the Button's built-in styling data as static fields: three Theme objects, for Material,
 * Denali and Slingshot, and a ThemeResolver that indexes them by BaseControlTheme. Each Theme is
 * built from two parts. The first is a dictionary of values common to every display style: three
 * shadow colors and an ElevationMode. The second maps each of the five ButtonDisplayStyle values
 * to a nested Theme with the same 17 keys for colors, elevations, corner radius and border width.
 * The fields are static, so they are created once during type initialization and shared by every
 * Button. Resolver reads the three theme fields, so the declaration order in this file matters.
 */
using Infragistics;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Inputs;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using Infragistics.Reveal.Controls.Themes;
using Infragistics.Reveal.Controls.Theming;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
  internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
  {
    #region Themes
    /// <summary>
    /// Holds Material, the same value passed as Resolver's second constructor argument. The field
    /// is internal static and not readonly, so any assembly code can reassign it, and every Button
    /// instance sees one shared value.
    /// </summary>
    internal static BaseControlTheme _initialTheme = BaseControlTheme.Material;

    /// <summary>
    /// Material values. Its shared shadow colors are black and differ only in alpha: 66, 30 and 20
    /// out of 255, roughly 26%, 12% and 8% opaque. ElevationMode is Stacked. Only this theme lifts
    /// buttons at rest or on hover. Raised uses 2 at rest, 4 on hover and 8 on focus; Fab uses 6,
    /// 12 and 12; Flat, Outlined and Icon stay at 0. Raised and Fab share every color and differ
    /// only in elevation and corner radius (4 against 28). Outlined's BorderWidth is written 1d so
    /// the boxed value is a double, like the NaN the other styles use, not an Int32.
    /// </summary>
    internal static Theme MaterialLightTheme = new Theme
    ( 
      //allColorTone
      new Dictionary<string, object>
      {
        { "UmbraShadowColor", BrushUtil.FromArgb(66, 0, 0, 0) },
        { "PenumbraShadowColor", BrushUtil.FromArgb(30, 0, 0, 0) },
        { "AmbientShadowColor", BrushUtil.FromArgb(20, 0, 0, 0) },
        { "ElevationMode", ElevationMode.Stacked },
      },
      //stateToneMap
      new Dictionary<object, Theme>
      {
        #region Raised
        {
          ButtonDisplayStyle.Raised,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 2 },
              { "HoverElevation", 4 },
              { "FocusElevation", 8 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "CornerRadius", new CornerRadius(4) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(255, 228, 28, 119) },
              { "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(255, 220, 83, 145) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(255, 220, 83, 145) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
            }
          )
        },
        #endregion
        #region Flat
        {
          ButtonDisplayStyle.Flat,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 0 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "CornerRadius", new CornerRadius(4) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(13, 228, 28, 119) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(30, 228, 28, 119) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
            }
          )
        },
        #endregion
        #region Outlined
        {
          ButtonDisplayStyle.Outlined,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(30, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 0 },
              { "BorderColor", BrushUtil.FromArgb(255, 228, 28, 119) },
              { "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "CornerRadius", new CornerRadius(4) },
              { "BorderWidth", 1d },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(13, 228, 28, 119) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(30, 228, 28, 119) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
            }
          )
        },
        #endregion
        #region Icon
        {
          ButtonDisplayStyle.Icon,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 0 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "CornerRadius", new CornerRadius(28) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(30, 0, 0, 0) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
            }
          )
        },
        #endregion
        #region Fab
        {
          ButtonDisplayStyle.Fab,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 6 },
              { "HoverElevation", 12 },
              { "FocusElevation", 12 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "CornerRadius", new CornerRadius(28) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(255, 228, 28, 119) },
              { "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(255, 220, 83, 145) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(255, 220, 83, 145) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
            }
          )
        },
        #endregion
      }
    );

    /// <summary>
    /// Denali values. Its shared shadow colors use one RGB triple at alphas 100, 70 and 40, and
    /// ElevationMode is Cascaded. Every style keeps elevation 0 when disabled, resting or hovered
    /// and rises to 2 only on focus. Corner radius is 3 for Raised, Flat and Outlined and 28 for
    /// Icon and Fab. On focus, Outlined fills its background with its border color and turns the
    /// text to (255, 255, 255, 255). Flat instead clears its background to alpha 0 and changes only
    /// the text color. RippleColor is opaque for Raised and Fab, alpha 100 for Flat, alpha 0 for
    /// Outlined and null for Icon.
    /// </summary>
    internal static Theme DenaliLightTheme = new Theme
    ( 
      //allColorTone
      new Dictionary<string, object>
      {
        { "UmbraShadowColor", BrushUtil.FromArgb(100, 33, 150, 243) },
        { "PenumbraShadowColor", BrushUtil.FromArgb(70, 33, 150, 243) },
        { "AmbientShadowColor", BrushUtil.FromArgb(40, 33, 150, 243) },
        { "ElevationMode", ElevationMode.Cascaded },
      },
      //stateToneMap
      new Dictionary<object, Theme>
      {
        #region Raised
        {
          ButtonDisplayStyle.Raised,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "CornerRadius", new CornerRadius(3) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(255, 27, 135, 220) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(255, 21, 112, 184) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
            }
          )
        },
        #endregion
        #region Flat
        {
          ButtonDisplayStyle.Flat,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(100, 33, 150, 243) },
              { "CornerRadius", new CornerRadius(3) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
            }
          )
        },
        #endregion
        #region Outlined
        {
          ButtonDisplayStyle.Outlined,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(30, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "RippleColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "CornerRadius", new CornerRadius(3) },
              { "BorderWidth", 1d },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
            }
          )
        },
        #endregion
        #region Icon
        {
          ButtonDisplayStyle.Icon,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", null },
              { "CornerRadius", new CornerRadius(28) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(30, 0, 0, 0) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
            }
          )
        },
        #endregion
        #region Fab
        {
          ButtonDisplayStyle.Fab,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "CornerRadius", new CornerRadius(28) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(255, 27, 135, 220) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(255, 21, 112, 184) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
            }
          )
        },
        #endregion
      }
    );

    /// <summary>
    /// Slingshot values, entry for entry the same as DenaliLightTheme except in the Icon style.
    /// There, text is (255, 0, 0, 0) at rest, on hover and on focus, where Denali uses (255, 119,
    /// 119, 119) and a different focus text color. Hover and focus also share one background, (51,
    /// 178, 191, 220), which is 20% opaque since 51/255 = 0.2. Denali uses black at alphas 30 and
    /// 66 for these. The two tables are separate literals with nothing linking them, so a change
    /// meant for both themes has to be made in both places.
    /// </summary>
    internal static Theme SlingshotLightTheme = new Theme
    ( 
      //allColorTone
      new Dictionary<string, object>
      {
        { "UmbraShadowColor", BrushUtil.FromArgb(100, 33, 150, 243) },
        { "PenumbraShadowColor", BrushUtil.FromArgb(70, 33, 150, 243) },
        { "AmbientShadowColor", BrushUtil.FromArgb(40, 33, 150, 243) },
        { "ElevationMode", ElevationMode.Cascaded },
      },
      //stateToneMap
      new Dictionary<object, Theme>
      {
        #region Raised
        {
          ButtonDisplayStyle.Raised,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "CornerRadius", new CornerRadius(3) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(255, 27, 135, 220) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(255, 21, 112, 184) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
            }
          )
        },
        #endregion
        #region Flat
        {
          ButtonDisplayStyle.Flat,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(100, 33, 150, 243) },
              { "CornerRadius", new CornerRadius(3) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
            }
          )
        },
        #endregion
        #region Outlined
        {
          ButtonDisplayStyle.Outlined,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(30, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "RippleColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "CornerRadius", new CornerRadius(3) },
              { "BorderWidth", 1d },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
            }
          )
        },
        #endregion
        #region Icon
        {
          ButtonDisplayStyle.Icon,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", null },
              { "CornerRadius", new CornerRadius(28) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
              { "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(51, 178, 191, 220) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(51, 178, 191, 220) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
            }
          )
        },
        #endregion
        #region Fab
        {
          ButtonDisplayStyle.Fab,
          new Theme
          (
            new Dictionary<string, object>
            {
              { "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
              { "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
              { "DisabledElevation", 0 },
              { "RestingElevation", 0 },
              { "HoverElevation", 0 },
              { "FocusElevation", 2 },
              { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
              { "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "CornerRadius", new CornerRadius(28) },
              { "BorderWidth", double.NaN },
              { "BackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
              { "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
              { "HoverBackgroundColor", BrushUtil.FromArgb(255, 27, 135, 220) },
              { "FocusBackgroundColor", BrushUtil.FromArgb(255, 21, 112, 184) },
              { "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
            }
          )
        },
        #endregion
      }
    );

    /// <summary>
    /// Maps each BaseControlTheme value to its Theme, with Material passed as the second argument.
    /// C# runs the static field initializers of one partial declaration in textual order, so the
    /// three theme fields above are already assigned when this line runs. Moving this field above
    /// them, or into another file of the partial class, where the relative order is unspecified,
    /// could hand null Themes to the resolver. Collection initializers call Add, so a repeated key
    /// here or in any dictionary literal in this file throws ArgumentException during type
    /// initialization. That surfaces as a TypeInitializationException.
    /// </summary>
    internal static ThemeResolver Resolver = new ThemeResolver(
      new Dictionary<BaseControlTheme, Theme>() {
        { BaseControlTheme.Material, MaterialLightTheme },
        { BaseControlTheme.Denali, DenaliLightTheme },
        { BaseControlTheme.Slingshot, SlingshotLightTheme },
      },
      BaseControlTheme.Material);
    #endregion
  }
}
