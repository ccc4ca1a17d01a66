/*
 * Reacts to property changes on an input group by routing each changed property name to the
 * refresh it needs, and keeps its child labels, prefixes, inputs and suffixes matched to the
 * group's display type. Most style property changes lead to UpdateInputGroupTheme, while changes
 * to the resolved Actual values mark the ripple, underline and border animations dirty and redraw
 * through UpdateInputGroup. Density and IsExpanded are copied into ActualDensity and
 * ActualIsExpanded, and those Actual properties have their own cases that do the resizing or
 * expansion work. Two static helpers fill unset corner radius and thickness sides from defaults,
 * using NaN to mark a side as unset.
 */
using Infragistics.Reveal.Controls.Theming.Implementation;
using Infragistics.Reveal.Framework;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media.Animation;
namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    internal partial class InputGroup : IWidgetInternalObject
    {
        /// <summary>
        /// Dispatches on the changed property's name; a name that matches no case is ignored, so a
        /// new property only takes effect once it is added to one of these groups.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                // Defaults are recomputed before the theme so that UpdateInputGroupTheme reads the
                // new base theme's defaults rather than the old ones.
                case BaseThemePropertyName:
                    UpdateDefaults(BaseTheme);
                    UpdateInputGroupTheme();
                    // Labels are given a concrete theme: Inherit becomes Material and any other
                    // value is passed through, the same mapping UpdateLabels uses.
                    ForLabels(l => l.BaseTheme = BaseTheme == Theming.Implementation.BaseControlTheme.Inherit ? Theming.Implementation.BaseControlTheme.Material : BaseTheme);
                    break;

                case ActualBorderColorPropertyName:
                case ActualBackgroundColorPropertyName:
                case ActualBorderWidthPropertyName:
                case ActualFocusBorderColorPropertyName:
                case ActualFocusBorderWidthPropertyName:
                case ActualCornerRadiusPropertyName:
                case ActualContentPaddingPropertyName:
                case ActualUnderlineOpacityPropertyName:
                case ActualUnderlineRippleOpacityPropertyName:
                case ActualUnderlineRippleWidthPropertyName:
                case ActualUnderlineRippleColorPropertyName:
                case ActualUnderlineColorPropertyName:
                case ActualHoverUnderlineColorPropertyName:
                case ActualUnderlineWidthPropertyName:
                case ActualHoverUnderlineWidthPropertyName:
                case ActualHoverUnderlineOpacityPropertyName:
                case ActualFocusUnderlineColorPropertyName:
                case ActualFocusUnderlineOpacityPropertyName:
                case ActualFocusUnderlineRippleOpacityPropertyName:
                // A hover change is grouped with the resolved visual values because it also
                // changes what should be drawn, so it goes through the same redraw path.
                case IsHoveredPropertyName:
                    // All three dirty flags are raised before UpdateInputGroup runs, so the
                    // ripple, underline and border animations are rebuilt from the new values
                    // instead of reusing ones built from the old values.
                    _rippleAnimationDirty = true;
                    _underlineAnimationDirty = true;
                    _borderAnimationDirty = true;
                    UpdateInputGroup();
                    break;

                // Plain style properties, their Line, Box and Border variants, and DisplayType all
                // change which values should apply, so each recomputes the theme rather than
                // redrawing directly.
                case "BorderColor":
                case "BackgroundColor":
                case "BorderWidth":
                case "FocusBorderColor":
                case "FocusBorderWidth":
                case "CornerRadius":
                case "ContentPadding":
                case "UnderlineOpacity":
                case "UnderlineRippleOpacity":
                case "UnderlineRippleWidth":
                case "UnderlineRippleColor":
                case "UnderlineColor":
                case "HoverUnderlineColor":
                case "UnderlineWidth":
                case "HoverUnderlineWidth":
                case "HoverUnderlineOpacity":
                case "FocusUnderlineColor":
                case "FocusUnderlineOpacity":
                case "FocusUnderlineRippleOpacity":
                case LineTypeBorderColorPropertyName:
                case LineTypeBackgroundColorPropertyName:
                case LineTypeBorderWidthPropertyName:
                case LineTypeFocusBorderColorPropertyName:
                case LineTypeFocusBorderWidthPropertyName:
                case LineTypeCornerRadiusPropertyName:
                case LineTypeContentPaddingPropertyName:
                case LineTypeUnderlineOpacityPropertyName:
                case LineTypeUnderlineRippleOpacityPropertyName:
                case LineTypeUnderlineRippleWidthPropertyName:
                case LineTypeUnderlineRippleColorPropertyName:
                case LineTypeUnderlineColorPropertyName:
                case LineTypeHoverUnderlineColorPropertyName:
                case LineTypeUnderlineWidthPropertyName:
                case LineTypeHoverUnderlineWidthPropertyName:
                case LineTypeHoverUnderlineOpacityPropertyName:
                case LineTypeFocusUnderlineColorPropertyName:
                case LineTypeFocusUnderlineOpacityPropertyName:
                case LineTypeFocusUnderlineRippleOpacityPropertyName:
                case BoxTypeBorderColorPropertyName:
                case BoxTypeBackgroundColorPropertyName:
                case BoxTypeBorderWidthPropertyName:
                case BoxTypeFocusBorderColorPropertyName:
                case BoxTypeFocusBorderWidthPropertyName:
                case BoxTypeCornerRadiusPropertyName:
                case BoxTypeContentPaddingPropertyName:
                case BoxTypeUnderlineOpacityPropertyName:
                case BoxTypeUnderlineRippleOpacityPropertyName:
                case BoxTypeUnderlineRippleWidthPropertyName:
                case BoxTypeUnderlineRippleColorPropertyName:
                case BoxTypeUnderlineColorPropertyName:
                case BoxTypeHoverUnderlineColorPropertyName:
                case BoxTypeUnderlineWidthPropertyName:
                case BoxTypeHoverUnderlineWidthPropertyName:
                case BoxTypeHoverUnderlineOpacityPropertyName:
                case BoxTypeFocusUnderlineColorPropertyName:
                case BoxTypeFocusUnderlineOpacityPropertyName:
                case BoxTypeFocusUnderlineRippleOpacityPropertyName:
                case BorderTypeBorderColorPropertyName:
                case BorderTypeBackgroundColorPropertyName:
                case BorderTypeBorderWidthPropertyName:
                case BorderTypeFocusBorderColorPropertyName:
                case BorderTypeFocusBorderWidthPropertyName:
                case BorderTypeCornerRadiusPropertyName:
                case BorderTypeContentPaddingPropertyName:
                case BorderTypeUnderlineOpacityPropertyName:
                case BorderTypeUnderlineRippleOpacityPropertyName:
                case BorderTypeUnderlineRippleWidthPropertyName:
                case BorderTypeUnderlineRippleColorPropertyName:
                case BorderTypeUnderlineColorPropertyName:
                case BorderTypeHoverUnderlineColorPropertyName:
                case BorderTypeUnderlineWidthPropertyName:
                case BorderTypeHoverUnderlineWidthPropertyName:
                case BorderTypeHoverUnderlineOpacityPropertyName:
                case BorderTypeFocusUnderlineColorPropertyName:
                case BorderTypeFocusUnderlineOpacityPropertyName:
                case BorderTypeFocusUnderlineRippleOpacityPropertyName:
                case DisplayTypePropertyName:
                    UpdateInputGroupTheme();
                    break;

                case ActualDensityPropertyName:
                    // The view is resized before the theme is recomputed, so the size follows the
                    // new density before density-dependent theme values are applied.
                    View.UpdateSize();
                    UpdateInputGroupTheme();
                    break;

                case DensityPropertyName:
                    // Inherit is resolved to Default, so ActualDensity never holds Inherit; the
                    // resize and theme work is done under the ActualDensity case.
                    ActualDensity = Density == ControlDisplayDensity.Inherit ? ControlDisplayDensity.Default : Density;
                    break;

                case IsFocusedPropertyName:
                    OnIsFocusedChanged();
                    UpdateInputGroup();
                    break;

                case IsExpandedPropertyName:
                    // Records that IsExpanded was set explicitly before copying it into
                    // ActualIsExpanded, whose own case runs OnActualIsExpandedChanged.
                    _hasUserIsExpanded = true;
                    ActualIsExpanded = IsExpanded;
                    break;

                case ActualIsExpandedPropertyName:
                    OnActualIsExpandedChanged();
                    break;

                case IsDisabledPropertyName:
                    // A disabled group makes its main box ignore hit testing, so pointer input
                    // does not reach it; clearing IsDisabled restores hit testing.
                    NativeUI.SetHitTestVisible(View.MainBox, !IsDisabled);
                    break;
            }
        }
        /// <summary>
        /// Fills each NaN corner of radius from defaultRadius and keeps any other value. For
        /// example, radius (4, NaN, NaN, 4) with default (2, 2, 2, 2) gives (4, 2, 2, 4). Arguments
        /// follow CornerRadius order: top-left, top-right, bottom-right, bottom-left.
        /// </summary>
        internal static CornerRadius CombineRadius(CornerRadius radius, CornerRadius defaultRadius)
        {
            return new CornerRadius(
                !double.IsNaN(radius.TopLeft) ? radius.TopLeft : defaultRadius.TopLeft,
                !double.IsNaN(radius.TopRight) ? radius.TopRight : defaultRadius.TopRight,
                !double.IsNaN(radius.BottomRight) ? radius.BottomRight : defaultRadius.BottomRight,
                !double.IsNaN(radius.BottomLeft) ? radius.BottomLeft : defaultRadius.BottomLeft);
        }
        /// <summary>
        /// Fills each NaN side of thickness from defaultThickness. For example, (NaN, 8, NaN, 8)
        /// with default (12, 4, 12, 4) gives (12, 8, 12, 8). Arguments follow Thickness order:
        /// left, top, right, bottom.
        /// </summary>
        internal static Thickness CombineThickness(Thickness thickness, Thickness defaultThickness)
        {
            return new Thickness(
                !double.IsNaN(thickness.Left) ? thickness.Left : defaultThickness.Left,
                !double.IsNaN(thickness.Top) ? thickness.Top : defaultThickness.Top,
                !double.IsNaN(thickness.Right) ? thickness.Right : defaultThickness.Right,
                !double.IsNaN(thickness.Bottom) ? thickness.Bottom : defaultThickness.Bottom);
        }
        /// <summary>
        /// Pushes the group's resolved density, concrete base theme, display-type shift style and
        /// expanded state into every label.
        /// </summary>
        private void UpdateLabels()
        {
            ForLabels(l =>
            {
                l.Density = ActualDensity;
                l.BaseTheme = BaseTheme == Theming.Implementation.BaseControlTheme.Inherit ? Theming.Implementation.BaseControlTheme.Material : BaseTheme;
                // Search and Border share the Border shift type; a display type with no case here
                // leaves the label's ShiftType unchanged.
                switch (DisplayType)
                {
                    case InputGroupDisplayType.Line:
                        l.ShiftType = LabelShiftType.Line;
                        break;

                    case InputGroupDisplayType.Box:
                        l.ShiftType = LabelShiftType.Box;
                        break;

                    case InputGroupDisplayType.Search:
                    case InputGroupDisplayType.Border:
                        l.ShiftType = LabelShiftType.Border;
                        break;
                }
                // The label is shifted when ActualIsExpanded is true and unshifted otherwise, so
                // label position follows the group's expansion.
                l.SetIsShifted(ActualIsExpanded, false);
            });
        }
        /// <summary>
        /// Prefixes take only the shift type from the display type; unlike labels and inputs, they
        /// get no density or theme here.
        /// </summary>
        private void UpdatePrefixes()
        {
            ForPrefixes(l =>
            {
                // Uses the same mapping as labels: Search and Border both map to the Border shift
                // type.
                switch (DisplayType)
                {
                    case InputGroupDisplayType.Line:
                        l.ShiftType = PrefixShiftType.Line;
                        break;

                    case InputGroupDisplayType.Box:
                        l.ShiftType = PrefixShiftType.Box;
                        break;

                    case InputGroupDisplayType.Search:
                    case InputGroupDisplayType.Border:
                        l.ShiftType = PrefixShiftType.Border;
                        break;
                }
            });
        }
        /// <summary>
        /// Inputs get the resolved density and a shift type matching the display type, then their
        /// shown state is set.
        /// </summary>
        private void UpdateInputs()
        {
            ForInputs(l =>
            {
                l.Density = ActualDensity;
                // Search shares the Border shift type with Border, and an unmatched display type
                // leaves ShiftType unchanged.
                switch (DisplayType)
                {
                    case InputGroupDisplayType.Line:
                        l.ShiftType = InputShiftType.Line;
                        break;

                    case InputGroupDisplayType.Box:
                        l.ShiftType = InputShiftType.Box;
                        break;

                    case InputGroupDisplayType.Search:
                    case InputGroupDisplayType.Border:
                        l.ShiftType = InputShiftType.Border;
                        break;
                }
                // Whether the input is shown comes from ShouldInputBeShown, so input visibility is
                // decided in one place for every input.
                l.SetIsShown(ShouldInputBeShown, false);
            });
        }
        /// <summary>
        /// Suffixes, like prefixes, only take a display-type shift type, with Search and Border
        /// sharing Border.
        /// </summary>
        private void UpdateSuffixes()
        {
            ForSuffixes(l =>
            {
                switch (DisplayType)
                {
                    case InputGroupDisplayType.Line:
                        l.ShiftType = SuffixShiftType.Line;
                        break;

                    case InputGroupDisplayType.Box:
                        l.ShiftType = SuffixShiftType.Box;
                        break;

                    case InputGroupDisplayType.Search:
                    case InputGroupDisplayType.Border:
                        l.ShiftType = SuffixShiftType.Border;
                        break;
                }
            });
        }
    }
}
