/*
 * Resolves an input group's themed appearance and pushes it onto the group's visual parts.
 * UpdateInputGroupTheme picks each appearance value in order: the group's own setting, then the
 * setting for the current display type, then that type's default. It stores each result in an
 * Actual property. UpdateInputGroup writes those Actual values onto the main box, border box,
 * underline and underline ripple of View, choosing focus, hover or resting values and leaving
 * alone any part whose animation is running. EnsureAnimations builds the underline, border and
 * ripple key-frame animations once each, and the focus and child-change handlers update expansion
 * state, shift positions and the LostFocus event.
 */
#pragma warning disable CS0618
using System;
using Infragistics.Reveal;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Controls;
using Infragistics.Reveal.Controls.Inputs;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    internal partial class InputGroup : System.Runtime.CompilerServices.IWidgetInternalObject, System.ComponentModel.INotifyPropertyChanged
    {
        /// <summary>
        /// Recomputes every Actual appearance value from a three-level fallback: the group's own
        /// property, then the property for the current DisplayType, then that type's Default
        /// property. Colours count as unset when null and numbers count as unset when NaN, so a
        /// value of 0 is a real setting that wins over the type and default levels. Only four
        /// display types have a case and there is no default branch, so any other DisplayType value
        /// leaves every Actual property as it was. UpdateInputGroup later reads these Actual
        /// properties when it writes to the view parts.
        /// </summary>
        private void UpdateInputGroupTheme()
        {
            // The child labels, inputs, prefixes and suffixes are updated first in this call,
            // before the group's own Actual values below are recomputed.
            UpdateLabels();
            UpdateInputs();
            UpdatePrefixes();
            UpdateSuffixes();

            // Each case repeats the same set of Actual assignments and differs only in which
            // type-specific and default properties act as the second and third levels. A new
            // appearance value has to be added to all four cases to resolve for every display
            // type.
            switch (DisplayType)
            {
                case InputGroupDisplayType.Line:

                    // Example: with BorderColor null and LineTypeBorderColor set, the line-type
                    // colour is used; with both null, DefaultLineTypeBorderColor is assigned as it
                    // is, with no further check.
                    ActualBorderColor = BorderColor != null ? BorderColor :
                        LineTypeBorderColor != null ? LineTypeBorderColor :
                        DefaultLineTypeBorderColor;

                    ActualBackgroundColor = BackgroundColor != null ? BackgroundColor :
                        LineTypeBackgroundColor != null ? LineTypeBackgroundColor :
                        DefaultLineTypeBackgroundColor;

                    // Example: BorderWidth NaN and LineTypeBorderWidth 2 give an ActualBorderWidth
                    // of 2. BorderWidth 0 gives 0, because only NaN falls through to the next
                    // level.
                    ActualBorderWidth = !double.IsNaN(BorderWidth) ? BorderWidth :
                        !double.IsNaN(LineTypeBorderWidth) ? LineTypeBorderWidth :
                        DefaultLineTypeBorderWidth;

                    // Focus border colour and width resolve independently of the resting ones.
                    // Setting only FocusBorderColor changes the focused look, and the resting
                    // border keeps its line-type or default colour.
                    ActualFocusBorderColor = FocusBorderColor != null ? FocusBorderColor :
                        LineTypeFocusBorderColor != null ? LineTypeFocusBorderColor :
                        DefaultLineTypeFocusBorderColor;

                    ActualFocusBorderWidth = !double.IsNaN(FocusBorderWidth) ? FocusBorderWidth :
                        !double.IsNaN(LineTypeFocusBorderWidth) ? LineTypeFocusBorderWidth :
                        DefaultLineTypeFocusBorderWidth;

                    // Corner radius and padding are merged through CombineRadius and
                    // CombineThickness instead of being picked by a null or NaN test. The inner
                    // call joins the line-type value with its default first, and the outer call
                    // joins CornerRadius with that result.
                    ActualCornerRadius = CombineRadius(
                        CornerRadius,
                        CombineRadius(
                            LineTypeCornerRadius,
                            DefaultLineTypeCornerRadius));

                    // Padding follows the radius pattern: ContentPadding is combined with the
                    // already combined line-type and default padding. UpdateInputGroup applies the
                    // result to the main box.
                    ActualContentPadding = CombineThickness(
                        ContentPadding,
                        CombineThickness(
                            LineTypeContentPadding,
                            DefaultLineTypeContentPadding));

                    // Underline, hover, focus and ripple values follow the same order as the
                    // border values above: instance first, then line-type, then default.
                    ActualUnderlineOpacity = !double.IsNaN(UnderlineOpacity) ? UnderlineOpacity :
                        !double.IsNaN(LineTypeUnderlineOpacity) ? LineTypeUnderlineOpacity :
                        DefaultLineTypeUnderlineOpacity;

                    // The ripple opacity, width and colour resolved here are the static ripple
                    // settings that UpdateInputGroup writes while the ripple animation is idle.
                    ActualUnderlineRippleOpacity = !double.IsNaN(UnderlineRippleOpacity) ? UnderlineRippleOpacity :
                        !double.IsNaN(LineTypeUnderlineRippleOpacity) ? LineTypeUnderlineRippleOpacity :
                        DefaultLineTypeUnderlineRippleOpacity;

                    ActualUnderlineRippleWidth = !double.IsNaN(UnderlineRippleWidth) ? UnderlineRippleWidth :
                        !double.IsNaN(LineTypeUnderlineRippleWidth) ? LineTypeUnderlineRippleWidth :
                        DefaultLineTypeUnderlineRippleWidth;

                    ActualUnderlineRippleColor = UnderlineRippleColor != null ? UnderlineRippleColor :
                        LineTypeUnderlineRippleColor != null ? LineTypeUnderlineRippleColor :
                        DefaultLineTypeUnderlineRippleColor;

                    ActualUnderlineColor = UnderlineColor != null ? UnderlineColor :
                        LineTypeUnderlineColor != null ? LineTypeUnderlineColor :
                        DefaultLineTypeUnderlineColor;

                    ActualHoverUnderlineColor = HoverUnderlineColor != null ? HoverUnderlineColor :
                        LineTypeHoverUnderlineColor != null ? LineTypeHoverUnderlineColor :
                        DefaultLineTypeHoverUnderlineColor;

                    // Example: UnderlineWidth NaN and LineTypeUnderlineWidth 1 give an
                    // ActualUnderlineWidth of 1. UpdateInputGroup uses this as the underline
                    // height when the group is neither focused nor hovered.
                    ActualUnderlineWidth = !double.IsNaN(UnderlineWidth) ? UnderlineWidth :
                        !double.IsNaN(LineTypeUnderlineWidth) ? LineTypeUnderlineWidth :
                        DefaultLineTypeUnderlineWidth;

                    // The hover width and opacity take the place of the resting ones when an
                    // unfocused group is hovered.
                    ActualHoverUnderlineWidth = !double.IsNaN(HoverUnderlineWidth) ? HoverUnderlineWidth :
                        !double.IsNaN(LineTypeHoverUnderlineWidth) ? LineTypeHoverUnderlineWidth :
                        DefaultLineTypeHoverUnderlineWidth;

                    ActualHoverUnderlineOpacity = !double.IsNaN(HoverUnderlineOpacity) ? HoverUnderlineOpacity :
                        !double.IsNaN(LineTypeHoverUnderlineOpacity) ? LineTypeHoverUnderlineOpacity :
                        DefaultLineTypeHoverUnderlineOpacity;

                    // ActualFocusUnderlineColor is the underline colour that UpdateInputGroup
                    // writes while the group is focused and the underline animation is idle.
                    ActualFocusUnderlineColor = FocusUnderlineColor != null ? FocusUnderlineColor :
                        LineTypeFocusUnderlineColor != null ? LineTypeFocusUnderlineColor :
                        DefaultLineTypeFocusUnderlineColor;

                    ActualFocusUnderlineOpacity = !double.IsNaN(FocusUnderlineOpacity) ? FocusUnderlineOpacity :
                        !double.IsNaN(LineTypeFocusUnderlineOpacity) ? LineTypeFocusUnderlineOpacity :
                        DefaultLineTypeFocusUnderlineOpacity;

                    ActualFocusUnderlineRippleOpacity = !double.IsNaN(FocusUnderlineRippleOpacity) ? FocusUnderlineRippleOpacity :
                        !double.IsNaN(LineTypeFocusUnderlineRippleOpacity) ? LineTypeFocusUnderlineRippleOpacity :
                        DefaultLineTypeFocusUnderlineRippleOpacity;

                    break;

                // Box resolves the same way as Line, with the BoxType and DefaultBoxType
                // properties as the second and third levels.
                case InputGroupDisplayType.Box:

                    ActualBorderColor = BorderColor != null ? BorderColor :
                        BoxTypeBorderColor != null ? BoxTypeBorderColor :
                        DefaultBoxTypeBorderColor;

                    ActualBackgroundColor = BackgroundColor != null ? BackgroundColor :
                        BoxTypeBackgroundColor != null ? BoxTypeBackgroundColor :
                        DefaultBoxTypeBackgroundColor;

                    // Example: BorderWidth NaN, BoxTypeBorderWidth NaN and
                    // DefaultBoxTypeBorderWidth 1 resolve to an ActualBorderWidth of 1.
                    ActualBorderWidth = !double.IsNaN(BorderWidth) ? BorderWidth :
                        !double.IsNaN(BoxTypeBorderWidth) ? BoxTypeBorderWidth :
                        DefaultBoxTypeBorderWidth;

                    ActualFocusBorderColor = FocusBorderColor != null ? FocusBorderColor :
                        BoxTypeFocusBorderColor != null ? BoxTypeFocusBorderColor :
                        DefaultBoxTypeFocusBorderColor;

                    ActualFocusBorderWidth = !double.IsNaN(FocusBorderWidth) ? FocusBorderWidth :
                        !double.IsNaN(BoxTypeFocusBorderWidth) ? BoxTypeFocusBorderWidth :
                        DefaultBoxTypeFocusBorderWidth;

                    // As in the Line case, the instance radius is combined with the already
                    // combined box-type and default radius.
                    ActualCornerRadius = CombineRadius(
                        CornerRadius,
                        CombineRadius(
                            BoxTypeCornerRadius,
                            DefaultBoxTypeCornerRadius));

                    ActualContentPadding = CombineThickness(
                        ContentPadding,
                        CombineThickness(
                            BoxTypeContentPadding,
                            DefaultBoxTypeContentPadding));

                    // Example: an UnderlineOpacity of 0.5 wins even when BoxTypeUnderlineOpacity
                    // is set, because the instance value is skipped only when it is NaN.
                    ActualUnderlineOpacity = !double.IsNaN(UnderlineOpacity) ? UnderlineOpacity :
                        !double.IsNaN(BoxTypeUnderlineOpacity) ? BoxTypeUnderlineOpacity :
                        DefaultBoxTypeUnderlineOpacity;

                    ActualUnderlineRippleOpacity = !double.IsNaN(UnderlineRippleOpacity) ? UnderlineRippleOpacity :
                        !double.IsNaN(BoxTypeUnderlineRippleOpacity) ? BoxTypeUnderlineRippleOpacity :
                        DefaultBoxTypeUnderlineRippleOpacity;

                    ActualUnderlineRippleWidth = !double.IsNaN(UnderlineRippleWidth) ? UnderlineRippleWidth :
                        !double.IsNaN(BoxTypeUnderlineRippleWidth) ? BoxTypeUnderlineRippleWidth :
                        DefaultBoxTypeUnderlineRippleWidth;

                    ActualUnderlineRippleColor = UnderlineRippleColor != null ? UnderlineRippleColor :
                        BoxTypeUnderlineRippleColor != null ? BoxTypeUnderlineRippleColor :
                        DefaultBoxTypeUnderlineRippleColor;

                    ActualUnderlineColor = UnderlineColor != null ? UnderlineColor :
                        BoxTypeUnderlineColor != null ? BoxTypeUnderlineColor :
                        DefaultBoxTypeUnderlineColor;

                    ActualHoverUnderlineColor = HoverUnderlineColor != null ? HoverUnderlineColor :
                        BoxTypeHoverUnderlineColor != null ? BoxTypeHoverUnderlineColor :
                        DefaultBoxTypeHoverUnderlineColor;

                    ActualUnderlineWidth = !double.IsNaN(UnderlineWidth) ? UnderlineWidth :
                        !double.IsNaN(BoxTypeUnderlineWidth) ? BoxTypeUnderlineWidth :
                        DefaultBoxTypeUnderlineWidth;

                    ActualHoverUnderlineWidth = !double.IsNaN(HoverUnderlineWidth) ? HoverUnderlineWidth :
                        !double.IsNaN(BoxTypeHoverUnderlineWidth) ? BoxTypeHoverUnderlineWidth :
                        DefaultBoxTypeHoverUnderlineWidth;

                    ActualHoverUnderlineOpacity = !double.IsNaN(HoverUnderlineOpacity) ? HoverUnderlineOpacity :
                        !double.IsNaN(BoxTypeHoverUnderlineOpacity) ? BoxTypeHoverUnderlineOpacity :
                        DefaultBoxTypeHoverUnderlineOpacity;

                    ActualFocusUnderlineColor = FocusUnderlineColor != null ? FocusUnderlineColor :
                        BoxTypeFocusUnderlineColor != null ? BoxTypeFocusUnderlineColor :
                        DefaultBoxTypeFocusUnderlineColor;

                    ActualFocusUnderlineOpacity = !double.IsNaN(FocusUnderlineOpacity) ? FocusUnderlineOpacity :
                        !double.IsNaN(BoxTypeFocusUnderlineOpacity) ? BoxTypeFocusUnderlineOpacity :
                        DefaultBoxTypeFocusUnderlineOpacity;

                    ActualFocusUnderlineRippleOpacity = !double.IsNaN(FocusUnderlineRippleOpacity) ? FocusUnderlineRippleOpacity :
                        !double.IsNaN(BoxTypeFocusUnderlineRippleOpacity) ? BoxTypeFocusUnderlineRippleOpacity :
                        DefaultBoxTypeFocusUnderlineRippleOpacity;

                    break;

                // Border uses the BorderType and DefaultBorderType properties as fallbacks.
                // BorderColor is the group-level colour here, while BorderTypeBorderColor is the
                // Border-display-type level.
                case InputGroupDisplayType.Border:

                    ActualBorderColor = BorderColor != null ? BorderColor :
                        BorderTypeBorderColor != null ? BorderTypeBorderColor :
                        DefaultBorderTypeBorderColor;

                    ActualBackgroundColor = BackgroundColor != null ? BackgroundColor :
                        BorderTypeBackgroundColor != null ? BorderTypeBackgroundColor :
                        DefaultBorderTypeBackgroundColor;

                    ActualBorderWidth = !double.IsNaN(BorderWidth) ? BorderWidth :
                        !double.IsNaN(BorderTypeBorderWidth) ? BorderTypeBorderWidth :
                        DefaultBorderTypeBorderWidth;

                    ActualFocusBorderColor = FocusBorderColor != null ? FocusBorderColor :
                        BorderTypeFocusBorderColor != null ? BorderTypeFocusBorderColor :
                        DefaultBorderTypeFocusBorderColor;

                    ActualFocusBorderWidth = !double.IsNaN(FocusBorderWidth) ? FocusBorderWidth :
                        !double.IsNaN(BorderTypeFocusBorderWidth) ? BorderTypeFocusBorderWidth :
                        DefaultBorderTypeFocusBorderWidth;

                    // Every case shares the instance properties such as CornerRadius. Switching
                    // DisplayType changes only the lower two levels, so a value set on the group
                    // itself stays in effect after the switch.
                    ActualCornerRadius = CombineRadius(
                        CornerRadius,
                        CombineRadius(
                            BorderTypeCornerRadius,
                            DefaultBorderTypeCornerRadius));

                    ActualContentPadding = CombineThickness(
                        ContentPadding,
                        CombineThickness(
                            BorderTypeContentPadding,
                            DefaultBorderTypeContentPadding));

                    ActualUnderlineOpacity = !double.IsNaN(UnderlineOpacity) ? UnderlineOpacity :
                        !double.IsNaN(BorderTypeUnderlineOpacity) ? BorderTypeUnderlineOpacity :
                        DefaultBorderTypeUnderlineOpacity;

                    ActualUnderlineRippleOpacity = !double.IsNaN(UnderlineRippleOpacity) ? UnderlineRippleOpacity :
                        !double.IsNaN(BorderTypeUnderlineRippleOpacity) ? BorderTypeUnderlineRippleOpacity :
                        DefaultBorderTypeUnderlineRippleOpacity;

                    ActualUnderlineRippleWidth = !double.IsNaN(UnderlineRippleWidth) ? UnderlineRippleWidth :
                        !double.IsNaN(BorderTypeUnderlineRippleWidth) ? BorderTypeUnderlineRippleWidth :
                        DefaultBorderTypeUnderlineRippleWidth;

                    ActualUnderlineRippleColor = UnderlineRippleColor != null ? UnderlineRippleColor :
                        BorderTypeUnderlineRippleColor != null ? BorderTypeUnderlineRippleColor :
                        DefaultBorderTypeUnderlineRippleColor;

                    ActualUnderlineColor = UnderlineColor != null ? UnderlineColor :
                        BorderTypeUnderlineColor != null ? BorderTypeUnderlineColor :
                        DefaultBorderTypeUnderlineColor;

                    ActualHoverUnderlineColor = HoverUnderlineColor != null ? HoverUnderlineColor :
                        BorderTypeHoverUnderlineColor != null ? BorderTypeHoverUnderlineColor :
                        DefaultBorderTypeHoverUnderlineColor;

                    ActualUnderlineWidth = !double.IsNaN(UnderlineWidth) ? UnderlineWidth :
                        !double.IsNaN(BorderTypeUnderlineWidth) ? BorderTypeUnderlineWidth :
                        DefaultBorderTypeUnderlineWidth;

                    ActualHoverUnderlineWidth = !double.IsNaN(HoverUnderlineWidth) ? HoverUnderlineWidth :
                        !double.IsNaN(BorderTypeHoverUnderlineWidth) ? BorderTypeHoverUnderlineWidth :
                        DefaultBorderTypeHoverUnderlineWidth;

                    ActualHoverUnderlineOpacity = !double.IsNaN(HoverUnderlineOpacity) ? HoverUnderlineOpacity :
                        !double.IsNaN(BorderTypeHoverUnderlineOpacity) ? BorderTypeHoverUnderlineOpacity :
                        DefaultBorderTypeHoverUnderlineOpacity;

                    ActualFocusUnderlineColor = FocusUnderlineColor != null ? FocusUnderlineColor :
                        BorderTypeFocusUnderlineColor != null ? BorderTypeFocusUnderlineColor :
                        DefaultBorderTypeFocusUnderlineColor;

                    ActualFocusUnderlineOpacity = !double.IsNaN(FocusUnderlineOpacity) ? FocusUnderlineOpacity :
                        !double.IsNaN(BorderTypeFocusUnderlineOpacity) ? BorderTypeFocusUnderlineOpacity :
                        DefaultBorderTypeFocusUnderlineOpacity;

                    ActualFocusUnderlineRippleOpacity = !double.IsNaN(FocusUnderlineRippleOpacity) ? FocusUnderlineRippleOpacity :
                        !double.IsNaN(BorderTypeFocusUnderlineRippleOpacity) ? BorderTypeFocusUnderlineRippleOpacity :
                        DefaultBorderTypeFocusUnderlineRippleOpacity;

                    break;

                // Search resolves against the SearchType and DefaultSearchType properties in the
                // same way. In EnsureAnimations, Border and Search are the two types whose border
                // width is animated.
                case InputGroupDisplayType.Search:

                    ActualBorderColor = BorderColor != null ? BorderColor :
                        SearchTypeBorderColor != null ? SearchTypeBorderColor :
                        DefaultSearchTypeBorderColor;

                    // Example: with BackgroundColor null and SearchTypeBackgroundColor null,
                    // ActualBackgroundColor becomes DefaultSearchTypeBackgroundColor.
                    ActualBackgroundColor = BackgroundColor != null ? BackgroundColor :
                        SearchTypeBackgroundColor != null ? SearchTypeBackgroundColor :
                        DefaultSearchTypeBackgroundColor;

                    ActualBorderWidth = !double.IsNaN(BorderWidth) ? BorderWidth :
                        !double.IsNaN(SearchTypeBorderWidth) ? SearchTypeBorderWidth :
                        DefaultSearchTypeBorderWidth;

                    ActualFocusBorderColor = FocusBorderColor != null ? FocusBorderColor :
                        SearchTypeFocusBorderColor != null ? SearchTypeFocusBorderColor :
                        DefaultSearchTypeFocusBorderColor;

                    ActualFocusBorderWidth = !double.IsNaN(FocusBorderWidth) ? FocusBorderWidth :
                        !double.IsNaN(SearchTypeFocusBorderWidth) ? SearchTypeFocusBorderWidth :
                        DefaultSearchTypeFocusBorderWidth;

                    ActualCornerRadius = CombineRadius(
                        CornerRadius,
                        CombineRadius(
                            SearchTypeCornerRadius,
                            DefaultSearchTypeCornerRadius));

                    ActualContentPadding = CombineThickness(
                        ContentPadding,
                        CombineThickness(
                            SearchTypeContentPadding,
                            DefaultSearchTypeContentPadding));

                    ActualUnderlineOpacity = !double.IsNaN(UnderlineOpacity) ? UnderlineOpacity :
                        !double.IsNaN(SearchTypeUnderlineOpacity) ? SearchTypeUnderlineOpacity :
                        DefaultSearchTypeUnderlineOpacity;

                    ActualUnderlineRippleOpacity = !double.IsNaN(UnderlineRippleOpacity) ? UnderlineRippleOpacity :
                        !double.IsNaN(SearchTypeUnderlineRippleOpacity) ? SearchTypeUnderlineRippleOpacity :
                        DefaultSearchTypeUnderlineRippleOpacity;

                    ActualUnderlineRippleWidth = !double.IsNaN(UnderlineRippleWidth) ? UnderlineRippleWidth :
                        !double.IsNaN(SearchTypeUnderlineRippleWidth) ? SearchTypeUnderlineRippleWidth :
                        DefaultSearchTypeUnderlineRippleWidth;

                    ActualUnderlineRippleColor = UnderlineRippleColor != null ? UnderlineRippleColor :
                        SearchTypeUnderlineRippleColor != null ? SearchTypeUnderlineRippleColor :
                        DefaultSearchTypeUnderlineRippleColor;

                    ActualUnderlineColor = UnderlineColor != null ? UnderlineColor :
                        SearchTypeUnderlineColor != null ? SearchTypeUnderlineColor :
                        DefaultSearchTypeUnderlineColor;

                    ActualHoverUnderlineColor = HoverUnderlineColor != null ? HoverUnderlineColor :
                        SearchTypeHoverUnderlineColor != null ? SearchTypeHoverUnderlineColor :
                        DefaultSearchTypeHoverUnderlineColor;

                    ActualUnderlineWidth = !double.IsNaN(UnderlineWidth) ? UnderlineWidth :
                        !double.IsNaN(SearchTypeUnderlineWidth) ? SearchTypeUnderlineWidth :
                        DefaultSearchTypeUnderlineWidth;

                    ActualHoverUnderlineWidth = !double.IsNaN(HoverUnderlineWidth) ? HoverUnderlineWidth :
                        !double.IsNaN(SearchTypeHoverUnderlineWidth) ? SearchTypeHoverUnderlineWidth :
                        DefaultSearchTypeHoverUnderlineWidth;

                    ActualHoverUnderlineOpacity = !double.IsNaN(HoverUnderlineOpacity) ? HoverUnderlineOpacity :
                        !double.IsNaN(SearchTypeHoverUnderlineOpacity) ? SearchTypeHoverUnderlineOpacity :
                        DefaultSearchTypeHoverUnderlineOpacity;

                    ActualFocusUnderlineColor = FocusUnderlineColor != null ? FocusUnderlineColor :
                        SearchTypeFocusUnderlineColor != null ? SearchTypeFocusUnderlineColor :
                        DefaultSearchTypeFocusUnderlineColor;

                    ActualFocusUnderlineOpacity = !double.IsNaN(FocusUnderlineOpacity) ? FocusUnderlineOpacity :
                        !double.IsNaN(SearchTypeFocusUnderlineOpacity) ? SearchTypeFocusUnderlineOpacity :
                        DefaultSearchTypeFocusUnderlineOpacity;

                    ActualFocusUnderlineRippleOpacity = !double.IsNaN(FocusUnderlineRippleOpacity) ? FocusUnderlineRippleOpacity :
                        !double.IsNaN(SearchTypeFocusUnderlineRippleOpacity) ? SearchTypeFocusUnderlineRippleOpacity :
                        DefaultSearchTypeFocusUnderlineRippleOpacity;

                    break;
            }
        }

        /// <summary>
        /// Pushes the resolved Actual values onto the parts exposed by View through NativeUI. The
        /// corner radius of both boxes and the main box's background and padding are always
        /// written. Border and underline values depend on IsFocused and IsHovered. Any property
        /// group whose animation is currently running is left alone, so the animation's frames are
        /// not overwritten while it plays.
        /// </summary>
        private void UpdateInputGroup()
        {
            ForLabels(l => { });
            ForInputs(i => { });

            // The four view parts are taken as plain objects and passed to NativeUI for each
            // property write.
            object mainbox = View.MainBox;
            object borderBox = View.BorderBox;
            object underline = View.Underline;
            object underlineRipple = View.UnderlineRipple;

            // An animation counts as running only when it exists and its PlayState is Running. An
            // animation that was never created (null) or is not running lets the static values
            // below be written.
            bool isRippleAnimating = _rippleAnimation != null && _rippleAnimation.PlayState == KeyFrameAnimationPlayState.Running;
            bool isUnderlineAnimating = _underlineAnimation != null && _underlineAnimation.PlayState == KeyFrameAnimationPlayState.Running;
            bool isBorderAnimating = _borderAnimation != null && _borderAnimation.PlayState == KeyFrameAnimationPlayState.Running;

            NativeUI.SetBorderRadius(mainbox, ActualCornerRadius);
            NativeUI.SetBorderRadius(borderBox, ActualCornerRadius);
            NativeUI.SetBackgroundColor(mainbox, ActualBackgroundColor);
            NativeUI.SetPadding(mainbox, ActualContentPadding);

            // When focused, the border and the underline take their focus colours. Underline
            // opacity and height are not written in this branch, so they keep whatever the last
            // write or animation left.
            if (IsFocused)
            {
                if (!isBorderAnimating)
                {
                    NativeUI.SetBorderColor(borderBox, ActualFocusBorderColor);
                    // A single width becomes a uniform Thickness, so all four sides of the border
                    // box get the same width. Example: an ActualFocusBorderWidth of 2 gives
                    // Thickness(2,2,2,2).
                    NativeUI.SetBorderWidth(borderBox, new Thickness(ActualFocusBorderWidth));
                }

                if (!isUnderlineAnimating)
                {
                    NativeUI.SetBackgroundColor(underline, ActualFocusUnderlineColor);
                }
            }
            else
            {
                if (!isUnderlineAnimating)
                {
                    // Hover counts only when the group is not focused; a group that is hovered and
                    // focused still shows focus values. Underline colour, opacity and height are
                    // written together as one set, either the hover set or the resting set.
                    if (IsHovered)
                    {
                        NativeUI.SetBackgroundColor(underline, ActualHoverUnderlineColor);
                        NativeUI.SetOpacity(underline, ActualHoverUnderlineOpacity);
                        NativeUI.SetHeight(underline, ActualHoverUnderlineWidth);
                    }
                    else
                    {
                        NativeUI.SetBackgroundColor(underline, ActualUnderlineColor);
                        NativeUI.SetOpacity(underline, ActualUnderlineOpacity);
                        NativeUI.SetHeight(underline, ActualUnderlineWidth);
                    }
                }

                // The border returns to its resting colour and width when the group is not focused
                // and the border animation is idle.
                if (!isBorderAnimating)
                {
                    NativeUI.SetBorderColor(borderBox, ActualBorderColor);
                    NativeUI.SetBorderWidth(borderBox, new Thickness(ActualBorderWidth));
                }

                if (!isUnderlineAnimating)
                {
                    NativeUI.SetBackgroundColor(mainbox, ActualBackgroundColor);
                }
            }

            // The ripple's colour, height and opacity are written whether or not the group is
            // focused, but only while the ripple animation is idle.
            if (!isRippleAnimating)
            {
                NativeUI.SetBackgroundColor(underlineRipple, ActualUnderlineRippleColor);
                NativeUI.SetHeight(underlineRipple, ActualUnderlineRippleWidth);
                NativeUI.SetOpacity(underlineRipple, ActualUnderlineRippleOpacity);
            }
        }

        /// <summary>
        /// Timing shared by the underline, border and ripple animations: a duration of 300 with
        /// linear easing. Each read of the property builds a new timing object.
        /// </summary>
        private AnimationKeyFrameEffectTiming LabelShiftAnimationTiming
        {
            get
            {
                return new AnimationKeyFrameEffectTiming()
                {
                    Duration = 300,
                    Easing = KeyFrameEffectEasing.Linear
                };
            }
        }

        /// <summary>
        /// Asks every input, label, prefix and suffix view, in that order, to recompute its shift
        /// position through UpdateShiftPosition.
        /// </summary>
        [System.Runtime.CompilerServices.DontObfuscate()]
        internal void OnChildrenMutated()
        {
            ForInputs(l =>
            {
                l.View.UpdateShiftPosition();
            });

            ForLabels(l =>
            {
                l.View.UpdateShiftPosition();
            });

            ForPrefixes(l =>
            {
                l.View.UpdateShiftPosition();
            });

            ForSuffixes(l =>
            {
                l.View.UpdateShiftPosition();
            });
        }

        /// <summary>
        /// Creates each of the three animations lazily and only once, because a field that is
        /// already set is kept. The frames are built from the Actual values read during the call
        /// that creates the animation. A later change of theme or DisplayType does not rebuild an
        /// animation that already exists, because this method skips creation for any field that is
        /// not null.
        /// </summary>
        private void EnsureAnimations()
        {
            // The view prepares its animation factory first, before
            // KeyFrameAnimationFactory.Instance is used below to create the animations.
            View.EnsureAnimationFactory();

            if (_underlineAnimation == null)
            {
                // The underline animation moves the underline's background colour from
                // ActualBorderColor in the first frame to ActualFocusBorderColor in the second.
                _underlineAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(
                    View.CreateUnderlineAnimationEffect(LabelShiftAnimationTiming)

                        .AddFrame(
                            new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, ActualBorderColor)
                        )

                        .AddFrame(
                            new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, ActualFocusBorderColor)
                        )

                );
            }

            if (_borderAnimation == null)
            {
                // The border animation moves the border colour from ActualBorderColor to
                // ActualFocusBorderColor. Border width animates only for the Border and Search
                // display types; for Line and Box both frames use a zero Thickness, so only the
                // colour changes. Example: a Border-type group with widths 1 and 2 goes from
                // Thickness(1) to Thickness(2).
                _borderAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(
                    View.CreateBorderAnimationEffect(LabelShiftAnimationTiming)

                        .AddFrame(
                            new AnimationKeyFrameProperty(UIElementPropertyId.BorderColor, ActualBorderColor),
                            new AnimationKeyFrameProperty(UIElementPropertyId.BorderWidth, DisplayType == InputGroupDisplayType.Border || DisplayType == InputGroupDisplayType.Search ? new Thickness(ActualBorderWidth) : new Thickness(0))
                        )

                        .AddFrame(
                            new AnimationKeyFrameProperty(UIElementPropertyId.BorderColor, ActualFocusBorderColor),
                            new AnimationKeyFrameProperty(UIElementPropertyId.BorderWidth, DisplayType == InputGroupDisplayType.Border || DisplayType == InputGroupDisplayType.Search ? new Thickness(ActualFocusBorderWidth) : new Thickness(0))
                        )

                );
            }

            if (_rippleAnimation == null)
            {
                // The ripple keeps ActualFocusBorderColor in both frames. It grows horizontally
                // from half to full width (ScaleX 0.5 to 1, with ScaleY fixed at 1) and fades in
                // from opacity 0 to 1.
                _rippleAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(
                    View.CreateRippleAnimationEffect(LabelShiftAnimationTiming)

                        .AddFrame(
                            new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, ActualFocusBorderColor),
                            new AnimationKeyFrameProperty(UIElementPropertyId.Transform, new ScaleTransform() { ScaleX = 0.5, ScaleY = 1 }),
                            new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 0.0)
                        )

                        .AddFrame(
                            new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, ActualFocusBorderColor),
                            new AnimationKeyFrameProperty(UIElementPropertyId.Transform, new ScaleTransform() { ScaleX = 1, ScaleY = 1 }),
                            new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 1.0)
                        )
                );
            }
        }

        /// <summary>
        /// True when at least one input reports HasValue. Every input is visited, because the
        /// lambda has no way to stop ForInputs early. A group with no inputs yields false.
        /// </summary>
        public bool InputHasValue
        {
            get
            {
                bool hasVal = false;
                ForInputs(i =>
                {
                    if (i.HasValue)
                        hasVal = true;
                });

                return hasVal;
            }
        }

        /// <summary>
        /// Raised by OnLostFocus after the expansion and focus state have been updated.
        /// </summary>
        public event EventHandler<EventArgs> LostFocus;
        public event EventHandler<EventArgs> GotFocus;

        /// <summary>
        /// Handles loss of focus in three steps: it settles expansion, clears IsFocused and then
        /// raises LostFocus, so handlers see the group already unfocused.
        /// </summary>
        internal void OnLostFocus()
        {
            // When _hasUserIsExpanded is false, expansion follows content: the group stays
            // expanded only if some input has a value, so a group with empty inputs collapses.
            // Otherwise the IsExpanded value is used. This runs before IsFocused is cleared.
            ActualIsExpanded = _hasUserIsExpanded == false ? (InputHasValue == false ? false : true) : IsExpanded;

            IsFocused = false;

            // The null check skips raising the event when nobody has subscribed.
            if (LostFocus != null)
            {
                // The sender is this group and the arguments are EventArgs.Empty.
                LostFocus(this, EventArgs.Empty);
            }
        }
    }
}
#pragma warning restore CS0618
