/*
 * Resolves a button's effective appearance from layered settings and pushes it, together with the
 * current hover, focus and disabled state, onto the native button view. UpdateButtonTheme fills
 * the Actual properties by taking, for each setting, the instance value if set, else the value for
 * the current display style, else that style's default. The mouse and focus handlers record hover
 * and focus flags and then call UpdateButton, which reads those flags and the Actual values to
 * pick one elevation, one background colour and one text colour. Because UpdateButton only reads
 * the Actual values, a change to any theme input shows on screen only after UpdateButtonTheme runs
 * and UpdateButton runs after it. The click and focus-event helpers raise Clicked, GotFocus and
 * LostFocus without touching the visuals.
 */
using System.Windows;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    using CornerRadius = Infragistics.Reveal.Controls.Styles.Implementation.CornerRadius;
    internal partial class Button
    {
        /// <summary>
        /// Each Actual value follows a three-step fallback: first the style-independent property on
        /// this instance, then the property prefixed with the current DisplayType, then the
        /// matching Default property. Colours treat null as unset, elevations treat any negative
        /// number as unset, border widths treat NaN as unset, and corner radii are merged by
        /// CombineRadius. For example, on a Raised button with RestingElevation -1 and
        /// RaisedRestingElevation 2, ActualRestingElevation becomes 2; with RestingElevation 0 it
        /// becomes 0, since zero counts as set. Nothing is drawn here; UpdateButton applies the
        /// results.
        /// </summary>
        private void UpdateButtonTheme()
        {
            // resolve theme
            ActualElevationMode = (this.ElevationMode != Theming.Implementation.ElevationMode.Default)
                                   ? this.ElevationMode
                                   : this.DefaultElevationMode;

            // The three shadow colours have no per-instance or per-style layer in this method;
            // they are copied from their defaults on every call, whatever the display style.
            ActualUmbraShadowColor = this.DefaultUmbraShadowColor;
            ActualPenumbraShadowColor = this.DefaultPenumbraShadowColor;
            ActualAmbientShadowColor = this.DefaultAmbientShadowColor;

            // The switch has no default branch, so for a DisplayType outside these five cases
            // every Actual value below keeps whatever it held before, and only the elevation mode
            // and shadow colours above are refreshed.
            switch (this.DisplayType)
            {
                case ButtonDisplayStyle.Raised:
                    // The ?? chain stops at the first non-null colour, so setting
                    // DisabledBackgroundColor overrides it for every display style, while
                    // RaisedDisabledBackgroundColor only applies when the button is Raised and the
                    // general property is null.
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.RaisedDisabledBackgroundColor ?? this.DefaultRaisedDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.RaisedDisabledBorderColor ?? this.DefaultRaisedDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.RaisedDisabledTextColor ?? this.DefaultRaisedDisabledTextColor;
                    // Elevation uses >= 0 rather than null as its set test, so a negative value on
                    // the instance or Raised property passes through to the next level; the
                    // Default value at the end is taken as it is, even if negative.
                    this.ActualDisabledElevation = (this.DisabledElevation >= 0)
                        ? this.DisabledElevation
                        : (this.RaisedDisabledElevation >= 0
                            ? this.RaisedDisabledElevation
                            : this.DefaultRaisedDisabledElevation);
                    this.ActualRestingElevation = (this.RestingElevation >= 0)
                        ? this.RestingElevation
                        : (this.RaisedRestingElevation >= 0
                            ? this.RaisedRestingElevation
                            : this.DefaultRaisedRestingElevation);
                    this.ActualHoverElevation = (this.HoverElevation >= 0)
                        ? this.HoverElevation
                        : (this.RaisedHoverElevation >= 0
                            ? this.RaisedHoverElevation
                            : this.DefaultRaisedHoverElevation);
                    // Focus elevation and the focus colours are resolved even when
                    // IsFocusStyleEnabled is false; UpdateButton alone decides whether they are
                    // used, so toggling that flag needs only a repaint, not a new resolution.
                    this.ActualFocusElevation = (this.FocusElevation >= 0)
                        ? this.FocusElevation
                        : (this.RaisedFocusElevation >= 0
                            ? this.RaisedFocusElevation
                            : this.DefaultRaisedFocusElevation);
                    this.ActualBorderColor = this.BorderColor ?? this.RaisedBorderColor ?? this.DefaultRaisedBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.RaisedBackgroundColor ?? this.DefaultRaisedBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.RaisedHoverBackgroundColor ?? this.DefaultRaisedHoverBackgroundColor;
                    // The Raised radius is first combined with the Raised default, and that result
                    // is then combined with the instance CornerRadius; how the two sides merge is
                    // decided entirely by CombineRadius.
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.RaisedCornerRadius, this.DefaultRaisedCornerRadius));
                    // NaN marks an unset width, while 0 is a real width and stops the fallback. If
                    // the Default width is itself NaN, ActualBorderWidth stays NaN and
                    // UpdateButton leaves the native border width as it was.
                    this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
                        ? this.BorderWidth
                        : (!double.IsNaN(this.RaisedBorderWidth)
                            ? this.RaisedBorderWidth
                            : this.DefaultRaisedBorderWidth);
                    this.ActualRippleColor = this.RippleColor ?? this.RaisedRippleColor ?? this.DefaultRaisedRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.RaisedFocusBackgroundColor ?? this.DefaultRaisedFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.RaisedFocusTextColor ?? this.DefaultRaisedFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.RaisedTextColor ?? this.DefaultRaisedTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.RaisedHoverTextColor ?? this.DefaultRaisedHoverTextColor;
                    break;

                // Outlined, Flat, Icon and Fab repeat the Raised resolution with their own
                // prefixed properties and defaults, so a setting added to one case has to be added
                // to each of the others before it resolves for every style.
                case ButtonDisplayStyle.Outlined:
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.OutlinedDisabledBackgroundColor ?? this.DefaultOutlinedDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.OutlinedDisabledBorderColor ?? this.DefaultOutlinedDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.OutlinedDisabledTextColor ?? this.DefaultOutlinedDisabledTextColor;
                    this.ActualDisabledElevation = (this.DisabledElevation >= 0)
                        ? this.DisabledElevation
                        : (this.OutlinedDisabledElevation >= 0
                            ? this.OutlinedDisabledElevation
                            : this.DefaultOutlinedDisabledElevation);
                    this.ActualRestingElevation = (this.RestingElevation >= 0)
                        ? this.RestingElevation
                        : (this.OutlinedRestingElevation >= 0
                            ? this.OutlinedRestingElevation
                            : this.DefaultOutlinedRestingElevation);
                    this.ActualHoverElevation = (this.HoverElevation >= 0)
                        ? this.HoverElevation
                        : (this.OutlinedHoverElevation >= 0
                            ? this.OutlinedHoverElevation
                            : this.DefaultOutlinedHoverElevation);
                    this.ActualFocusElevation = (this.FocusElevation >= 0)
                        ? this.FocusElevation
                        : (this.OutlinedFocusElevation >= 0
                            ? this.OutlinedFocusElevation
                            : this.DefaultOutlinedFocusElevation);
                    this.ActualBorderColor = this.BorderColor ?? this.OutlinedBorderColor ?? this.DefaultOutlinedBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.OutlinedBackgroundColor ?? this.DefaultOutlinedBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.OutlinedHoverBackgroundColor ?? this.DefaultOutlinedHoverBackgroundColor;
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.OutlinedCornerRadius, this.DefaultOutlinedCornerRadius));
                    this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
                        ? this.BorderWidth
                        : (!double.IsNaN(this.OutlinedBorderWidth)
                            ? this.OutlinedBorderWidth
                            : this.DefaultOutlinedBorderWidth);
                    this.ActualRippleColor = this.RippleColor ?? this.OutlinedRippleColor ?? this.DefaultOutlinedRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.OutlinedFocusBackgroundColor ?? this.DefaultOutlinedFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.OutlinedFocusTextColor ?? this.DefaultOutlinedFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.OutlinedTextColor ?? this.DefaultOutlinedTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.OutlinedHoverTextColor ?? this.DefaultOutlinedHoverTextColor;
                    break;

                case ButtonDisplayStyle.Flat:                    
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.FlatDisabledBackgroundColor ?? this.DefaultFlatDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.FlatDisabledBorderColor ?? this.DefaultFlatDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.FlatDisabledTextColor ?? this.DefaultFlatDisabledTextColor;
                    this.ActualDisabledElevation = (this.DisabledElevation >= 0)
                        ? this.DisabledElevation
                        : (this.FlatDisabledElevation >= 0
                            ? this.FlatDisabledElevation
                            : this.DefaultFlatDisabledElevation);
                    this.ActualRestingElevation = (this.RestingElevation >= 0)
                        ? this.RestingElevation
                        : (this.FlatRestingElevation >= 0
                            ? this.FlatRestingElevation
                            : this.DefaultFlatRestingElevation);
                    this.ActualHoverElevation = (this.HoverElevation >= 0)
                        ? this.HoverElevation
                        : (this.FlatHoverElevation >= 0
                            ? this.FlatHoverElevation
                            : this.DefaultFlatHoverElevation);
                    this.ActualFocusElevation = (this.FocusElevation >= 0)
                        ? this.FocusElevation
                        : (this.FlatFocusElevation >= 0
                            ? this.FlatFocusElevation
                            : this.DefaultFlatFocusElevation);
                    this.ActualBorderColor = this.BorderColor ?? this.FlatBorderColor ?? this.DefaultFlatBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.FlatBackgroundColor ?? this.DefaultFlatBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.FlatHoverBackgroundColor ?? this.DefaultFlatHoverBackgroundColor;
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.FlatCornerRadius, this.DefaultFlatCornerRadius));
                    this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
                        ? this.BorderWidth
                        : (!double.IsNaN(this.FlatBorderWidth)
                            ? this.FlatBorderWidth
                            : this.DefaultFlatBorderWidth);
                    this.ActualRippleColor = this.RippleColor ?? this.FlatRippleColor ?? this.DefaultFlatRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.FlatFocusBackgroundColor ?? this.DefaultFlatFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.FlatFocusTextColor ?? this.DefaultFlatFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.FlatTextColor ?? this.DefaultFlatTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.FlatHoverTextColor ?? this.DefaultFlatHoverTextColor;
                    break;

                case ButtonDisplayStyle.Icon:
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.IconDisabledBackgroundColor ?? this.DefaultIconDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.IconDisabledBorderColor ?? this.DefaultIconDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.IconDisabledTextColor ?? this.DefaultIconDisabledTextColor;
                    this.ActualDisabledElevation = (this.DisabledElevation >= 0)
                        ? this.DisabledElevation
                        : (this.IconDisabledElevation >= 0
                            ? this.IconDisabledElevation
                            : this.DefaultIconDisabledElevation);
                    this.ActualRestingElevation = (this.RestingElevation >= 0)
                        ? this.RestingElevation
                        : (this.IconRestingElevation >= 0
                            ? this.IconRestingElevation
                            : this.DefaultIconRestingElevation);
                    this.ActualHoverElevation = (this.HoverElevation >= 0)
                        ? this.HoverElevation
                        : (this.IconHoverElevation >= 0
                            ? this.IconHoverElevation
                            : this.DefaultIconHoverElevation);
                    this.ActualFocusElevation = (this.FocusElevation >= 0)
                        ? this.FocusElevation
                        : (this.IconFocusElevation >= 0
                            ? this.IconFocusElevation
                            : this.DefaultIconFocusElevation);
                    this.ActualBorderColor = this.BorderColor ?? this.IconBorderColor ?? this.DefaultIconBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.IconBackgroundColor ?? this.DefaultIconBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.IconHoverBackgroundColor ?? this.DefaultIconHoverBackgroundColor;
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.IconCornerRadius, this.DefaultIconCornerRadius));
                    this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
                        ? this.BorderWidth
                        : (!double.IsNaN(this.IconBorderWidth)
                            ? this.IconBorderWidth
                            : this.DefaultIconBorderWidth);
                    this.ActualRippleColor = this.RippleColor ?? this.IconRippleColor ?? this.DefaultIconRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.IconFocusBackgroundColor ?? this.DefaultIconFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.IconFocusTextColor ?? this.DefaultIconFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.IconTextColor ?? this.DefaultIconTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.IconHoverTextColor ?? this.DefaultIconHoverTextColor;
                    break;

                case ButtonDisplayStyle.Fab:
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.FabDisabledBackgroundColor ?? this.DefaultFabDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.FabDisabledBorderColor ?? this.DefaultFabDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.FabDisabledTextColor ?? this.DefaultFabDisabledTextColor;
                    this.ActualDisabledElevation = (this.DisabledElevation >= 0)
                        ? this.DisabledElevation
                        : (this.FabDisabledElevation >= 0
                            ? this.FabDisabledElevation
                            : this.DefaultFabDisabledElevation);
                    this.ActualRestingElevation = (this.RestingElevation >= 0)
                        ? this.RestingElevation
                        : (this.FabRestingElevation >= 0
                            ? this.FabRestingElevation
                            : this.DefaultFabRestingElevation);
                    this.ActualHoverElevation = (this.HoverElevation >= 0)
                        ? this.HoverElevation
                        : (this.FabHoverElevation >= 0
                            ? this.FabHoverElevation
                            : this.DefaultFabHoverElevation);
                    this.ActualFocusElevation = (this.FocusElevation >= 0)
                        ? this.FocusElevation
                        : (this.FabFocusElevation >= 0
                            ? this.FabFocusElevation
                            : this.DefaultFabFocusElevation);
                    this.ActualBorderColor = this.BorderColor ?? this.FabBorderColor ?? this.DefaultFabBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.FabBackgroundColor ?? this.DefaultFabBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.FabHoverBackgroundColor ?? this.DefaultFabHoverBackgroundColor;
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.FabCornerRadius, this.DefaultFabCornerRadius));
                    this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
                        ? this.BorderWidth
                        : (!double.IsNaN(this.FabBorderWidth)
                            ? this.FabBorderWidth
                            : this.DefaultFabBorderWidth);
                    this.ActualRippleColor = this.RippleColor ?? this.FabRippleColor ?? this.DefaultRaisedRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.FabFocusBackgroundColor ?? this.DefaultFabFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.FabFocusTextColor ?? this.DefaultFabFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.FabTextColor ?? this.DefaultFabTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.FabHoverTextColor ?? this.DefaultFabHoverTextColor;
                    break;
            }
        }
        /// <summary>
        /// A disabled button swallows the click without raising Clicked; otherwise, when there are
        /// subscribers, each call builds a fresh ButtonClickEventArgs.
        /// </summary>
        internal void OnClicked()
        {
            if (this.IsDisabled)
                return;

            if (this.Clicked != null)
                this.Clicked(this, new Controls.Inputs.ButtonClickEventArgs());
        }
        /// <summary>
        /// Clears the focus flag before repainting, since UpdateButton reads IsFocused to choose
        /// between the focus look and the hover or resting look.
        /// </summary>
        internal void OnBlurred()
        {
            this.IsFocused = false;
            this.UpdateButton();            
        }
        /// <summary>
        /// Sets the focus flag and repaints; the focus elevation and colours show only when
        /// IsFocusStyleEnabled is also true and the button is not disabled.
        /// </summary>
        internal void OnFocused()
        {
            this.IsFocused = true;
            this.UpdateButton();
        }
        /// <summary>
        /// Clears the hover flag and repaints, so the button drops back to the resting look unless
        /// it is disabled or still showing its focus style.
        /// </summary>
        internal void OnMouseLeave()
        {
            this.IsHover = false;
            this.UpdateButton();
        }
        /// <summary>
        /// Sets the hover flag and repaints; with DisableHover set the flag is still stored, but
        /// UpdateButton ignores it and keeps the resting look.
        /// </summary>
        internal void OnMouseEnter()
        {
            this.IsHover = true;
            this.UpdateButton();
        }

        /// <summary>
        /// Only raises GotFocus; the visual focus state is changed separately through OnFocused, so
        /// calling this alone leaves the button's look as it was.
        /// </summary>
        internal void OnGotFocus()
        {
            if (this.GotFocus != null)
                this.GotFocus(this, new FocusEventArgs());
        }

        /// <summary>
        /// Passes lostFocusTo through unchanged as the event's Target, whatever object or null the
        /// caller supplies; like OnGotFocus it does not repaint.
        /// </summary>
        internal void OnLostFocus(object lostFocusTo)
        {
            if (this.LostFocus != null)
                this.LostFocus(this, new FocusEventArgs() { Target = lostFocusTo });
        }

        /// <summary>
        /// Pushes the resolved Actual values to the native button and its label for the current
        /// state. Elevation, background and text colour each use the same priority: disabled first,
        /// then focused when IsFocusStyleEnabled, then hovered when DisableHover is false, then
        /// resting. For example, a button that is both focused and hovered with IsFocusStyleEnabled
        /// false gets the hover elevation, hover background and hover text colour.
        /// </summary>
        private void UpdateButton()
        {
            var button = this.View.Button;
            // When the view has no native button yet, nothing is applied; the flags set by the
            // callers stay in place, so the next call after the button exists draws the right
            // state.
            if (button == null)
                return;

            // apply theme
            Infragistics.Reveal.NativeUI.SetBorderRadius(button, this.ActualCornerRadius);
            // Corner radius and border colour are applied on every call whatever the state, since
            // only elevation, background and text colour vary with hover, focus and disabled.
            Infragistics.Reveal.NativeUI.SetBorderColor(button, this.ActualBorderColor);
            // A NaN width skips the call, so the native border keeps its previous width instead of
            // being set from NaN; a real width is applied equally to all four sides.
            if (!double.IsNaN(this.ActualBorderWidth))
                Infragistics.Reveal.NativeUI.SetBorderWidth(button, new Thickness(this.ActualBorderWidth));

            // update to correct elevation
            // if has disabled elevation, always update to this elevation
            // if button has focus (both thru keyboard or mouse), update to focus elevation
            // if mouse is over button, update to hover elevation
            // if mouse is away, update to resting elevation
            if (this.IsDisabled)
                this.View.UpdateShadowElevation(this.ActualDisabledElevation, this.ActualElevationMode);
            else if (this.IsFocused && this.IsFocusStyleEnabled)
                this.View.UpdateShadowElevation(this.ActualFocusElevation, this.ActualElevationMode);
            else if (this.IsHover && !DisableHover)
                this.View.UpdateShadowElevation(this.ActualHoverElevation, this.ActualElevationMode);
            else
                this.View.UpdateShadowElevation(this.ActualRestingElevation, this.ActualElevationMode);

            // update to correct color
            // if has disabled color, always update to this color
            // if button has focus (both thru keyboard or mouse), update to focus color
            // if mouse is over button, update to hover color
            // if mouse is away, update to resting color
            if (this.IsDisabled)
                Infragistics.Reveal.NativeUI.SetBackgroundColor(button, this.ActualDisabledBackgroundColor);
            else if (this.IsFocused && this.IsFocusStyleEnabled)
                Infragistics.Reveal.NativeUI.SetBackgroundColor(button, this.ActualFocusBackgroundColor);
            else if (this.IsHover && !DisableHover)
                Infragistics.Reveal.NativeUI.SetBackgroundColor(button, this.ActualHoverBackgroundColor);
            else
                Infragistics.Reveal.NativeUI.SetBackgroundColor(button, this.ActualBackgroundColor);
            
            // apply ripple theme
            this.View.UpdateRippleColors(this.ActualRippleColor, BrushUtil.FromArgb(0x00, 0x00, 0x00, 0x00));
            // apply text theme            
            if (this.TextStyle != null)
                this.View.UpdateTextStyle(this.TextStyle);

            // The text colour follows the same state order as elevation and background, and each
            // chosen colour is passed to both SetColor and SetFill on the label, so the two stay
            // matched in every state.
            if (this.IsDisabled)
            {
                Infragistics.Reveal.NativeUI.SetColor(this.View.Label, this.ActualDisabledTextColor);
                Infragistics.Reveal.NativeUI.SetFill(this.View.Label, this.ActualDisabledTextColor);
            }
            else if (this.IsFocused && this.IsFocusStyleEnabled)
            {
                Infragistics.Reveal.NativeUI.SetColor(this.View.Label, this.ActualFocusTextColor);
                Infragistics.Reveal.NativeUI.SetFill(this.View.Label, this.ActualFocusTextColor);
            }
            else if (this.IsHover && !this.DisableHover)
            {
                Infragistics.Reveal.NativeUI.SetColor(this.View.Label, this.ActualHoverTextColor);
                Infragistics.Reveal.NativeUI.SetFill(this.View.Label, this.ActualHoverTextColor);
            }
            else
            {
                Infragistics.Reveal.NativeUI.SetColor(this.View.Label, this.ActualTextColor);
                Infragistics.Reveal.NativeUI.SetFill(this.View.Label, this.ActualTextColor);
            }            
        }
    }
}
