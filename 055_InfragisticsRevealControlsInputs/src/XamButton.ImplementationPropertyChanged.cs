/*
 * Copies property values from the object held in Implementation onto this WPF button, then hands
 * the changed names to OnPropertyChanged. A single method takes the name of the property that
 * changed. A null or empty name resynchronizes every mirrored value, a listed name copies only
 * that one value, and any other name does nothing. Read-only Actual values are written through
 * their dependency property keys and settable values through SetCurrentValue. The single TextStyle
 * value is spread over the four standard Control font properties. Values are written in a first
 * pass and names passed on in a second, so anything reacting to a name reads the new value.
 */
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Markup;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Inputs
{	
	public partial class XamButton : System.Windows.Controls.ContentControl, INotifyPropertyChanged, IWidgetExternalObject
	{
        /// <summary>
        /// Works in two passes over the same name. The first switch writes dependency property
        /// values read from Implementation, and the second passes names to OnPropertyChanged. Both
        /// switches use C#'s ordinal, case-sensitive string matching and neither has a default
        /// branch, so "textColor", or any name not listed, leaves the control untouched and passes
        /// nothing on. Every branch reads through Implementation, so it must be non-null when this
        /// runs or the first member access throws. Because the method is virtual, an override that
        /// skips the base call also skips all of this synchronization.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // Null and the empty string both mean that any property may have changed. In that case
            // the block below copies everything in one go: 23 read-only Actual values through
            // their keys, 121 settable values through SetCurrentValue and 4 font values derived
            // from TextStyle. That is 148 writes in all, followed by a single call with an empty
            // name rather than 148 separate ones.
            if (string.IsNullOrEmpty(propertyName))
            {
                // The Actual properties are read-only dependency properties, so only code holding
                // the PropertyKey can write them, and SetValue with the key is the only route. The
                // control does not compute these values; it shows whatever Implementation reports.
                // Any change to how an Actual value is derived therefore belongs in
                // Implementation, not in this method.
                this.SetValue(ActualAmbientShadowColorPropertyKey, this.Implementation.ActualAmbientShadowColor);
                this.SetValue(ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
                // Border width and corner radius are passed straight through with no conversion or
                // rounding here. Whatever units or limits apply are decided by Implementation
                // before the value arrives.
                this.SetValue(ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
                this.SetValue(ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
                this.SetValue(ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
                // ActualDensity is kept apart from the settable Density copied further down. A
                // change reported under one of the two names updates only its own property, so
                // when both values move, Implementation has to report both names, or an empty
                // name, for the control to show both.
                this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
                this.SetValue(ActualDisabledBackgroundColorPropertyKey, this.Implementation.ActualDisabledBackgroundColor);
                this.SetValue(ActualDisabledBorderColorPropertyKey, this.Implementation.ActualDisabledBorderColor);
                this.SetValue(ActualDisabledElevationPropertyKey, this.Implementation.ActualDisabledElevation);
                this.SetValue(ActualDisabledTextColorPropertyKey, this.Implementation.ActualDisabledTextColor);
                // ActualDisableRipple sits among the colors only because the list is alphabetical.
                // The same ordering is used in both switches below, which makes it practical to
                // check the three name lists against each other when a property is added or
                // removed.
                this.SetValue(ActualDisableRipplePropertyKey, this.Implementation.ActualDisableRipple);
                this.SetValue(ActualElevationModePropertyKey, this.Implementation.ActualElevationMode);
                // The Actual focus and hover values written here and the settable Focus and Hover
                // values written later are separate properties. Each is read directly from its own
                // Implementation member, so their relative order in this block does not change
                // what ends up stored.
                this.SetValue(ActualFocusBackgroundColorPropertyKey, this.Implementation.ActualFocusBackgroundColor);
                this.SetValue(ActualFocusElevationPropertyKey, this.Implementation.ActualFocusElevation);
                this.SetValue(ActualFocusTextColorPropertyKey, this.Implementation.ActualFocusTextColor);
                this.SetValue(ActualHoverBackgroundColorPropertyKey, this.Implementation.ActualHoverBackgroundColor);
                this.SetValue(ActualHoverElevationPropertyKey, this.Implementation.ActualHoverElevation);
                this.SetValue(ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                // Three shadow colors are mirrored: ambient at the top of this list, penumbra here
                // and umbra just below. Each is read separately from Implementation, and this
                // control does not combine or derive them.
                this.SetValue(ActualPenumbraShadowColorPropertyKey, this.Implementation.ActualPenumbraShadowColor);
                this.SetValue(ActualRestingElevationPropertyKey, this.Implementation.ActualRestingElevation);
                this.SetValue(ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                this.SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                this.SetValue(ActualUmbraShadowColorPropertyKey, this.Implementation.ActualUmbraShadowColor);
                // From here on the properties are settable, and SetCurrentValue is used instead of
                // SetValue. SetCurrentValue changes the effective value without replacing the
                // value's source, so a Binding placed on, say, BackgroundColor stays attached and
                // keeps working after this copy, whereas plain SetValue would swap the binding for
                // a local value. When the copied value equals the current effective value, WPF
                // sees no change and runs no property-changed callback for it.
                this.SetCurrentValue(BackgroundColorProperty, this.Implementation.BackgroundColor);
                // BaseTheme is copied like any other settable value. This method does not re-read
                // the Actual values after writing it, so if a theme change alters Actual values,
                // Implementation must report those names too, or an empty name, before the control
                // shows them.
                this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                this.SetCurrentValue(BorderColorProperty, this.Implementation.BorderColor);
                this.SetCurrentValue(BorderWidthProperty, this.Implementation.BorderWidth);
                // Padding is carried as four separate values, one per side, rather than as a
                // single Thickness. Each side therefore has its own name in both switches and is
                // copied on its own.
                this.SetCurrentValue(ContentPaddingBottomProperty, this.Implementation.ContentPaddingBottom);
                this.SetCurrentValue(ContentPaddingLeftProperty, this.Implementation.ContentPaddingLeft);
                this.SetCurrentValue(ContentPaddingRightProperty, this.Implementation.ContentPaddingRight);
                this.SetCurrentValue(ContentPaddingTopProperty, this.Implementation.ContentPaddingTop);
                this.SetCurrentValue(CornerRadiusProperty, this.Implementation.CornerRadius);
                this.SetCurrentValue(DensityProperty, this.Implementation.Density);
                this.SetCurrentValue(DisabledBackgroundColorProperty, this.Implementation.DisabledBackgroundColor);
                this.SetCurrentValue(DisabledBorderColorProperty, this.Implementation.DisabledBorderColor);
                this.SetCurrentValue(DisabledElevationProperty, this.Implementation.DisabledElevation);
                this.SetCurrentValue(DisabledTextColorProperty, this.Implementation.DisabledTextColor);
                // The four Disable values (hover, pointer, ripple, transitions) are only copied
                // here; this method does not act on them. It simply makes them visible as
                // dependency properties on the control.
                this.SetCurrentValue(DisableHoverProperty, this.Implementation.DisableHover);
                this.SetCurrentValue(DisablePointerProperty, this.Implementation.DisablePointer);
                this.SetCurrentValue(DisableRippleProperty, this.Implementation.DisableRipple);
                this.SetCurrentValue(DisableTransitionsProperty, this.Implementation.DisableTransitions);
                // The explicit cast to ButtonDisplayStyle converts Implementation.DisplayType by
                // numeric value. The members of ButtonDisplayStyle therefore have to line up value
                // for value with what Implementation uses, or the control silently shows a
                // different display type. The same cast is repeated in the single-name DisplayType
                // case below.
                this.SetCurrentValue(DisplayTypeProperty, (ButtonDisplayStyle)this.Implementation.DisplayType);
                this.SetCurrentValue(ElevationModeProperty, this.Implementation.ElevationMode);
                // The Fab, Flat, Icon, Outlined and Raised groups each carry the same seventeen
                // settings: background, border, border width, corner radius, four disabled values,
                // three focus values, three hover values, resting elevation, ripple color and text
                // color. Together they make up 85 of the 121 settable writes. Each value is copied
                // one-to-one, with no fallback in this method from a group value to the unprefixed
                // value of the same kind.
                this.SetCurrentValue(FabBackgroundColorProperty, this.Implementation.FabBackgroundColor);
                this.SetCurrentValue(FabBorderColorProperty, this.Implementation.FabBorderColor);
                this.SetCurrentValue(FabBorderWidthProperty, this.Implementation.FabBorderWidth);
                this.SetCurrentValue(FabCornerRadiusProperty, this.Implementation.FabCornerRadius);
                this.SetCurrentValue(FabDisabledBackgroundColorProperty, this.Implementation.FabDisabledBackgroundColor);
                this.SetCurrentValue(FabDisabledBorderColorProperty, this.Implementation.FabDisabledBorderColor);
                this.SetCurrentValue(FabDisabledElevationProperty, this.Implementation.FabDisabledElevation);
                this.SetCurrentValue(FabDisabledTextColorProperty, this.Implementation.FabDisabledTextColor);
                this.SetCurrentValue(FabFocusBackgroundColorProperty, this.Implementation.FabFocusBackgroundColor);
                this.SetCurrentValue(FabFocusElevationProperty, this.Implementation.FabFocusElevation);
                this.SetCurrentValue(FabFocusTextColorProperty, this.Implementation.FabFocusTextColor);
                this.SetCurrentValue(FabHoverBackgroundColorProperty, this.Implementation.FabHoverBackgroundColor);
                this.SetCurrentValue(FabHoverElevationProperty, this.Implementation.FabHoverElevation);
                this.SetCurrentValue(FabHoverTextColorProperty, this.Implementation.FabHoverTextColor);
                this.SetCurrentValue(FabRestingElevationProperty, this.Implementation.FabRestingElevation);
                this.SetCurrentValue(FabRippleColorProperty, this.Implementation.FabRippleColor);
                this.SetCurrentValue(FabTextColorProperty, this.Implementation.FabTextColor);
                this.SetCurrentValue(FillAvailableSpaceProperty, this.Implementation.FillAvailableSpace);
                this.SetCurrentValue(FlatBackgroundColorProperty, this.Implementation.FlatBackgroundColor);
                this.SetCurrentValue(FlatBorderColorProperty, this.Implementation.FlatBorderColor);
                this.SetCurrentValue(FlatBorderWidthProperty, this.Implementation.FlatBorderWidth);
                this.SetCurrentValue(FlatCornerRadiusProperty, this.Implementation.FlatCornerRadius);
                this.SetCurrentValue(FlatDisabledBackgroundColorProperty, this.Implementation.FlatDisabledBackgroundColor);
                this.SetCurrentValue(FlatDisabledBorderColorProperty, this.Implementation.FlatDisabledBorderColor);
                this.SetCurrentValue(FlatDisabledElevationProperty, this.Implementation.FlatDisabledElevation);
                this.SetCurrentValue(FlatDisabledTextColorProperty, this.Implementation.FlatDisabledTextColor);
                this.SetCurrentValue(FlatFocusBackgroundColorProperty, this.Implementation.FlatFocusBackgroundColor);
                this.SetCurrentValue(FlatFocusElevationProperty, this.Implementation.FlatFocusElevation);
                this.SetCurrentValue(FlatFocusTextColorProperty, this.Implementation.FlatFocusTextColor);
                this.SetCurrentValue(FlatHoverBackgroundColorProperty, this.Implementation.FlatHoverBackgroundColor);
                this.SetCurrentValue(FlatHoverElevationProperty, this.Implementation.FlatHoverElevation);
                this.SetCurrentValue(FlatHoverTextColorProperty, this.Implementation.FlatHoverTextColor);
                this.SetCurrentValue(FlatRestingElevationProperty, this.Implementation.FlatRestingElevation);
                this.SetCurrentValue(FlatRippleColorProperty, this.Implementation.FlatRippleColor);
                this.SetCurrentValue(FlatTextColorProperty, this.Implementation.FlatTextColor);
                // The unprefixed Focus and Hover values are distinct both from the group-specific
                // ones above and from the read-only Actual versions written first. All three kinds
                // are copied independently, so each needs its own name reported by Implementation
                // to update on its own.
                this.SetCurrentValue(FocusBackgroundColorProperty, this.Implementation.FocusBackgroundColor);
                this.SetCurrentValue(FocusElevationProperty, this.Implementation.FocusElevation);
                this.SetCurrentValue(FocusTextColorProperty, this.Implementation.FocusTextColor);
                this.SetCurrentValue(HoverBackgroundColorProperty, this.Implementation.HoverBackgroundColor);
                this.SetCurrentValue(HoverElevationProperty, this.Implementation.HoverElevation);
                this.SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
                // The Icon group follows the same seventeen-setting layout as Fab and Flat. Border
                // width and corner radius are copied as-is, like every other value in this block.
                this.SetCurrentValue(IconBackgroundColorProperty, this.Implementation.IconBackgroundColor);
                this.SetCurrentValue(IconBorderColorProperty, this.Implementation.IconBorderColor);
                this.SetCurrentValue(IconBorderWidthProperty, this.Implementation.IconBorderWidth);
                this.SetCurrentValue(IconCornerRadiusProperty, this.Implementation.IconCornerRadius);
                this.SetCurrentValue(IconDisabledBackgroundColorProperty, this.Implementation.IconDisabledBackgroundColor);
                this.SetCurrentValue(IconDisabledBorderColorProperty, this.Implementation.IconDisabledBorderColor);
                this.SetCurrentValue(IconDisabledElevationProperty, this.Implementation.IconDisabledElevation);
                this.SetCurrentValue(IconDisabledTextColorProperty, this.Implementation.IconDisabledTextColor);
                this.SetCurrentValue(IconFocusBackgroundColorProperty, this.Implementation.IconFocusBackgroundColor);
                this.SetCurrentValue(IconFocusElevationProperty, this.Implementation.IconFocusElevation);
                this.SetCurrentValue(IconFocusTextColorProperty, this.Implementation.IconFocusTextColor);
                this.SetCurrentValue(IconHoverBackgroundColorProperty, this.Implementation.IconHoverBackgroundColor);
                this.SetCurrentValue(IconHoverElevationProperty, this.Implementation.IconHoverElevation);
                this.SetCurrentValue(IconHoverTextColorProperty, this.Implementation.IconHoverTextColor);
                this.SetCurrentValue(IconRestingElevationProperty, this.Implementation.IconRestingElevation);
                this.SetCurrentValue(IconRippleColorProperty, this.Implementation.IconRippleColor);
                this.SetCurrentValue(IconTextColorProperty, this.Implementation.IconTextColor);
                // Interaction state also flows from Implementation into the control here.
                // IsDisabled, IsFocused, IsFocusStyleEnabled and IsHover become dependency
                // property values that styles or bindings on this control can react to. Because
                // they are written with SetCurrentValue, a binding a caller has placed on one of
                // them is kept rather than replaced.
                this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(IsFocusedProperty, this.Implementation.IsFocused);
                this.SetCurrentValue(IsFocusStyleEnabledProperty, this.Implementation.IsFocusStyleEnabled);
                this.SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
                // MinHeight and MinWidth take the implementation's values through SetCurrentValue,
                // so a binding set on either is not removed. No range check is applied here, so
                // whatever Implementation reports reaches the property unless that property's own
                // validation rejects it.
                this.SetCurrentValue(MinHeightProperty, this.Implementation.MinHeight);
                this.SetCurrentValue(MinWidthProperty, this.Implementation.MinWidth);
                this.SetCurrentValue(OutlinedBackgroundColorProperty, this.Implementation.OutlinedBackgroundColor);
                this.SetCurrentValue(OutlinedBorderColorProperty, this.Implementation.OutlinedBorderColor);
                this.SetCurrentValue(OutlinedBorderWidthProperty, this.Implementation.OutlinedBorderWidth);
                this.SetCurrentValue(OutlinedCornerRadiusProperty, this.Implementation.OutlinedCornerRadius);
                this.SetCurrentValue(OutlinedDisabledBackgroundColorProperty, this.Implementation.OutlinedDisabledBackgroundColor);
                this.SetCurrentValue(OutlinedDisabledBorderColorProperty, this.Implementation.OutlinedDisabledBorderColor);
                this.SetCurrentValue(OutlinedDisabledElevationProperty, this.Implementation.OutlinedDisabledElevation);
                this.SetCurrentValue(OutlinedDisabledTextColorProperty, this.Implementation.OutlinedDisabledTextColor);
                this.SetCurrentValue(OutlinedFocusBackgroundColorProperty, this.Implementation.OutlinedFocusBackgroundColor);
                this.SetCurrentValue(OutlinedFocusElevationProperty, this.Implementation.OutlinedFocusElevation);
                this.SetCurrentValue(OutlinedFocusTextColorProperty, this.Implementation.OutlinedFocusTextColor);
                this.SetCurrentValue(OutlinedHoverBackgroundColorProperty, this.Implementation.OutlinedHoverBackgroundColor);
                this.SetCurrentValue(OutlinedHoverElevationProperty, this.Implementation.OutlinedHoverElevation);
                this.SetCurrentValue(OutlinedHoverTextColorProperty, this.Implementation.OutlinedHoverTextColor);
                this.SetCurrentValue(OutlinedRestingElevationProperty, this.Implementation.OutlinedRestingElevation);
                this.SetCurrentValue(OutlinedRippleColorProperty, this.Implementation.OutlinedRippleColor);
                this.SetCurrentValue(OutlinedTextColorProperty, this.Implementation.OutlinedTextColor);
                this.SetCurrentValue(RaisedBackgroundColorProperty, this.Implementation.RaisedBackgroundColor);
                this.SetCurrentValue(RaisedBorderColorProperty, this.Implementation.RaisedBorderColor);
                this.SetCurrentValue(RaisedBorderWidthProperty, this.Implementation.RaisedBorderWidth);
                this.SetCurrentValue(RaisedCornerRadiusProperty, this.Implementation.RaisedCornerRadius);
                this.SetCurrentValue(RaisedDisabledBackgroundColorProperty, this.Implementation.RaisedDisabledBackgroundColor);
                this.SetCurrentValue(RaisedDisabledBorderColorProperty, this.Implementation.RaisedDisabledBorderColor);
                this.SetCurrentValue(RaisedDisabledElevationProperty, this.Implementation.RaisedDisabledElevation);
                this.SetCurrentValue(RaisedDisabledTextColorProperty, this.Implementation.RaisedDisabledTextColor);
                this.SetCurrentValue(RaisedFocusBackgroundColorProperty, this.Implementation.RaisedFocusBackgroundColor);
                this.SetCurrentValue(RaisedFocusElevationProperty, this.Implementation.RaisedFocusElevation);
                this.SetCurrentValue(RaisedFocusTextColorProperty, this.Implementation.RaisedFocusTextColor);
                this.SetCurrentValue(RaisedHoverBackgroundColorProperty, this.Implementation.RaisedHoverBackgroundColor);
                this.SetCurrentValue(RaisedHoverElevationProperty, this.Implementation.RaisedHoverElevation);
                this.SetCurrentValue(RaisedHoverTextColorProperty, this.Implementation.RaisedHoverTextColor);
                this.SetCurrentValue(RaisedRestingElevationProperty, this.Implementation.RaisedRestingElevation);
                this.SetCurrentValue(RaisedRippleColorProperty, this.Implementation.RaisedRippleColor);
                this.SetCurrentValue(RaisedTextColorProperty, this.Implementation.RaisedTextColor);
                // RestingElevation, RippleColor and TextColor are the unprefixed counterparts of
                // the group values above and of the read-only Actual values written first. All
                // three layers are separate properties.
                this.SetCurrentValue(RestingElevationProperty, this.Implementation.RestingElevation);
                this.SetCurrentValue(RippleColorProperty, this.Implementation.RippleColor);
                this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                // TextStyle has no dependency property of its own on this control. Instead
                // FontUtil reads it four times, once for each standard Control font property, and
                // each call is paired with a fixed value: "Verdana" for the family, 13.0 for the
                // size, FontWeights.Normal and FontStyles.Normal. These Control font properties
                // inherit down the WPF element tree, so text inside the button's content picks
                // them up unless it sets its own.
                this.SetCurrentValue(System.Windows.Controls.Control.FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                // FontSize is measured in WPF device-independent units of 1/96 inch. So 13.0 here
                // means 13 such units, which is 13 × 72 / 96 = 9.75 points, not 13 points.
                this.SetCurrentValue(System.Windows.Controls.Control.FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13.0));
                this.SetCurrentValue(System.Windows.Controls.Control.FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                // All four font writes use SetCurrentValue too, so a FontSize or FontFamily bound
                // from outside keeps its binding. The single-name TextStyle case further down
                // repeats exactly these four calls and has to be changed together with them.
                this.SetCurrentValue(System.Windows.Controls.Control.FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
            }
            else switch (propertyName)
                {
                    // On this path only the named property is touched. For example, a name of
                    // "ActualTextColor" writes ActualTextColorPropertyKey from
                    // Implementation.ActualTextColor and nothing else, and the second switch then
                    // passes "ActualTextColor" on. Cases follow the same order as the full block
                    // above, with the read-only Actual names first.
                    case "ActualAmbientShadowColor":
                        this.SetValue(ActualAmbientShadowColorPropertyKey, this.Implementation.ActualAmbientShadowColor);
                        break;
                    case "ActualBackgroundColor":
                        this.SetValue(ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
                        break;
                    case "ActualBorderColor":
                        this.SetValue(ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
                        break;
                    // As with every Actual case, this is a single keyed write. Nothing is passed
                    // to OnPropertyChanged until the second switch below runs.
                    case "ActualBorderWidth":
                        this.SetValue(ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
                        break;
                    case "ActualCornerRadius":
                        this.SetValue(ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
                        break;
                    case "ActualDensity":
                        this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
                        break;
                    case "ActualDisabledBackgroundColor":
                        this.SetValue(ActualDisabledBackgroundColorPropertyKey, this.Implementation.ActualDisabledBackgroundColor);
                        break;
                    case "ActualDisabledBorderColor":
                        this.SetValue(ActualDisabledBorderColorPropertyKey, this.Implementation.ActualDisabledBorderColor);
                        break;
                    case "ActualDisabledElevation":
                        this.SetValue(ActualDisabledElevationPropertyKey, this.Implementation.ActualDisabledElevation);
                        break;
                    case "ActualDisabledTextColor":
                        this.SetValue(ActualDisabledTextColorPropertyKey, this.Implementation.ActualDisabledTextColor);
                        break;
                    // ActualDisableRipple goes through its key, while DisableRipple further down
                    // is settable. Reporting either name updates only that one property and never
                    // its counterpart.
                    case "ActualDisableRipple":
                        this.SetValue(ActualDisableRipplePropertyKey, this.Implementation.ActualDisableRipple);
                        break;
                    case "ActualElevationMode":
                        this.SetValue(ActualElevationModePropertyKey, this.Implementation.ActualElevationMode);
                        break;
                    case "ActualFocusBackgroundColor":
                        this.SetValue(ActualFocusBackgroundColorPropertyKey, this.Implementation.ActualFocusBackgroundColor);
                        break;
                    case "ActualFocusElevation":
                        this.SetValue(ActualFocusElevationPropertyKey, this.Implementation.ActualFocusElevation);
                        break;
                    case "ActualFocusTextColor":
                        this.SetValue(ActualFocusTextColorPropertyKey, this.Implementation.ActualFocusTextColor);
                        break;
                    case "ActualHoverBackgroundColor":
                        this.SetValue(ActualHoverBackgroundColorPropertyKey, this.Implementation.ActualHoverBackgroundColor);
                        break;
                    case "ActualHoverElevation":
                        this.SetValue(ActualHoverElevationPropertyKey, this.Implementation.ActualHoverElevation);
                        break;
                    case "ActualHoverTextColor":
                        this.SetValue(ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                        break;
                    case "ActualPenumbraShadowColor":
                        this.SetValue(ActualPenumbraShadowColorPropertyKey, this.Implementation.ActualPenumbraShadowColor);
                        break;
                    case "ActualRestingElevation":
                        this.SetValue(ActualRestingElevationPropertyKey, this.Implementation.ActualRestingElevation);
                        break;
                    case "ActualRippleColor":
                        this.SetValue(ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                        break;
                    case "ActualTextColor":
                        this.SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                        break;
                    // This is the last of the read-only cases; every case after it uses
                    // SetCurrentValue, matching the split in the full block.
                    case "ActualUmbraShadowColor":
                        this.SetValue(ActualUmbraShadowColorPropertyKey, this.Implementation.ActualUmbraShadowColor);
                        break;
                    // From here each case writes one settable property with SetCurrentValue, so a
                    // binding placed on that property survives the update. A value equal to the
                    // current one causes no WPF change callback.
                    case "BackgroundColor":
                        this.SetCurrentValue(BackgroundColorProperty, this.Implementation.BackgroundColor);
                        break;
                    case "BaseTheme":
                        this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                        break;
                    case "BorderColor":
                        this.SetCurrentValue(BorderColorProperty, this.Implementation.BorderColor);
                        break;
                    // Border width is copied as-is. This method does no range check, so a negative
                    // or NaN value from Implementation reaches the dependency property unless that
                    // property's own validation rejects it.
                    case "BorderWidth":
                        this.SetCurrentValue(BorderWidthProperty, this.Implementation.BorderWidth);
                        break;
                    case "ContentPaddingBottom":
                        this.SetCurrentValue(ContentPaddingBottomProperty, this.Implementation.ContentPaddingBottom);
                        break;
                    case "ContentPaddingLeft":
                        this.SetCurrentValue(ContentPaddingLeftProperty, this.Implementation.ContentPaddingLeft);
                        break;
                    case "ContentPaddingRight":
                        this.SetCurrentValue(ContentPaddingRightProperty, this.Implementation.ContentPaddingRight);
                        break;
                    // Each padding side is its own case, so a change to one side refreshes only
                    // that side. Updating all four sides at once needs four reported names or an
                    // empty name.
                    case "ContentPaddingTop":
                        this.SetCurrentValue(ContentPaddingTopProperty, this.Implementation.ContentPaddingTop);
                        break;
                    case "CornerRadius":
                        this.SetCurrentValue(CornerRadiusProperty, this.Implementation.CornerRadius);
                        break;
                    case "Density":
                        this.SetCurrentValue(DensityProperty, this.Implementation.Density);
                        break;
                    case "DisabledBackgroundColor":
                        this.SetCurrentValue(DisabledBackgroundColorProperty, this.Implementation.DisabledBackgroundColor);
                        break;
                    case "DisabledBorderColor":
                        this.SetCurrentValue(DisabledBorderColorProperty, this.Implementation.DisabledBorderColor);
                        break;
                    case "DisabledElevation":
                        this.SetCurrentValue(DisabledElevationProperty, this.Implementation.DisabledElevation);
                        break;
                    case "DisabledTextColor":
                        this.SetCurrentValue(DisabledTextColorProperty, this.Implementation.DisabledTextColor);
                        break;
                    case "DisableHover":
                        this.SetCurrentValue(DisableHoverProperty, this.Implementation.DisableHover);
                        break;
                    case "DisablePointer":
                        this.SetCurrentValue(DisablePointerProperty, this.Implementation.DisablePointer);
                        break;
                    case "DisableRipple":
                        this.SetCurrentValue(DisableRippleProperty, this.Implementation.DisableRipple);
                        break;
                    case "DisableTransitions":
                        this.SetCurrentValue(DisableTransitionsProperty, this.Implementation.DisableTransitions);
                        break;
                    // This uses the same numeric cast to ButtonDisplayStyle as the full block. The
                    // two copies of the conversion must stay identical, or the full and
                    // single-name paths would disagree about the display type.
                    case "DisplayType":
                        this.SetCurrentValue(DisplayTypeProperty, (ButtonDisplayStyle)this.Implementation.DisplayType);
                        break;
                    case "ElevationMode":
                        this.SetCurrentValue(ElevationModeProperty, this.Implementation.ElevationMode);
                        break;
                    // Each prefixed group (Fab, Flat, Icon, Outlined, Raised) has one case per
                    // setting. For instance, "FabHoverElevation" writes only
                    // FabHoverElevationProperty; it does not refresh HoverElevation or
                    // ActualHoverElevation, which have their own names.
                    case "FabBackgroundColor":
                        this.SetCurrentValue(FabBackgroundColorProperty, this.Implementation.FabBackgroundColor);
                        break;
                    case "FabBorderColor":
                        this.SetCurrentValue(FabBorderColorProperty, this.Implementation.FabBorderColor);
                        break;
                    case "FabBorderWidth":
                        this.SetCurrentValue(FabBorderWidthProperty, this.Implementation.FabBorderWidth);
                        break;
                    case "FabCornerRadius":
                        this.SetCurrentValue(FabCornerRadiusProperty, this.Implementation.FabCornerRadius);
                        break;
                    case "FabDisabledBackgroundColor":
                        this.SetCurrentValue(FabDisabledBackgroundColorProperty, this.Implementation.FabDisabledBackgroundColor);
                        break;
                    case "FabDisabledBorderColor":
                        this.SetCurrentValue(FabDisabledBorderColorProperty, this.Implementation.FabDisabledBorderColor);
                        break;
                    case "FabDisabledElevation":
                        this.SetCurrentValue(FabDisabledElevationProperty, this.Implementation.FabDisabledElevation);
                        break;
                    case "FabDisabledTextColor":
                        this.SetCurrentValue(FabDisabledTextColorProperty, this.Implementation.FabDisabledTextColor);
                        break;
                    case "FabFocusBackgroundColor":
                        this.SetCurrentValue(FabFocusBackgroundColorProperty, this.Implementation.FabFocusBackgroundColor);
                        break;
                    case "FabFocusElevation":
                        this.SetCurrentValue(FabFocusElevationProperty, this.Implementation.FabFocusElevation);
                        break;
                    case "FabFocusTextColor":
                        this.SetCurrentValue(FabFocusTextColorProperty, this.Implementation.FabFocusTextColor);
                        break;
                    case "FabHoverBackgroundColor":
                        this.SetCurrentValue(FabHoverBackgroundColorProperty, this.Implementation.FabHoverBackgroundColor);
                        break;
                    case "FabHoverElevation":
                        this.SetCurrentValue(FabHoverElevationProperty, this.Implementation.FabHoverElevation);
                        break;
                    case "FabHoverTextColor":
                        this.SetCurrentValue(FabHoverTextColorProperty, this.Implementation.FabHoverTextColor);
                        break;
                    case "FabRestingElevation":
                        this.SetCurrentValue(FabRestingElevationProperty, this.Implementation.FabRestingElevation);
                        break;
                    case "FabRippleColor":
                        this.SetCurrentValue(FabRippleColorProperty, this.Implementation.FabRippleColor);
                        break;
                    case "FabTextColor":
                        this.SetCurrentValue(FabTextColorProperty, this.Implementation.FabTextColor);
                        break;
                    // FillAvailableSpace sits between the Fab and Flat groups only because the
                    // cases are alphabetical. It is an ordinary one-value copy.
                    case "FillAvailableSpace":
                        this.SetCurrentValue(FillAvailableSpaceProperty, this.Implementation.FillAvailableSpace);
                        break;
                    // The Flat group repeats the Fab pattern: seventeen cases, each copying
                    // exactly one value.
                    case "FlatBackgroundColor":
                        this.SetCurrentValue(FlatBackgroundColorProperty, this.Implementation.FlatBackgroundColor);
                        break;
                    case "FlatBorderColor":
                        this.SetCurrentValue(FlatBorderColorProperty, this.Implementation.FlatBorderColor);
                        break;
                    case "FlatBorderWidth":
                        this.SetCurrentValue(FlatBorderWidthProperty, this.Implementation.FlatBorderWidth);
                        break;
                    case "FlatCornerRadius":
                        this.SetCurrentValue(FlatCornerRadiusProperty, this.Implementation.FlatCornerRadius);
                        break;
                    case "FlatDisabledBackgroundColor":
                        this.SetCurrentValue(FlatDisabledBackgroundColorProperty, this.Implementation.FlatDisabledBackgroundColor);
                        break;
                    case "FlatDisabledBorderColor":
                        this.SetCurrentValue(FlatDisabledBorderColorProperty, this.Implementation.FlatDisabledBorderColor);
                        break;
                    case "FlatDisabledElevation":
                        this.SetCurrentValue(FlatDisabledElevationProperty, this.Implementation.FlatDisabledElevation);
                        break;
                    case "FlatDisabledTextColor":
                        this.SetCurrentValue(FlatDisabledTextColorProperty, this.Implementation.FlatDisabledTextColor);
                        break;
                    case "FlatFocusBackgroundColor":
                        this.SetCurrentValue(FlatFocusBackgroundColorProperty, this.Implementation.FlatFocusBackgroundColor);
                        break;
                    case "FlatFocusElevation":
                        this.SetCurrentValue(FlatFocusElevationProperty, this.Implementation.FlatFocusElevation);
                        break;
                    case "FlatFocusTextColor":
                        this.SetCurrentValue(FlatFocusTextColorProperty, this.Implementation.FlatFocusTextColor);
                        break;
                    case "FlatHoverBackgroundColor":
                        this.SetCurrentValue(FlatHoverBackgroundColorProperty, this.Implementation.FlatHoverBackgroundColor);
                        break;
                    case "FlatHoverElevation":
                        this.SetCurrentValue(FlatHoverElevationProperty, this.Implementation.FlatHoverElevation);
                        break;
                    case "FlatHoverTextColor":
                        this.SetCurrentValue(FlatHoverTextColorProperty, this.Implementation.FlatHoverTextColor);
                        break;
                    case "FlatRestingElevation":
                        this.SetCurrentValue(FlatRestingElevationProperty, this.Implementation.FlatRestingElevation);
                        break;
                    case "FlatRippleColor":
                        this.SetCurrentValue(FlatRippleColorProperty, this.Implementation.FlatRippleColor);
                        break;
                    case "FlatTextColor":
                        this.SetCurrentValue(FlatTextColorProperty, this.Implementation.FlatTextColor);
                        break;
                    // The unprefixed Focus and Hover cases update only the unprefixed properties.
                    // None of them refresh the prefixed group values or the Actual values.
                    case "FocusBackgroundColor":
                        this.SetCurrentValue(FocusBackgroundColorProperty, this.Implementation.FocusBackgroundColor);
                        break;
                    case "FocusElevation":
                        this.SetCurrentValue(FocusElevationProperty, this.Implementation.FocusElevation);
                        break;
                    case "FocusTextColor":
                        this.SetCurrentValue(FocusTextColorProperty, this.Implementation.FocusTextColor);
                        break;
                    case "HoverBackgroundColor":
                        this.SetCurrentValue(HoverBackgroundColorProperty, this.Implementation.HoverBackgroundColor);
                        break;
                    case "HoverElevation":
                        this.SetCurrentValue(HoverElevationProperty, this.Implementation.HoverElevation);
                        break;
                    case "HoverTextColor":
                        this.SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
                        break;
                    // The Icon group again has one case per setting, using the same seventeen
                    // setting names as the other prefixed groups.
                    case "IconBackgroundColor":
                        this.SetCurrentValue(IconBackgroundColorProperty, this.Implementation.IconBackgroundColor);
                        break;
                    case "IconBorderColor":
                        this.SetCurrentValue(IconBorderColorProperty, this.Implementation.IconBorderColor);
                        break;
                    case "IconBorderWidth":
                        this.SetCurrentValue(IconBorderWidthProperty, this.Implementation.IconBorderWidth);
                        break;
                    case "IconCornerRadius":
                        this.SetCurrentValue(IconCornerRadiusProperty, this.Implementation.IconCornerRadius);
                        break;
                    case "IconDisabledBackgroundColor":
                        this.SetCurrentValue(IconDisabledBackgroundColorProperty, this.Implementation.IconDisabledBackgroundColor);
                        break;
                    case "IconDisabledBorderColor":
                        this.SetCurrentValue(IconDisabledBorderColorProperty, this.Implementation.IconDisabledBorderColor);
                        break;
                    case "IconDisabledElevation":
                        this.SetCurrentValue(IconDisabledElevationProperty, this.Implementation.IconDisabledElevation);
                        break;
                    case "IconDisabledTextColor":
                        this.SetCurrentValue(IconDisabledTextColorProperty, this.Implementation.IconDisabledTextColor);
                        break;
                    case "IconFocusBackgroundColor":
                        this.SetCurrentValue(IconFocusBackgroundColorProperty, this.Implementation.IconFocusBackgroundColor);
                        break;
                    case "IconFocusElevation":
                        this.SetCurrentValue(IconFocusElevationProperty, this.Implementation.IconFocusElevation);
                        break;
                    case "IconFocusTextColor":
                        this.SetCurrentValue(IconFocusTextColorProperty, this.Implementation.IconFocusTextColor);
                        break;
                    case "IconHoverBackgroundColor":
                        this.SetCurrentValue(IconHoverBackgroundColorProperty, this.Implementation.IconHoverBackgroundColor);
                        break;
                    case "IconHoverElevation":
                        this.SetCurrentValue(IconHoverElevationProperty, this.Implementation.IconHoverElevation);
                        break;
                    case "IconHoverTextColor":
                        this.SetCurrentValue(IconHoverTextColorProperty, this.Implementation.IconHoverTextColor);
                        break;
                    case "IconRestingElevation":
                        this.SetCurrentValue(IconRestingElevationProperty, this.Implementation.IconRestingElevation);
                        break;
                    case "IconRippleColor":
                        this.SetCurrentValue(IconRippleColorProperty, this.Implementation.IconRippleColor);
                        break;
                    case "IconTextColor":
                        this.SetCurrentValue(IconTextColorProperty, this.Implementation.IconTextColor);
                        break;
                    // For a state flag, only its own property is written. When Implementation
                    // reports "IsHover", only IsHoverProperty changes, and "IsHover" is passed on
                    // afterwards, so anything watching the dependency property sees the new state
                    // before OnPropertyChanged runs.
                    case "IsDisabled":
                        this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsFocused":
                        this.SetCurrentValue(IsFocusedProperty, this.Implementation.IsFocused);
                        break;
                    case "IsFocusStyleEnabled":
                        this.SetCurrentValue(IsFocusStyleEnabledProperty, this.Implementation.IsFocusStyleEnabled);
                        break;
                    case "IsHover":
                        this.SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
                        break;
                    // MinHeight and MinWidth are separate cases, so a size change reported under
                    // one name leaves the other as it was.
                    case "MinHeight":
                        this.SetCurrentValue(MinHeightProperty, this.Implementation.MinHeight);
                        break;
                    case "MinWidth":
                        this.SetCurrentValue(MinWidthProperty, this.Implementation.MinWidth);
                        break;
                    // The Outlined group uses the same seventeen-setting layout as the other
                    // prefixed groups.
                    case "OutlinedBackgroundColor":
                        this.SetCurrentValue(OutlinedBackgroundColorProperty, this.Implementation.OutlinedBackgroundColor);
                        break;
                    case "OutlinedBorderColor":
                        this.SetCurrentValue(OutlinedBorderColorProperty, this.Implementation.OutlinedBorderColor);
                        break;
                    case "OutlinedBorderWidth":
                        this.SetCurrentValue(OutlinedBorderWidthProperty, this.Implementation.OutlinedBorderWidth);
                        break;
                    case "OutlinedCornerRadius":
                        this.SetCurrentValue(OutlinedCornerRadiusProperty, this.Implementation.OutlinedCornerRadius);
                        break;
                    case "OutlinedDisabledBackgroundColor":
                        this.SetCurrentValue(OutlinedDisabledBackgroundColorProperty, this.Implementation.OutlinedDisabledBackgroundColor);
                        break;
                    case "OutlinedDisabledBorderColor":
                        this.SetCurrentValue(OutlinedDisabledBorderColorProperty, this.Implementation.OutlinedDisabledBorderColor);
                        break;
                    case "OutlinedDisabledElevation":
                        this.SetCurrentValue(OutlinedDisabledElevationProperty, this.Implementation.OutlinedDisabledElevation);
                        break;
                    case "OutlinedDisabledTextColor":
                        this.SetCurrentValue(OutlinedDisabledTextColorProperty, this.Implementation.OutlinedDisabledTextColor);
                        break;
                    case "OutlinedFocusBackgroundColor":
                        this.SetCurrentValue(OutlinedFocusBackgroundColorProperty, this.Implementation.OutlinedFocusBackgroundColor);
                        break;
                    case "OutlinedFocusElevation":
                        this.SetCurrentValue(OutlinedFocusElevationProperty, this.Implementation.OutlinedFocusElevation);
                        break;
                    case "OutlinedFocusTextColor":
                        this.SetCurrentValue(OutlinedFocusTextColorProperty, this.Implementation.OutlinedFocusTextColor);
                        break;
                    case "OutlinedHoverBackgroundColor":
                        this.SetCurrentValue(OutlinedHoverBackgroundColorProperty, this.Implementation.OutlinedHoverBackgroundColor);
                        break;
                    case "OutlinedHoverElevation":
                        this.SetCurrentValue(OutlinedHoverElevationProperty, this.Implementation.OutlinedHoverElevation);
                        break;
                    case "OutlinedHoverTextColor":
                        this.SetCurrentValue(OutlinedHoverTextColorProperty, this.Implementation.OutlinedHoverTextColor);
                        break;
                    case "OutlinedRestingElevation":
                        this.SetCurrentValue(OutlinedRestingElevationProperty, this.Implementation.OutlinedRestingElevation);
                        break;
                    case "OutlinedRippleColor":
                        this.SetCurrentValue(OutlinedRippleColorProperty, this.Implementation.OutlinedRippleColor);
                        break;
                    case "OutlinedTextColor":
                        this.SetCurrentValue(OutlinedTextColorProperty, this.Implementation.OutlinedTextColor);
                        break;
                    // Raised is the last of the five prefixed groups. With it, the five groups
                    // account for 85 of the settable cases in this switch.
                    case "RaisedBackgroundColor":
                        this.SetCurrentValue(RaisedBackgroundColorProperty, this.Implementation.RaisedBackgroundColor);
                        break;
                    case "RaisedBorderColor":
                        this.SetCurrentValue(RaisedBorderColorProperty, this.Implementation.RaisedBorderColor);
                        break;
                    case "RaisedBorderWidth":
                        this.SetCurrentValue(RaisedBorderWidthProperty, this.Implementation.RaisedBorderWidth);
                        break;
                    case "RaisedCornerRadius":
                        this.SetCurrentValue(RaisedCornerRadiusProperty, this.Implementation.RaisedCornerRadius);
                        break;
                    case "RaisedDisabledBackgroundColor":
                        this.SetCurrentValue(RaisedDisabledBackgroundColorProperty, this.Implementation.RaisedDisabledBackgroundColor);
                        break;
                    case "RaisedDisabledBorderColor":
                        this.SetCurrentValue(RaisedDisabledBorderColorProperty, this.Implementation.RaisedDisabledBorderColor);
                        break;
                    case "RaisedDisabledElevation":
                        this.SetCurrentValue(RaisedDisabledElevationProperty, this.Implementation.RaisedDisabledElevation);
                        break;
                    case "RaisedDisabledTextColor":
                        this.SetCurrentValue(RaisedDisabledTextColorProperty, this.Implementation.RaisedDisabledTextColor);
                        break;
                    case "RaisedFocusBackgroundColor":
                        this.SetCurrentValue(RaisedFocusBackgroundColorProperty, this.Implementation.RaisedFocusBackgroundColor);
                        break;
                    case "RaisedFocusElevation":
                        this.SetCurrentValue(RaisedFocusElevationProperty, this.Implementation.RaisedFocusElevation);
                        break;
                    case "RaisedFocusTextColor":
                        this.SetCurrentValue(RaisedFocusTextColorProperty, this.Implementation.RaisedFocusTextColor);
                        break;
                    case "RaisedHoverBackgroundColor":
                        this.SetCurrentValue(RaisedHoverBackgroundColorProperty, this.Implementation.RaisedHoverBackgroundColor);
                        break;
                    case "RaisedHoverElevation":
                        this.SetCurrentValue(RaisedHoverElevationProperty, this.Implementation.RaisedHoverElevation);
                        break;
                    case "RaisedHoverTextColor":
                        this.SetCurrentValue(RaisedHoverTextColorProperty, this.Implementation.RaisedHoverTextColor);
                        break;
                    case "RaisedRestingElevation":
                        this.SetCurrentValue(RaisedRestingElevationProperty, this.Implementation.RaisedRestingElevation);
                        break;
                    case "RaisedRippleColor":
                        this.SetCurrentValue(RaisedRippleColorProperty, this.Implementation.RaisedRippleColor);
                        break;
                    case "RaisedTextColor":
                        this.SetCurrentValue(RaisedTextColorProperty, this.Implementation.RaisedTextColor);
                        break;
                    case "RestingElevation":
                        this.SetCurrentValue(RestingElevationProperty, this.Implementation.RestingElevation);
                        break;
                    case "RippleColor":
                        this.SetCurrentValue(RippleColorProperty, this.Implementation.RippleColor);
                        break;
                    case "TextColor":
                        this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                        break;
                    // TextStyle is the only name that writes more than one property. It refreshes
                    // all four Control font properties from the current TextStyle with the same
                    // fixed values as the full block, even if only one aspect of the style
                    // changed. A style whose only change is a new size still causes family, weight
                    // and style to be written again; WPF treats those unchanged values as no
                    // change.
                    case "TextStyle":
                        this.SetCurrentValue(System.Windows.Controls.Control.FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                        this.SetCurrentValue(System.Windows.Controls.Control.FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13.0));
                        this.SetCurrentValue(System.Windows.Controls.Control.FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                        this.SetCurrentValue(System.Windows.Controls.Control.FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                        break;
                }
            // This second pass runs only after the values above are in place. Null and empty are
            // both turned into string.Empty, which under the INotifyPropertyChanged convention
            // means all properties changed. One call therefore covers all 148 writes of the full
            // block.
            if (string.IsNullOrEmpty(propertyName))
                this.OnPropertyChanged(string.Empty);
            else
                switch (propertyName)
                {
                    // These names are passed on unchanged. The list has to stay in step with the
                    // first switch: a name added there but not here would update its dependency
                    // property without OnPropertyChanged ever hearing of it, and a name added here
                    // but not there would announce a change to a value that was never copied.
                    case "ActualAmbientShadowColor":
                    case "ActualBackgroundColor":
                    case "ActualBorderColor":
                    case "ActualBorderWidth":
                    case "ActualCornerRadius":
                    case "ActualDensity":
                    case "ActualDisabledBackgroundColor":
                    case "ActualDisabledBorderColor":
                    case "ActualDisabledElevation":
                    case "ActualDisabledTextColor":
                    case "ActualDisableRipple":
                    case "ActualElevationMode":
                    case "ActualFocusBackgroundColor":
                    case "ActualFocusElevation":
                    case "ActualFocusTextColor":
                    case "ActualHoverBackgroundColor":
                    case "ActualHoverElevation":
                    case "ActualHoverTextColor":
                    case "ActualPenumbraShadowColor":
                    case "ActualRestingElevation":
                    case "ActualRippleColor":
                    case "ActualTextColor":
                    case "ActualUmbraShadowColor":
                    // The settable names share one branch with the read-only Actual names. At this
                    // stage the method no longer distinguishes how the value was written.
                    case "BackgroundColor":
                    case "BaseTheme":
                    case "BorderColor":
                    case "BorderWidth":
                    case "ContentPaddingBottom":
                    case "ContentPaddingLeft":
                    case "ContentPaddingRight":
                    case "ContentPaddingTop":
                    case "CornerRadius":
                    case "Density":
                    case "DisabledBackgroundColor":
                    case "DisabledBorderColor":
                    case "DisabledElevation":
                    case "DisabledTextColor":
                    case "DisableHover":
                    case "DisablePointer":
                    case "DisableRipple":
                    case "DisableTransitions":
                    // DisplayType is reported under its own name even though its value went
                    // through a cast above. A listener reading the control's property gets the
                    // ButtonDisplayStyle value, not the raw value held by Implementation.
                    case "DisplayType":
                    case "ElevationMode":
                    case "FabBackgroundColor":
                    case "FabBorderColor":
                    case "FabBorderWidth":
                    case "FabCornerRadius":
                    case "FabDisabledBackgroundColor":
                    case "FabDisabledBorderColor":
                    case "FabDisabledElevation":
                    case "FabDisabledTextColor":
                    case "FabFocusBackgroundColor":
                    case "FabFocusElevation":
                    case "FabFocusTextColor":
                    case "FabHoverBackgroundColor":
                    case "FabHoverElevation":
                    case "FabHoverTextColor":
                    case "FabRestingElevation":
                    case "FabRippleColor":
                    case "FabTextColor":
                    case "FillAvailableSpace":
                    case "FlatBackgroundColor":
                    case "FlatBorderColor":
                    case "FlatBorderWidth":
                    case "FlatCornerRadius":
                    case "FlatDisabledBackgroundColor":
                    case "FlatDisabledBorderColor":
                    case "FlatDisabledElevation":
                    case "FlatDisabledTextColor":
                    case "FlatFocusBackgroundColor":
                    case "FlatFocusElevation":
                    case "FlatFocusTextColor":
                    case "FlatHoverBackgroundColor":
                    case "FlatHoverElevation":
                    case "FlatHoverTextColor":
                    case "FlatRestingElevation":
                    case "FlatRippleColor":
                    case "FlatTextColor":
                    case "FocusBackgroundColor":
                    case "FocusElevation":
                    case "FocusTextColor":
                    case "HoverBackgroundColor":
                    case "HoverElevation":
                    case "HoverTextColor":
                    case "IconBackgroundColor":
                    case "IconBorderColor":
                    case "IconBorderWidth":
                    case "IconCornerRadius":
                    case "IconDisabledBackgroundColor":
                    case "IconDisabledBorderColor":
                    case "IconDisabledElevation":
                    case "IconDisabledTextColor":
                    case "IconFocusBackgroundColor":
                    case "IconFocusElevation":
                    case "IconFocusTextColor":
                    case "IconHoverBackgroundColor":
                    case "IconHoverElevation":
                    case "IconHoverTextColor":
                    case "IconRestingElevation":
                    case "IconRippleColor":
                    case "IconTextColor":
                    // State flag names are passed on like every other property name, after their
                    // dependency property has already been written.
                    case "IsDisabled":
                    case "IsFocused":
                    case "IsFocusStyleEnabled":
                    case "IsHover":
                    case "MinHeight":
                    case "MinWidth":
                    case "OutlinedBackgroundColor":
                    case "OutlinedBorderColor":
                    case "OutlinedBorderWidth":
                    case "OutlinedCornerRadius":
                    case "OutlinedDisabledBackgroundColor":
                    case "OutlinedDisabledBorderColor":
                    case "OutlinedDisabledElevation":
                    case "OutlinedDisabledTextColor":
                    case "OutlinedFocusBackgroundColor":
                    case "OutlinedFocusElevation":
                    case "OutlinedFocusTextColor":
                    case "OutlinedHoverBackgroundColor":
                    case "OutlinedHoverElevation":
                    case "OutlinedHoverTextColor":
                    case "OutlinedRestingElevation":
                    case "OutlinedRippleColor":
                    case "OutlinedTextColor":
                    case "RaisedBackgroundColor":
                    case "RaisedBorderColor":
                    case "RaisedBorderWidth":
                    case "RaisedCornerRadius":
                    case "RaisedDisabledBackgroundColor":
                    case "RaisedDisabledBorderColor":
                    case "RaisedDisabledElevation":
                    case "RaisedDisabledTextColor":
                    case "RaisedFocusBackgroundColor":
                    case "RaisedFocusElevation":
                    case "RaisedFocusTextColor":
                    case "RaisedHoverBackgroundColor":
                    case "RaisedHoverElevation":
                    case "RaisedHoverTextColor":
                    case "RaisedRestingElevation":
                    case "RaisedRippleColor":
                    case "RaisedTextColor":
                    case "RestingElevation":
                    case "RippleColor":
                    // TextColor is the last name passed on unchanged; TextStyle below is the only
                    // name that is translated.
                    case "TextColor":
                        // This passes on exactly the name Implementation reported. In each case
                        // above, that name equals the name of the control property just written,
                        // so a listener can read that property by the name it receives.
                        this.OnPropertyChanged(propertyName);
                        break;
                    // TextStyle is not itself a property of this control, so it is replaced by the
                    // four font names written in the first pass. A report of "TextStyle" therefore
                    // results in four calls, for FontFamily, FontSize, FontWeight and FontStyle,
                    // and no call naming TextStyle.
                    case "TextStyle":
                        this.OnPropertyChanged("FontFamily");
                        this.OnPropertyChanged("FontSize");
                        this.OnPropertyChanged("FontWeight");
                        // The four names follow the same order as the four font writes and must
                        // stay matched to them. Dropping one would leave a listener unaware that a
                        // font property had changed.
                        this.OnPropertyChanged("FontStyle");
                        break;
                }
        }
	}
}
