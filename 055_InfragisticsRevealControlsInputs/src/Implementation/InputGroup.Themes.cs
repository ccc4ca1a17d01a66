/*
 * Builds the static styling tables for InputGroup. There are four Theme objects. Each has an empty
 * top-level dictionary and one child Theme per InputGroupDisplayType (Border, Box, Line and
 * Search). Every child carries the same twenty string-keyed settings for widths, corner radius,
 * padding, brushes and opacities. Resolver, at the end, maps each listed BaseControlTheme value to
 * one of these tables. Static field initializers run in textual order within this file, so
 * SlingshotPrimaryColor is set before the Slingshot themes read it, and all four themes exist
 * before Resolver captures them.
 */
using System.ComponentModel;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Theming.Implementation;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Holds MaterialLight, the same BaseControlTheme that Resolver receives as its second
        /// argument below. The two are separate values, so changing one leaves the other as it was.
        /// The field is static and not readonly, so an assignment to it is shared by every
        /// InputGroup instance rather than set per control.
        /// </summary>
        internal static BaseControlTheme _initialTheme = BaseControlTheme.MaterialLight;

        /// <summary>
        /// In every theme, Border and Search draw an outline (BorderWidth 1, FocusBorderWidth 2)
        /// and set all five underline opacities to 0.0. Box and Line set both border widths to 0
        /// and the resting, hover and focus underline opacities to 1.0. UnderlineRippleOpacity is
        /// 0.0 in every child. Box rounds only its top corners with CornerRadius(4, 4, 0, 0), given
        /// as top-left, top-right, bottom-right, bottom-left, and is the only child with a nonzero
        /// background alpha (20 here). Line has no radius and no padding. Thickness(16, 0, 16, 0)
        /// pads only left and right. Keys are plain strings, so a misspelled key still compiles.
        /// </summary>
        internal static Theme MaterialLightTheme = new Theme(new Dictionary<string, object>(), new Dictionary<object, Theme>()
        {
            { InputGroupDisplayType.Border, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(1)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(2)},
                { "CornerRadius", new CornerRadius(4, 4, 4, 4)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "FocusBorderColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "FocusLabelColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "UnderlineRippleColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "HoverUnderlineColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "FocusUnderlineColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "UnderlineOpacity", 0.0},
                { "HoverUnderlineOpacity", 0.0},
                { "FocusUnderlineOpacity", 0.0},
                { "FocusUnderlineRippleOpacity", 0.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},
            })},
            { InputGroupDisplayType.Box, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "CornerRadius", new CornerRadius(4, 4, 0, 0)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "FocusBorderColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "FocusLabelColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "UnderlineRippleColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "HoverUnderlineColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "FocusUnderlineColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "UnderlineOpacity", 1.0},
                { "HoverUnderlineOpacity", 1.0},
                { "FocusUnderlineOpacity", 1.0},
                { "FocusUnderlineRippleOpacity", 1.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(20, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Line, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "CornerRadius", new CornerRadius(0)},
                { "ContentPadding", new Thickness(0)},
                { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "FocusBorderColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "FocusLabelColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "UnderlineRippleColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "HoverUnderlineColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "FocusUnderlineColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "UnderlineOpacity", 1.0},
                { "HoverUnderlineOpacity", 1.0},
                { "FocusUnderlineOpacity", 1.0},
                { "FocusUnderlineRippleOpacity", 1.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Search, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(1)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(2)},
                { "CornerRadius", new CornerRadius(4)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "FocusBorderColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "FocusLabelColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "UnderlineRippleColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "HoverUnderlineColor", BrushUtil.FromArgb(138, 0, 0, 0)},
                { "FocusUnderlineColor", BrushUtil.FromArgb(255, 0, 153, 155)},
                { "UnderlineOpacity", 0.0},
                { "HoverUnderlineOpacity", 0.0},
                { "FocusUnderlineOpacity", 0.0},
                { "FocusUnderlineRippleOpacity", 0.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},
            })}
        });

        /// <summary>
        /// Uses the same per-display-type widths, radii, paddings, opacities and background alphas
        /// as MaterialLightTheme. Only the brushes differ: one opaque ARGB value serves border,
        /// underline and hover colors, and another serves every focus and ripple color. The Border
        /// child writes its radius as CornerRadius(4), which equals the CornerRadius(4, 4, 4, 4)
        /// used in MaterialLightTheme. Widths go through DeviceUtils.ToPixelUnits, while
        /// CornerRadius and Thickness take raw numbers. Repeating a key in any of these
        /// initializers makes Dictionary.Add throw while the type initializes, surfacing as a
        /// TypeInitializationException.
        /// </summary>
        internal static Theme DenaliLightTheme = new Theme(new Dictionary<string, object>(), new Dictionary<object, Theme>()
        {
            { InputGroupDisplayType.Border, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(1)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(2)},
                { "CornerRadius", new CornerRadius(4)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusBorderColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "FocusLabelColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "UnderlineRippleColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "HoverUnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusUnderlineColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "UnderlineOpacity", 0.0},
                { "HoverUnderlineOpacity", 0.0},
                { "FocusUnderlineOpacity", 0.0},
                { "FocusUnderlineRippleOpacity", 0.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Box, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "CornerRadius", new CornerRadius(4, 4, 0, 0)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusBorderColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "FocusLabelColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "UnderlineRippleColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "HoverUnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusUnderlineColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "UnderlineOpacity", 1.0},
                { "HoverUnderlineOpacity", 1.0},
                { "FocusUnderlineOpacity", 1.0},
                { "FocusUnderlineRippleOpacity", 1.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(20, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Line, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "CornerRadius", new CornerRadius(0)},
                { "ContentPadding", new Thickness(0)},
                { "BorderColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusBorderColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "FocusLabelColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "UnderlineRippleColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "HoverUnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusUnderlineColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "UnderlineOpacity", 1.0},
                { "HoverUnderlineOpacity", 1.0},
                { "FocusUnderlineOpacity", 1.0},
                { "FocusUnderlineRippleOpacity", 1.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Search, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(1)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(2)},
                { "CornerRadius", new CornerRadius(4)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusBorderColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "FocusLabelColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "UnderlineRippleColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "HoverUnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusUnderlineColor", BrushUtil.FromArgb(255, 33, 150, 243)},
                { "UnderlineOpacity", 0.0},
                { "HoverUnderlineOpacity", 0.0},
                { "FocusUnderlineOpacity", 0.0},
                { "FocusUnderlineRippleOpacity", 0.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},
            })}
        });

        /// <summary>
        /// This single Brush instance is stored in four entries per display type (FocusBorderColor,
        /// FocusLabelColor, UnderlineRippleColor and FocusUnderlineColor) in both Slingshot themes,
        /// 32 entries in all. It must stay above SlingshotLightTheme and SlingshotDarkTheme. Static
        /// fields initialize in textual order, so moving it below them would leave all 32 entries
        /// holding null. The dictionaries keep the reference read at initialization, so assigning a
        /// new brush to this field later changes none of them.
        /// </summary>
        internal static Brush SlingshotPrimaryColor = BrushUtil.FromArgb(255, 105, 136, 255);
        /// <summary>
        /// Differs from the DenaliLight layout in a few spots. The Border child pads left and right
        /// by 8 instead of 16. Its border and underline brushes are ARGB (25, 0, 0, 0), and its
        /// HoverUnderlineColor is opaque (255, 0, 0, 0). Box, Line and Search use the same opaque
        /// border, underline and hover values as DenaliLightTheme, and Box's background alpha is 25
        /// rather than 20. Widths, radii and opacities per display type match the other themes.
        /// Focus and ripple brushes all point at SlingshotPrimaryColor.
        /// </summary>
        internal static Theme SlingshotLightTheme = new Theme(new Dictionary<string, object>(), new Dictionary<object, Theme>()
        {
            { InputGroupDisplayType.Border, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(1)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(2)},
                { "CornerRadius", new CornerRadius(4)},
                { "ContentPadding", new Thickness(8, 0, 8, 0)},
                { "BorderColor", BrushUtil.FromArgb(25, 0, 0, 0)},
                { "FocusBorderColor", SlingshotPrimaryColor},
                { "FocusLabelColor", SlingshotPrimaryColor},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(25, 0, 0, 0)},
                { "UnderlineRippleColor", SlingshotPrimaryColor},
                { "HoverUnderlineColor", BrushUtil.FromArgb(255, 0, 0, 0)},
                { "FocusUnderlineColor", SlingshotPrimaryColor},
                { "UnderlineOpacity", 0.0},
                { "HoverUnderlineOpacity", 0.0},
                { "FocusUnderlineOpacity", 0.0},
                { "FocusUnderlineRippleOpacity", 0.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Box, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "CornerRadius", new CornerRadius(4, 4, 0, 0)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusBorderColor", SlingshotPrimaryColor},
                { "FocusLabelColor", SlingshotPrimaryColor},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "UnderlineRippleColor", SlingshotPrimaryColor},
                { "HoverUnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusUnderlineColor", SlingshotPrimaryColor},
                { "UnderlineOpacity", 1.0},
                { "HoverUnderlineOpacity", 1.0},
                { "FocusUnderlineOpacity", 1.0},
                { "FocusUnderlineRippleOpacity", 1.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(25, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Line, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "CornerRadius", new CornerRadius(0)},
                { "ContentPadding", new Thickness(0)},
                { "BorderColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusBorderColor", SlingshotPrimaryColor},
                { "FocusLabelColor", SlingshotPrimaryColor},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "UnderlineRippleColor", SlingshotPrimaryColor},
                { "HoverUnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusUnderlineColor", SlingshotPrimaryColor},
                { "UnderlineOpacity", 1.0},
                { "HoverUnderlineOpacity", 1.0},
                { "FocusUnderlineOpacity", 1.0},
                { "FocusUnderlineRippleOpacity", 1.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Search, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(1)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(2)},
                { "CornerRadius", new CornerRadius(4)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusBorderColor", SlingshotPrimaryColor},
                { "FocusLabelColor", SlingshotPrimaryColor},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "UnderlineRippleColor", SlingshotPrimaryColor},
                { "HoverUnderlineColor", BrushUtil.FromArgb(255, 186, 191, 199)},
                { "FocusUnderlineColor", SlingshotPrimaryColor},
                { "UnderlineOpacity", 0.0},
                { "HoverUnderlineOpacity", 0.0},
                { "FocusUnderlineOpacity", 0.0},
                { "FocusUnderlineRippleOpacity", 0.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},
            })}
        });
        
        /// <summary>
        /// Every border, underline and hover brush in all four children is ARGB (51, 255, 255,
        /// 255), created by its own FromArgb call per entry. Focus and ripple brushes share
        /// SlingshotPrimaryColor as in SlingshotLightTheme. The Border child keeps the narrower
        /// 8-unit side padding. The Box background (128, 55, 63, 86) is the only BackgroundColor
        /// across the four themes with nonzero RGB components. The other three children stay at
        /// alpha 0.
        /// </summary>
        internal static Theme SlingshotDarkTheme = new Theme(new Dictionary<string, object>(), new Dictionary<object, Theme>()
        {
            { InputGroupDisplayType.Border, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(1)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(2)},
                { "CornerRadius", new CornerRadius(4)},
                { "ContentPadding", new Thickness(8, 0, 8, 0)},
                { "BorderColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "FocusBorderColor", SlingshotPrimaryColor},
                { "FocusLabelColor", SlingshotPrimaryColor},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "UnderlineRippleColor", SlingshotPrimaryColor},
                { "HoverUnderlineColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "FocusUnderlineColor", SlingshotPrimaryColor},
                { "UnderlineOpacity", 0.0},
                { "HoverUnderlineOpacity", 0.0},
                { "FocusUnderlineOpacity", 0.0},
                { "FocusUnderlineRippleOpacity", 0.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Box, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "CornerRadius", new CornerRadius(4, 4, 0, 0)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "FocusBorderColor", SlingshotPrimaryColor},
                { "FocusLabelColor", SlingshotPrimaryColor},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "UnderlineRippleColor", SlingshotPrimaryColor},
                { "HoverUnderlineColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "FocusUnderlineColor", SlingshotPrimaryColor},
                { "UnderlineOpacity", 1.0},
                { "HoverUnderlineOpacity", 1.0},
                { "FocusUnderlineOpacity", 1.0},
                { "FocusUnderlineRippleOpacity", 1.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(128, 55, 63,  86)},

            })},
            { InputGroupDisplayType.Line, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(0)},
                { "CornerRadius", new CornerRadius(0)},
                { "ContentPadding", new Thickness(0)},
                { "BorderColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "FocusBorderColor", SlingshotPrimaryColor},
                { "FocusLabelColor", SlingshotPrimaryColor},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "UnderlineRippleColor", SlingshotPrimaryColor},
                { "HoverUnderlineColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "FocusUnderlineColor", SlingshotPrimaryColor},
                { "UnderlineOpacity", 1.0},
                { "HoverUnderlineOpacity", 1.0},
                { "FocusUnderlineOpacity", 1.0},
                { "FocusUnderlineRippleOpacity", 1.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},

            })},
            { InputGroupDisplayType.Search, new Theme(new Dictionary<string, object>()
            {
                { "BorderWidth", DeviceUtils.ToPixelUnits(1)},
                { "FocusBorderWidth", DeviceUtils.ToPixelUnits(2)},
                { "CornerRadius", new CornerRadius(4)},
                { "ContentPadding", new Thickness(16, 0, 16, 0)},
                { "BorderColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "FocusBorderColor", SlingshotPrimaryColor},
                { "FocusLabelColor", SlingshotPrimaryColor},
                { "UnderlineWidth", DeviceUtils.ToPixelUnits(1)},
                { "UnderlineRippleWidth", DeviceUtils.ToPixelUnits(2)},
                { "HoverUnderlineWidth", DeviceUtils.ToPixelUnits(2)},
                { "UnderlineColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "UnderlineRippleColor", SlingshotPrimaryColor},
                { "HoverUnderlineColor", BrushUtil.FromArgb(51, 255, 255, 255)},
                { "FocusUnderlineColor", SlingshotPrimaryColor},
                { "UnderlineOpacity", 0.0},
                { "HoverUnderlineOpacity", 0.0},
                { "FocusUnderlineOpacity", 0.0},
                { "FocusUnderlineRippleOpacity", 0.0},
                { "UnderlineRippleOpacity", 0.0},
                { "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0)},
            })}
        });

        /// <summary>
        /// Maps the four BaseControlTheme values to their tables. The dictionary holds the Theme
        /// references as they stand when this initializer runs, which is after all four theme
        /// fields because it is last in the file. MaterialLight is also passed as the resolver's
        /// second argument, matching _initialTheme. A new look needs its Theme field declared above
        /// this line and a pair added here. Listing the same BaseControlTheme twice makes
        /// Dictionary.Add throw during type initialization.
        /// </summary>
        internal static ThemeResolver Resolver = new ThemeResolver(new Dictionary<BaseControlTheme, Theme>()
        {
            { BaseControlTheme.MaterialLight, MaterialLightTheme },
            { BaseControlTheme.DenaliLight, DenaliLightTheme },
            { BaseControlTheme.SlingshotLight, SlingshotLightTheme },
            { BaseControlTheme.SlingshotDark, SlingshotDarkTheme },
        }, BaseControlTheme.MaterialLight);
    }
}
