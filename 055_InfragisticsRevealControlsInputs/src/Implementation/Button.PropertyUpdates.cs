/*
 * Routes each property change on the partial Button class to the refresh work that property needs.
 * PropertyUpdatedOverride switches on the changed property's name. Styling inputs, both the shared
 * ones and the per-display-type Raised, Flat, Outlined, Fab and Icon variants, rebuild the theme.
 * Resolved "Actual" values redraw the button, and sizing and alignment inputs go to the View.
 * BaseTheme, Density, IsDisabled and DisableRipple first compute a derived value, and
 * ActualDisableRipple and ActualDensity have their own cases that take the follow-up work when
 * those values change. CombineRadius fills the unset corners of a radius from a default, one
 * corner at a time.
 */
using Infragistics.Reveal.Controls.Implementation.Behaviors;
using Infragistics.Reveal.Controls.Implementation.UI;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Media.Effects;

using ICommand = System.Windows.Input.ICommand;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    internal partial class Button    
    {
        /// <summary>
        /// Selects work only by propertyName; oldValue and newValue are not read here. A name that
        /// matches no case does nothing, so a new property that affects appearance needs its name
        /// added to the right group below.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                // Every styling input, for every display type, rebuilds the theme. Nothing here
                // checks which display type is active, so editing a Fab value also rebuilds the
                // theme of a Raised button.
                case nameof(CornerRadius):
                case nameof(BorderColor):
                case nameof(RestingElevation):
                case nameof(HoverElevation):
                case nameof(FocusElevation):
                case nameof(RippleColor):
                case nameof(BorderWidth):
                case nameof(BackgroundColor):
                case nameof(DisabledBackgroundColor):
                case nameof(DisabledBorderColor):
                case nameof(DisabledTextColor):
                case nameof(DisabledElevation):
                case nameof(HoverBackgroundColor):
                case nameof(FocusTextColor):
                case nameof(TextColor):
                case nameof(HoverTextColor):
                case nameof(FocusBackgroundColor):
                case RaisedBorderColorPropertyName:
                case RaisedRestingElevationPropertyName:
                case RaisedFocusElevationPropertyName:
                case RaisedHoverElevationPropertyName:
                case RaisedRippleColorPropertyName:
                case RaisedBorderWidthPropertyName:
                case RaisedBackgroundColorPropertyName:
                case RaisedDisabledBackgroundColorPropertyName:
                case RaisedDisabledBorderColorPropertyName:
                case RaisedDisabledTextColorPropertyName:
                case RaisedDisabledElevationPropertyName:
                case RaisedHoverBackgroundColorPropertyName:
                case RaisedCornerRadiusPropertyName:
                case RaisedFocusBackgroundColorPropertyName:
                case RaisedFocusTextColorPropertyName:
                case RaisedTextColorPropertyName:
                case RaisedHoverTextColorPropertyName:
                case FlatBorderColorPropertyName:
                case FlatRestingElevationPropertyName:
                case FlatFocusElevationPropertyName:
                case FlatHoverElevationPropertyName:
                case FlatRippleColorPropertyName:
                case FlatBorderWidthPropertyName:
                case FlatBackgroundColorPropertyName:
                case FlatDisabledBackgroundColorPropertyName:
                case FlatDisabledBorderColorPropertyName:
                case FlatDisabledTextColorPropertyName:
                case FlatDisabledElevationPropertyName:
                case FlatHoverBackgroundColorPropertyName:
                case FlatCornerRadiusPropertyName:
                case FlatFocusBackgroundColorPropertyName:
                case FlatFocusTextColorPropertyName:
                case FlatTextColorPropertyName:
                case FlatHoverTextColorPropertyName:
                case OutlinedRippleColorPropertyName:
                case OutlinedRestingElevationPropertyName:
                case OutlinedFocusElevationPropertyName:
                case OutlinedHoverElevationPropertyName:
                case OutlinedBorderColorPropertyName:
                case OutlinedBorderWidthPropertyName:
                case OutlinedBackgroundColorPropertyName:
                case OutlinedDisabledBackgroundColorPropertyName:
                case OutlinedDisabledBorderColorPropertyName:
                case OutlinedDisabledTextColorPropertyName:
                case OutlinedDisabledElevationPropertyName:
                case OutlinedHoverBackgroundColorPropertyName:
                case OutlinedCornerRadiusPropertyName:
                case OutlinedFocusBackgroundColorPropertyName:
                case OutlinedFocusTextColorPropertyName:
                case OutlinedTextColorPropertyName:
                case OutlinedHoverTextColorPropertyName:
                case FabBorderColorPropertyName:
                case FabRippleColorPropertyName:
                case FabRestingElevationPropertyName:
                case FabFocusElevationPropertyName:
                case FabHoverElevationPropertyName:
                case FabBorderWidthPropertyName:
                case FabBackgroundColorPropertyName:
                case FabDisabledBackgroundColorPropertyName:
                case FabDisabledBorderColorPropertyName:
                case FabDisabledTextColorPropertyName:
                case FabDisabledElevationPropertyName:
                case FabHoverBackgroundColorPropertyName:
                case FabCornerRadiusPropertyName:
                case FabFocusBackgroundColorPropertyName:
                case FabFocusTextColorPropertyName:
                case FabTextColorPropertyName:
                case FabHoverTextColorPropertyName:
                case IconRestingElevationPropertyName:
                case IconFocusElevationPropertyName:
                case IconHoverElevationPropertyName:
                case IconBorderColorPropertyName:
                case IconRippleColorPropertyName:
                case IconBorderWidthPropertyName:
                case IconBackgroundColorPropertyName:
                case IconDisabledBackgroundColorPropertyName:
                case IconDisabledBorderColorPropertyName:
                case IconDisabledTextColorPropertyName:
                case IconDisabledElevationPropertyName:
                case IconHoverBackgroundColorPropertyName:
                case IconCornerRadiusPropertyName:
                case IconFocusBackgroundColorPropertyName:
                case IconFocusTextColorPropertyName:
                case IconTextColorPropertyName:
                case IconHoverTextColorPropertyName:
                case nameof(ElevationMode):
                {
                    UpdateButtonTheme();
                    break;
                }
                case BaseThemePropertyName:
                {
                    // Inherit is mapped to Light before the defaults are loaded, so UpdateDefaults
                    // always receives a concrete theme. Any other value is passed through. The
                    // defaults are reloaded before the theme is rebuilt.
                    UpdateDefaults(BaseTheme == Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme.Inherit
                                       ? Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme.Light
                                       : BaseTheme);
                    UpdateButtonTheme();
                    break;
                }
                case IsDisabledPropertyName:
                {
                    // ActualDisableRipple is true when either input is true. For example,
                    // IsDisabled true and DisableRipple false gives true, and only both false
                    // gives false. The same line sits in the DisableRipple case so either input
                    // keeps it current.
                    ActualDisableRipple = IsDisabled || DisableRipple;
                    UpdateButtonTheme();
                    // The View is told about the disabled change after the theme has been rebuilt
                    // for the new state.
                    View.OnIsDisabledChanged();
                    break;
                }
                case DisableRipplePropertyName:
                {
                    // Mirrors the IsDisabled case without the View notice, since only ripple
                    // behaviour depends on this input.
                    ActualDisableRipple = IsDisabled || DisableRipple;
                    UpdateButtonTheme();
                    break;
                }
                // These two inputs only need a redraw, not a theme rebuild.
                case TextStylePropertyName:
                case DisableHoverPropertyName:
                {
                    UpdateButton();
                    break;
                }
                case ActualDisableRipplePropertyName:
                {
                    // The View hears about ripple changes only through the resolved value, not the
                    // two inputs it is derived from.
                    View.OnDisableRippleChanged();
                    break;
                }
                // These resolved values are what the theme produces, so a change here only redraws
                // through UpdateButton and does not call UpdateButtonTheme again.
                case ActualBackgroundColorPropertyName:
                case ActualDisabledBackgroundColorPropertyName:
                case ActualDisabledBorderColorPropertyName:
                case ActualDisabledTextColorPropertyName:
                case ActualDisabledElevationPropertyName:
                case ActualHoverBackgroundColorPropertyName:
                case ActualBorderColorPropertyName:
                case ActualFocusTextColorPropertyName:
                case ActualHoverTextColorPropertyName:
                case ActualTextColorPropertyName:
                case ActualElevationModePropertyName:
                {
                    UpdateButton();
                    break;
                }
                case DensityPropertyName:
                {
                    // Inherit becomes Comfortable; any other density is copied unchanged. No
                    // resize happens here. The ActualDensity case below handles that when the
                    // resolved value changes.
                    ActualDensity = Density == Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity.Inherit
                                     ? Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable
                                     : Density;
                    break;
                }
                case ActualDensityPropertyName:
                case ActualBorderWidthPropertyName:
                case ActualCornerRadiusPropertyName:
                {
                    // Density, border width and corner radius change the button's measured size,
                    // so the View resizes before the button is redrawn.
                    View.UpdateSize();
                    UpdateButton();
                    break;
                }
                case DisplayTypePropertyName:
                {
                    // Display type touches every layer: the size is recomputed first, then the
                    // theme is rebuilt, then the button is redrawn with the new theme values.
                    View.UpdateSize();
                    UpdateButtonTheme();
                    UpdateButton();
                    break;
                }
                // Padding and FillAvailableSpace affect layout only, so just the size is
                // recomputed.
                case ContentPaddingLeftPropertyName:
                case ContentPaddingTopPropertyName:
                case ContentPaddingRightPropertyName:
                case ContentPaddingBottomPropertyName:
                case FillAvailableSpacePropertyName:
                {
                    View.UpdateSize();
                    break;
                }
                // Alignment changes reposition the content inside the button without any size or
                // theme work.
                case HorizontalContentAlignmentPropertyName:
                case VerticalContentAlignmentPropertyName:
                {
                    View.UpdateContentAlignment();
                    break;
                }
                case MinWidthPropertyName:
                {
                    // The new minimum is handed to the View before the size is recomputed, so the
                    // resize sees the updated bound.
                    View.UpdateMinWidth(MinWidth);
                    View.UpdateSize();
                    break;
                }
                case MinHeightPropertyName:
                {
                    // Same order as MinWidth: set the bound first, then recompute the size.
                    View.UpdateMinHeight(MinHeight);
                    View.UpdateSize();
                    break;
                }
            }
        }

        #region ConvenienceMethods

        /// <summary>
        /// Treats NaN in a corner as unset and takes that corner from defaultRadius. For example,
        /// radius (4, NaN, NaN, 4) with default (2, 2, 2, 2) gives (4, 2, 2, 4). A corner that is
        /// NaN in both stays NaN.
        /// </summary>
        private CornerRadius CombineRadius(CornerRadius radius, CornerRadius defaultRadius)
        {
            return new CornerRadius(!double.IsNaN(radius.TopLeft) ? radius.TopLeft : defaultRadius.TopLeft,
                                    !double.IsNaN(radius.TopRight) ? radius.TopRight : defaultRadius.TopRight,
                                    !double.IsNaN(radius.BottomRight) ? radius.BottomRight : defaultRadius.BottomRight,
                                    !double.IsNaN(radius.BottomLeft) ? radius.BottomLeft : defaultRadius.BottomLeft);
        }
        #endregion
    }
}
