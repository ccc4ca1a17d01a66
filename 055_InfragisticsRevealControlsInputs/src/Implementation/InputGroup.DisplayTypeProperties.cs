/*
 * Holds an input group's appearance settings as private fields behind public properties. A few
 * settings are shared, and the rest form four style sets (line, box, border and search), each with
 * border, focus border, corner, padding, underline, ripple, opacity and background values. Every
 * setter reads the old field, stores the new value, and calls OnPropertyChanged with the name, old
 * value and new value only when the two differ under the C# != operator. The field is written
 * before that call, so code reacting to the change already reads the new value through the getter.
 * What counts as different depends on the type: doubles compare numerically, Brush compares by
 * reference, and CornerRadius and Thickness compare field by field.
 */
using System.Windows;
using System.ComponentModel;
using System.Windows.Media;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Ripple opacity that is not tied to a display style. Its setter passes its name as a
        /// string literal rather than a name constant, so renaming the property means editing that
        /// literal as well.
        /// </summary>
        public double UnderlineRippleOpacity
        {
            get
            {
                return _underlineRippleOpacity;
            }
            set
            {
                // The old value is captured before the write so that both the comparison and the
                // notification can use it. If the two lines were swapped, oldValue would always
                // equal value and no change would ever be raised.
                var oldValue = _underlineRippleOpacity;
                _underlineRippleOpacity = value;

                // Double comparison is numeric. Setting 0.5 over 0.5 raises nothing, and setting
                // 0.0 over -0.0 raises nothing but still stores the new sign. Setting NaN over NaN
                // raises every time, because NaN never equals itself.
                if(oldValue != _underlineRippleOpacity)
                    OnPropertyChanged("UnderlineRippleOpacity", oldValue, value);
            }
        }
        /// <summary>
        /// Background brush that is not tied to a display style. Like UnderlineRippleOpacity, it
        /// identifies itself with a literal string.
        /// </summary>
        public Brush BackgroundColor
        {
            get
            {
                return _backgroundColor;
            }
            set
            {
                var oldValue = _backgroundColor;
                _backgroundColor = value;

                // Brush defines no equality operator, so != compares references. A new
                // SolidColorBrush with the same color as the current one still raises a change.
                // The same instance, or null over null, raises nothing.
                if(oldValue != _backgroundColor)
                    OnPropertyChanged("BackgroundColor", oldValue, value);
            }
        }      
        /// <summary>
        /// Resting border thickness of the line style, stored as a plain double. Nothing here
        /// checks its range, so a negative or NaN width is stored and reported exactly as given.
        /// </summary>
        public double LineTypeBorderWidth
        {
            get
            {
                return _lineTypeBorderWidth;
            }
            set
            {
                var oldValue = _lineTypeBorderWidth;
                _lineTypeBorderWidth = value;

                // The name comes from LineTypeBorderWidthPropertyName. Whatever handles
                // OnPropertyChanged has to match that name to know which setting moved.
                if (oldValue != _lineTypeBorderWidth)
                    OnPropertyChanged(LineTypeBorderWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Line style border width while focused. It is a separate field from LineTypeBorderWidth,
        /// so setting one never raises a change for the other.
        /// </summary>
        public double LineTypeFocusBorderWidth
        {
            get
            {
                return _lineTypeFocusBorderWidth;
            }
            set
            {
                var oldValue = _lineTypeFocusBorderWidth;
                _lineTypeFocusBorderWidth = value;

                // Setting 1 and then 2 raises one change carrying the values 1 and 2. Setting 2
                // again afterwards raises nothing more.
                if (oldValue != _lineTypeFocusBorderWidth)
                    OnPropertyChanged(LineTypeFocusBorderWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus border brush of the line style. The property keeps the caller's brush instance, so
        /// editing a mutable brush through another reference changes what the getter returns
        /// without passing through this setter or raising a change.
        /// </summary>
        public Brush LineTypeFocusBorderColor
        {
            get
            {
                return _lineTypeFocusBorderColor;
            }
            set
            {
                var oldValue = _lineTypeFocusBorderColor;
                _lineTypeFocusBorderColor = value;

                if (oldValue != _lineTypeFocusBorderColor)
                    OnPropertyChanged(LineTypeFocusBorderColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting border brush of the line style, the unfocused counterpart of
        /// LineTypeFocusBorderColor.
        /// </summary>
        public Brush LineTypeBorderColor
        {
            get
            {
                return _lineTypeBorderColor;
            }
            set
            {
                var oldValue = _lineTypeBorderColor;
                _lineTypeBorderColor = value;

                // Swapping in a different brush object raises a change even if it paints the same
                // color, because only the reference is compared.
                if (oldValue != _lineTypeBorderColor)
                    OnPropertyChanged(LineTypeBorderColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Corner rounding of the line style. CornerRadius is a struct whose == compares all four
        /// corners.
        /// </summary>
        public CornerRadius LineTypeCornerRadius
        {
            get
            {
                return _lineTypeCornerRadius;
            }
            set
            {
                var oldValue = _lineTypeCornerRadius;
                _lineTypeCornerRadius = value;

                // Replacing new CornerRadius(4) with another new CornerRadius(4) raises nothing.
                // Changing only the bottom-right corner to 6 raises one change carrying both whole
                // values.
                if (oldValue != _lineTypeCornerRadius)
                    OnPropertyChanged(LineTypeCornerRadiusPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Inner padding of the line style. Thickness compares its Left, Top, Right and Bottom by
        /// value.
        /// </summary>
        public Thickness LineTypeContentPadding
        {
            get
            {
                return _lineTypeContentPadding;
            }
            set
            {
                var oldValue = _lineTypeContentPadding;
                _lineTypeContentPadding = value;

                // Going from a uniform 8 to Left 8, Top 8, Right 8, Bottom 4 raises one change.
                // Assigning an equal Thickness built separately raises none.
                if (oldValue != _lineTypeContentPadding)
                    OnPropertyChanged(LineTypeContentPaddingPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline width of the line style. The ripple and hover widths below are
        /// independent fields with their own names and notifications.
        /// </summary>
        public double LineTypeUnderlineWidth
        {
            get
            {
                return _lineTypeUnderlineWidth;
            }
            set
            {
                var oldValue = _lineTypeUnderlineWidth;
                _lineTypeUnderlineWidth = value;

                if (oldValue != _lineTypeUnderlineWidth)
                    OnPropertyChanged(LineTypeUnderlineWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple underline width of the line style. Its value is kept apart from
        /// LineTypeUnderlineWidth, so each can change without notifying the other.
        /// </summary>
        public double LineTypeUnderlineRippleWidth
        {
            get
            {
                return _lineTypeUnderlineRippleWidth;
            }
            set
            {
                var oldValue = _lineTypeUnderlineRippleWidth;
                _lineTypeUnderlineRippleWidth = value;

                // A change is reported under LineTypeUnderlineRippleWidthPropertyName only.
                // Listeners watching the plain underline width see nothing.
                if (oldValue != _lineTypeUnderlineRippleWidth)
                    OnPropertyChanged(LineTypeUnderlineRippleWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Underline width the line style uses on hover, stored without any check against the
        /// resting width.
        /// </summary>
        public double LineTypeHoverUnderlineWidth
        {
            get
            {
                return _lineTypeHoverUnderlineWidth;
            }
            set
            {
                var oldValue = _lineTypeHoverUnderlineWidth;
                _lineTypeHoverUnderlineWidth = value;

                if (oldValue != _lineTypeHoverUnderlineWidth)
                    OnPropertyChanged(LineTypeHoverUnderlineWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline brush of the line style. The hover, focus and ripple brushes below are
        /// separate references.
        /// </summary>
        public Brush LineTypeUnderlineColor
        {
            get
            {
                return _lineTypeUnderlineColor;
            }
            set
            {
                var oldValue = _lineTypeUnderlineColor;
                _lineTypeUnderlineColor = value;

                if (oldValue != _lineTypeUnderlineColor)
                    OnPropertyChanged(LineTypeUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple underline brush of the line style. Assigning null over a brush raises a change
        /// whose new value is null.
        /// </summary>
        public Brush LineTypeUnderlineRippleColor
        {
            get
            {
                return _lineTypeUnderlineRippleColor;
            }
            set
            {
                var oldValue = _lineTypeUnderlineRippleColor;
                _lineTypeUnderlineRippleColor = value;

                if (oldValue != _lineTypeUnderlineRippleColor)
                    OnPropertyChanged(LineTypeUnderlineRippleColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline brush of the line style. Setting it to the same instance as
        /// LineTypeUnderlineColor is allowed, and each property still notifies on its own.
        /// </summary>
        public Brush LineTypeHoverUnderlineColor
        {
            get
            {
                return _lineTypeHoverUnderlineColor;
            }
            set
            {
                var oldValue = _lineTypeHoverUnderlineColor;
                _lineTypeHoverUnderlineColor = value;

                if (oldValue != _lineTypeHoverUnderlineColor)
                    OnPropertyChanged(LineTypeHoverUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus underline brush of the line style, compared by reference like the other brushes.
        /// </summary>
        public Brush LineTypeFocusUnderlineColor
        {
            get
            {
                return _lineTypeFocusUnderlineColor;
            }
            set
            {
                var oldValue = _lineTypeFocusUnderlineColor;
                _lineTypeFocusUnderlineColor = value;

                if (oldValue != _lineTypeFocusUnderlineColor)
                    OnPropertyChanged(LineTypeFocusUnderlineColorPropertyName, oldValue, value);
            }   
        }
        /// <summary>
        /// Resting underline opacity of the line style. No clamp to the 0 to 1 range is applied, so
        /// a value such as 1.5 is stored and passed on unchanged.
        /// </summary>
        public double LineTypeUnderlineOpacity
        {
            get
            {
                return _lineTypeUnderlineOpacity;
            }
            set
            {
                var oldValue = _lineTypeUnderlineOpacity;
                _lineTypeUnderlineOpacity = value;

                if (oldValue != _lineTypeUnderlineOpacity)
                    OnPropertyChanged(LineTypeUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline opacity of the line style, held apart from the resting and focus
        /// opacities.
        /// </summary>
        public double LineTypeHoverUnderlineOpacity
        {
            get
            {
                return _lineTypeHoverUnderlineOpacity;
            }
            set
            {
                var oldValue = _lineTypeHoverUnderlineOpacity;
                _lineTypeHoverUnderlineOpacity = value;

                // Going from 0.6 to 0.8 raises one change carrying 0.6 and 0.8. Setting 0.8 again
                // raises nothing.
                if (oldValue != _lineTypeHoverUnderlineOpacity)
                    OnPropertyChanged(LineTypeHoverUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus underline opacity of the line style.
        /// </summary>
        public double LineTypeFocusUnderlineOpacity
        {
            get
            {
                return _lineTypeFocusUnderlineOpacity;
            }
            set
            {
                var oldValue = _lineTypeFocusUnderlineOpacity;
                _lineTypeFocusUnderlineOpacity = value;

                if (oldValue != _lineTypeFocusUnderlineOpacity)
                    OnPropertyChanged(LineTypeFocusUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple opacity of the line style while focused. It is separate from
        /// LineTypeUnderlineRippleOpacity below, so each state can hold its own value.
        /// </summary>
        public double LineTypeFocusUnderlineRippleOpacity
        {
            get
            {
                return _lineTypeFocusUnderlineRippleOpacity;
            }
            set
            {
                var oldValue = _lineTypeFocusUnderlineRippleOpacity;
                _lineTypeFocusUnderlineRippleOpacity = value;

                if (oldValue != _lineTypeFocusUnderlineRippleOpacity)
                    OnPropertyChanged(LineTypeFocusUnderlineRippleOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Unfocused ripple opacity of the line style.
        /// </summary>
        public double LineTypeUnderlineRippleOpacity
        {
            get
            {
                return _lineTypeUnderlineRippleOpacity;
            }
            set
            {
                var oldValue = _lineTypeUnderlineRippleOpacity;
                _lineTypeUnderlineRippleOpacity = value;

                if (oldValue != _lineTypeUnderlineRippleOpacity)
                    OnPropertyChanged(LineTypeUnderlineRippleOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Background brush of the line style. It is independent of the shared BackgroundColor, and
        /// setting one never raises a change for the other.
        /// </summary>
        public Brush LineTypeBackgroundColor
        {
            get
            {
                return _lineTypeBackgroundColor;
            }
            set
            {
                var oldValue = _lineTypeBackgroundColor;
                _lineTypeBackgroundColor = value;

                if (oldValue != _lineTypeBackgroundColor)
                    OnPropertyChanged(LineTypeBackgroundColorPropertyName, oldValue, value);
            }
        }

        /// <summary>
        /// The box style set starts here and mirrors the line style name for name. Each value has
        /// its own field and name constant, so a box change never notifies a line property.
        /// </summary>
        public double BoxTypeBorderWidth
        {
            get
            {
                return _boxTypeBorderWidth;
            }
            set
            {
                var oldValue = _boxTypeBorderWidth;
                _boxTypeBorderWidth = value;

                // Box widths follow the same numeric rule. For example, 1 to 1.0 raises nothing,
                // because both are the same double.
                if (oldValue != _boxTypeBorderWidth)
                    OnPropertyChanged(BoxTypeBorderWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Box style border width while focused, kept apart from BoxTypeBorderWidth.
        /// </summary>
        public double BoxTypeFocusBorderWidth
        {
            get
            {
                return _boxTypeFocusBorderWidth;
            }
            set
            {
                var oldValue = _boxTypeFocusBorderWidth;
                _boxTypeFocusBorderWidth = value;

                if (oldValue != _boxTypeFocusBorderWidth)
                    OnPropertyChanged(BoxTypeFocusBorderWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus border brush of the box style. It holds the caller's instance rather than a copy.
        /// </summary>
        public Brush BoxTypeFocusBorderColor
        {
            get
            {
                return _boxTypeFocusBorderColor;
            }
            set
            {
                var oldValue = _boxTypeFocusBorderColor;
                _boxTypeFocusBorderColor = value;

                if (oldValue != _boxTypeFocusBorderColor)
                    OnPropertyChanged(BoxTypeFocusBorderColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting border brush of the box style.
        /// </summary>
        public Brush BoxTypeBorderColor
        {
            get
            {
                return _boxTypeBorderColor;
            }
            set
            {
                var oldValue = _boxTypeBorderColor;
                _boxTypeBorderColor = value;

                if (oldValue != _boxTypeBorderColor)
                    OnPropertyChanged(BoxTypeBorderColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Corner rounding of the box style. A change raises only when at least one of the four
        /// corners differs.
        /// </summary>
        public CornerRadius BoxTypeCornerRadius
        {
            get
            {
                return _boxTypeCornerRadius;
            }
            set
            {
                var oldValue = _boxTypeCornerRadius;
                _boxTypeCornerRadius = value;

                if (oldValue != _boxTypeCornerRadius)
                    OnPropertyChanged(BoxTypeCornerRadiusPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Inner padding of the box style, compared side by side like the line style padding.
        /// </summary>
        public Thickness BoxTypeContentPadding
        {
            get
            {
                return _boxTypeContentPadding;
            }
            set
            {
                var oldValue = _boxTypeContentPadding;
                _boxTypeContentPadding = value;

                // Setting new Thickness(4) over new Thickness(4, 4, 4, 4) raises nothing, because
                // the four sides match.
                if (oldValue != _boxTypeContentPadding)
                    OnPropertyChanged(BoxTypeContentPaddingPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline width of the box style.
        /// </summary>
        public double BoxTypeUnderlineWidth
        {
            get
            {
                return _boxTypeUnderlineWidth;
            }
            set
            {
                var oldValue = _boxTypeUnderlineWidth;
                _boxTypeUnderlineWidth = value;

                if (oldValue != _boxTypeUnderlineWidth)
                    OnPropertyChanged(BoxTypeUnderlineWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple underline width of the box style.
        /// </summary>
        public double BoxTypeUnderlineRippleWidth
        {
            get
            {
                return _boxTypeUnderlineRippleWidth;
            }
            set
            {
                var oldValue = _boxTypeUnderlineRippleWidth;
                _boxTypeUnderlineRippleWidth = value;

                if (oldValue != _boxTypeUnderlineRippleWidth)
                    OnPropertyChanged(BoxTypeUnderlineRippleWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline width of the box style.
        /// </summary>
        public double BoxTypeHoverUnderlineWidth
        {
            get
            {
                return _boxTypeHoverUnderlineWidth;
            }
            set
            {
                var oldValue = _boxTypeHoverUnderlineWidth;
                _boxTypeHoverUnderlineWidth = value;

                if (oldValue != _boxTypeHoverUnderlineWidth)
                    OnPropertyChanged(BoxTypeHoverUnderlineWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline brush of the box style.
        /// </summary>
        public Brush BoxTypeUnderlineColor
        {
            get
            {
                return _boxTypeUnderlineColor;
            }
            set
            {
                var oldValue = _boxTypeUnderlineColor;
                _boxTypeUnderlineColor = value;

                if (oldValue != _boxTypeUnderlineColor)
                    OnPropertyChanged(BoxTypeUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple underline brush of the box style.
        /// </summary>
        public Brush BoxTypeUnderlineRippleColor
        {
            get
            {
                return _boxTypeUnderlineRippleColor;
            }
            set
            {
                var oldValue = _boxTypeUnderlineRippleColor;
                _boxTypeUnderlineRippleColor = value;

                if (oldValue != _boxTypeUnderlineRippleColor)
                    OnPropertyChanged(BoxTypeUnderlineRippleColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline brush of the box style.
        /// </summary>
        public Brush BoxTypeHoverUnderlineColor
        {
            get
            {
                return _boxTypeHoverUnderlineColor;
            }
            set
            {
                var oldValue = _boxTypeHoverUnderlineColor;
                _boxTypeHoverUnderlineColor = value;

                if (oldValue != _boxTypeHoverUnderlineColor)
                    OnPropertyChanged(BoxTypeHoverUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus underline brush of the box style.
        /// </summary>
        public Brush BoxTypeFocusUnderlineColor
        {
            get
            {
                return _boxTypeFocusUnderlineColor;
            }
            set
            {
                var oldValue = _boxTypeFocusUnderlineColor;
                _boxTypeFocusUnderlineColor = value;

                if (oldValue != _boxTypeFocusUnderlineColor)
                    OnPropertyChanged(BoxTypeFocusUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline opacity of the box style. It is stored unclamped, like every opacity
        /// here.
        /// </summary>
        public double BoxTypeUnderlineOpacity
        {
            get
            {
                return _boxTypeUnderlineOpacity;
            }
            set
            {
                var oldValue = _boxTypeUnderlineOpacity;
                _boxTypeUnderlineOpacity = value;

                if (oldValue != _boxTypeUnderlineOpacity)
                    OnPropertyChanged(BoxTypeUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline opacity of the box style.
        /// </summary>
        public double BoxTypeHoverUnderlineOpacity
        {
            get
            {
                return _boxTypeHoverUnderlineOpacity;
            }
            set
            {
                var oldValue = _boxTypeHoverUnderlineOpacity;
                _boxTypeHoverUnderlineOpacity = value;

                if (oldValue != _boxTypeHoverUnderlineOpacity)
                    OnPropertyChanged(BoxTypeHoverUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus underline opacity of the box style.
        /// </summary>
        public double BoxTypeFocusUnderlineOpacity
        {
            get
            {
                return _boxTypeFocusUnderlineOpacity;
            }
            set
            {
                var oldValue = _boxTypeFocusUnderlineOpacity;
                _boxTypeFocusUnderlineOpacity = value;

                if (oldValue != _boxTypeFocusUnderlineOpacity)
                    OnPropertyChanged(BoxTypeFocusUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple opacity of the box style while focused.
        /// </summary>
        public double BoxTypeFocusUnderlineRippleOpacity
        {
            get
            {
                return _boxTypeFocusUnderlineRippleOpacity;
            }
            set
            {
                var oldValue = _boxTypeFocusUnderlineRippleOpacity;
                _boxTypeFocusUnderlineRippleOpacity = value;

                if (oldValue != _boxTypeFocusUnderlineRippleOpacity)
                    OnPropertyChanged(BoxTypeFocusUnderlineRippleOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Unfocused ripple opacity of the box style.
        /// </summary>
        public double BoxTypeUnderlineRippleOpacity
        {
            get
            {
                return _boxTypeUnderlineRippleOpacity;
            }
            set
            {
                var oldValue = _boxTypeUnderlineRippleOpacity;
                _boxTypeUnderlineRippleOpacity = value;

                if (oldValue != _boxTypeUnderlineRippleOpacity)
                    OnPropertyChanged(BoxTypeUnderlineRippleOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Background brush of the box style.
        /// </summary>
        public Brush BoxTypeBackgroundColor
        {
            get
            {
                return _boxTypeBackgroundColor;
            }
            set
            {
                var oldValue = _boxTypeBackgroundColor;
                _boxTypeBackgroundColor = value;

                if (oldValue != _boxTypeBackgroundColor)
                    OnPropertyChanged(BoxTypeBackgroundColorPropertyName, oldValue, value);
            }
        }


        /// <summary>
        /// The border style set begins here and repeats the same members with BorderType names,
        /// fields and name constants.
        /// </summary>
        public double BorderTypeBorderWidth
        {
            get
            {
                return _borderTypeBorderWidth;
            }
            set
            {
                var oldValue = _borderTypeBorderWidth;
                _borderTypeBorderWidth = value;

                // Setting NaN here twice in a row raises two changes, since NaN != NaN is true on
                // every comparison.
                if (oldValue != _borderTypeBorderWidth)
                    OnPropertyChanged(BorderTypeBorderWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Border style border width while focused.
        /// </summary>
        public double BorderTypeFocusBorderWidth
        {
            get
            {
                return _borderTypeFocusBorderWidth;
            }
            set
            {
                var oldValue = _borderTypeFocusBorderWidth;
                _borderTypeFocusBorderWidth = value;

                if (oldValue != _borderTypeFocusBorderWidth)
                    OnPropertyChanged(BorderTypeFocusBorderWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus border brush of the border style.
        /// </summary>
        public Brush BorderTypeFocusBorderColor
        {
            get
            {
                return _borderTypeFocusBorderColor;
            }
            set
            {
                var oldValue = _borderTypeFocusBorderColor;
                _borderTypeFocusBorderColor = value;

                if (oldValue != _borderTypeFocusBorderColor)
                    OnPropertyChanged(BorderTypeFocusBorderColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting border brush of the border style.
        /// </summary>
        public Brush BorderTypeBorderColor
        {
            get
            {
                return _borderTypeBorderColor;
            }
            set
            {
                var oldValue = _borderTypeBorderColor;
                _borderTypeBorderColor = value;

                if (oldValue != _borderTypeBorderColor)
                    OnPropertyChanged(BorderTypeBorderColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Corner rounding of the border style, compared corner by corner.
        /// </summary>
        public CornerRadius BorderTypeCornerRadius
        {
            get
            {
                return _borderTypeCornerRadius;
            }
            set
            {
                var oldValue = _borderTypeCornerRadius;
                _borderTypeCornerRadius = value;

                if (oldValue != _borderTypeCornerRadius)
                    OnPropertyChanged(BorderTypeCornerRadiusPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Inner padding of the border style.
        /// </summary>
        public Thickness BorderTypeContentPadding
        {
            get
            {
                return _borderTypeContentPadding;
            }
            set
            {
                var oldValue = _borderTypeContentPadding;
                _borderTypeContentPadding = value;

                if (oldValue != _borderTypeContentPadding)
                    OnPropertyChanged(BorderTypeContentPaddingPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline width of the border style.
        /// </summary>
        public double BorderTypeUnderlineWidth
        {
            get
            {
                return _borderTypeUnderlineWidth;
            }
            set
            {
                var oldValue = _borderTypeUnderlineWidth;
                _borderTypeUnderlineWidth = value;

                if (oldValue != _borderTypeUnderlineWidth)
                    OnPropertyChanged(BorderTypeUnderlineWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple underline width of the border style.
        /// </summary>
        public double BorderTypeUnderlineRippleWidth
        {
            get
            {
                return _borderTypeUnderlineRippleWidth;
            }
            set
            {
                var oldValue = _borderTypeUnderlineRippleWidth;
                _borderTypeUnderlineRippleWidth = value;

                if (oldValue != _borderTypeUnderlineRippleWidth)
                    OnPropertyChanged(BorderTypeUnderlineRippleWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline width of the border style.
        /// </summary>
        public double BorderTypeHoverUnderlineWidth
        {
            get
            {
                return _borderTypeHoverUnderlineWidth;
            }
            set
            {
                var oldValue = _borderTypeHoverUnderlineWidth;
                _borderTypeHoverUnderlineWidth = value;

                if (oldValue != _borderTypeHoverUnderlineWidth)
                    OnPropertyChanged(BorderTypeHoverUnderlineWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline brush of the border style.
        /// </summary>
        public Brush BorderTypeUnderlineColor
        {
            get
            {
                return _borderTypeUnderlineColor;
            }
            set
            {
                var oldValue = _borderTypeUnderlineColor;
                _borderTypeUnderlineColor = value;

                if (oldValue != _borderTypeUnderlineColor)
                    OnPropertyChanged(BorderTypeUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple underline brush of the border style.
        /// </summary>
        public Brush BorderTypeUnderlineRippleColor
        {
            get
            {
                return _borderTypeUnderlineRippleColor;
            }
            set
            {
                var oldValue = _borderTypeUnderlineRippleColor;
                _borderTypeUnderlineRippleColor = value;

                if (oldValue != _borderTypeUnderlineRippleColor)
                    OnPropertyChanged(BorderTypeUnderlineRippleColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline brush of the border style.
        /// </summary>
        public Brush BorderTypeHoverUnderlineColor
        {
            get
            {
                return _borderTypeHoverUnderlineColor;
            }
            set
            {
                var oldValue = _borderTypeHoverUnderlineColor;
                _borderTypeHoverUnderlineColor = value;

                if (oldValue != _borderTypeHoverUnderlineColor)
                    OnPropertyChanged(BorderTypeHoverUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus underline brush of the border style.
        /// </summary>
        public Brush BorderTypeFocusUnderlineColor
        {
            get
            {
                return _borderTypeFocusUnderlineColor;
            }
            set
            {
                var oldValue = _borderTypeFocusUnderlineColor;
                _borderTypeFocusUnderlineColor = value;

                if (oldValue != _borderTypeFocusUnderlineColor)
                    OnPropertyChanged(BorderTypeFocusUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline opacity of the border style.
        /// </summary>
        public double BorderTypeUnderlineOpacity
        {
            get
            {
                return _borderTypeUnderlineOpacity;
            }
            set
            {
                var oldValue = _borderTypeUnderlineOpacity;
                _borderTypeUnderlineOpacity = value;

                if (oldValue != _borderTypeUnderlineOpacity)
                    OnPropertyChanged(BorderTypeUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline opacity of the border style.
        /// </summary>
        public double BorderTypeHoverUnderlineOpacity
        {
            get
            {
                return _borderTypeHoverUnderlineOpacity;
            }
            set
            {
                var oldValue = _borderTypeHoverUnderlineOpacity;
                _borderTypeHoverUnderlineOpacity = value;

                if (oldValue != _borderTypeHoverUnderlineOpacity)
                    OnPropertyChanged(BorderTypeHoverUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus underline opacity of the border style.
        /// </summary>
        public double BorderTypeFocusUnderlineOpacity
        {
            get
            {
                return _borderTypeFocusUnderlineOpacity;
            }
            set
            {
                var oldValue = _borderTypeFocusUnderlineOpacity;
                _borderTypeFocusUnderlineOpacity = value;

                if (oldValue != _borderTypeFocusUnderlineOpacity)
                    OnPropertyChanged(BorderTypeFocusUnderlineOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple opacity of the border style while focused.
        /// </summary>
        public double BorderTypeFocusUnderlineRippleOpacity
        {
            get
            {
                return _borderTypeFocusUnderlineRippleOpacity;
            }
            set
            {
                var oldValue = _borderTypeFocusUnderlineRippleOpacity;
                _borderTypeFocusUnderlineRippleOpacity = value;

                if (oldValue != _borderTypeFocusUnderlineRippleOpacity)
                    OnPropertyChanged(BorderTypeFocusUnderlineRippleOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Unfocused ripple opacity of the border style.
        /// </summary>
        public double BorderTypeUnderlineRippleOpacity
        {
            get
            {
                return _borderTypeUnderlineRippleOpacity;
            }
            set
            {
                var oldValue = _borderTypeUnderlineRippleOpacity;
                _borderTypeUnderlineRippleOpacity = value;

                if (oldValue != _borderTypeUnderlineRippleOpacity)
                    OnPropertyChanged(BorderTypeUnderlineRippleOpacityPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Background brush of the border style.
        /// </summary>
        public Brush BorderTypeBackgroundColor
        {
            get
            {
                return _borderTypeBackgroundColor;
            }
            set
            {
                var oldValue = _borderTypeBackgroundColor;
                _borderTypeBackgroundColor = value;

                if (oldValue != _borderTypeBackgroundColor)
                    OnPropertyChanged(BorderTypeBackgroundColorPropertyName, oldValue, value);
            }
        }

        /// <summary>
        /// The search style set begins here and follows the same pattern, with SearchType names,
        /// fields and name constants.
        /// </summary>
        public double SearchTypeBorderWidth
        {
            get
            {
                return _searchTypeBorderWidth;
            }
            set
            {
                var oldValue = _searchTypeBorderWidth;
                _searchTypeBorderWidth = value;

                if (oldValue != _searchTypeBorderWidth)
                    OnPropertyChanged(SearchTypeBorderWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Search style border width while focused.
        /// </summary>
        public double SearchTypeFocusBorderWidth
        {
            get
            {
                return _searchTypeFocusBorderWidth;
            }
            set
            {
                var oldValue = _searchTypeFocusBorderWidth;
                _searchTypeFocusBorderWidth = value;

                if (oldValue != _searchTypeFocusBorderWidth)
                    OnPropertyChanged(SearchTypeFocusBorderWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus border brush of the search style.
        /// </summary>
        public Brush SearchTypeFocusBorderColor
        {
            get
            {
                return _searchTypeFocusBorderColor;
            }
            set
            {
                var oldValue = _searchTypeFocusBorderColor;
                _searchTypeFocusBorderColor = value;

                if (oldValue != _searchTypeFocusBorderColor)
                    OnPropertyChanged(SearchTypeFocusBorderColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting border brush of the search style.
        /// </summary>
        public Brush SearchTypeBorderColor
        {
            get
            {
                return _searchTypeBorderColor;
            }
            set
            {
                var oldValue = _searchTypeBorderColor;
                _searchTypeBorderColor = value;

                if (oldValue != _searchTypeBorderColor)
                    OnPropertyChanged(SearchTypeBorderColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Corner rounding of the search style.
        /// </summary>
        public CornerRadius SearchTypeCornerRadius
        {
            get
            {
                return _searchTypeCornerRadius;
            }
            set
            {
                var oldValue = _searchTypeCornerRadius;
                _searchTypeCornerRadius = value;

                if (oldValue != _searchTypeCornerRadius)
                    OnPropertyChanged(SearchTypeCornerRadiusPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Inner padding of the search style.
        /// </summary>
        public Thickness SearchTypeContentPadding
        {
            get
            {
                return _searchTypeContentPadding;
            }
            set
            {
                var oldValue = _searchTypeContentPadding;
                _searchTypeContentPadding = value;

                if (oldValue != _searchTypeContentPadding)
                    OnPropertyChanged(SearchTypeContentPaddingPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline width of the search style.
        /// </summary>
        public double SearchTypeUnderlineWidth
        {
            get
            {
                return _searchTypeUnderlineWidth;
            }
            set
            {
                var oldValue = _searchTypeUnderlineWidth;
                _searchTypeUnderlineWidth = value;

                if (oldValue != _searchTypeUnderlineWidth)
                    OnPropertyChanged(SearchTypeUnderlineWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple underline width of the search style.
        /// </summary>
        public double SearchTypeUnderlineRippleWidth
        {
            get
            {
                return _searchTypeUnderlineRippleWidth;
            }
            set
            {
                var oldValue = _searchTypeUnderlineRippleWidth;
                _searchTypeUnderlineRippleWidth = value;

                if (oldValue != _searchTypeUnderlineRippleWidth)
                    OnPropertyChanged(SearchTypeUnderlineRippleWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline width of the search style.
        /// </summary>
        public double SearchTypeHoverUnderlineWidth
        {
            get
            {
                return _searchTypeHoverUnderlineWidth;
            }
            set
            {
                var oldValue = _searchTypeHoverUnderlineWidth;
                _searchTypeHoverUnderlineWidth = value;

                if (oldValue != _searchTypeHoverUnderlineWidth)
                    OnPropertyChanged(SearchTypeHoverUnderlineWidthPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline brush of the search style.
        /// </summary>
        public Brush SearchTypeUnderlineColor
        {
            get
            {
                return _searchTypeUnderlineColor;
            }
            set
            {
                var oldValue = _searchTypeUnderlineColor;
                _searchTypeUnderlineColor = value;

                if (oldValue != _searchTypeUnderlineColor)
                    OnPropertyChanged(SearchTypeUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Ripple underline brush of the search style.
        /// </summary>
        public Brush SearchTypeUnderlineRippleColor
        {
            get
            {
                return _searchTypeUnderlineRippleColor;
            }
            set
            {
                var oldValue = _searchTypeUnderlineRippleColor;
                _searchTypeUnderlineRippleColor = value;

                if (oldValue != _searchTypeUnderlineRippleColor)
                    OnPropertyChanged(SearchTypeUnderlineRippleColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Hover underline brush of the search style.
        /// </summary>
        public Brush SearchTypeHoverUnderlineColor
        {
            get
            {
                return _searchTypeHoverUnderlineColor;
            }
            set
            {
                var oldValue = _searchTypeHoverUnderlineColor;
                _searchTypeHoverUnderlineColor = value;

                if (oldValue != _searchTypeHoverUnderlineColor)
                    OnPropertyChanged(SearchTypeHoverUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Focus underline brush of the search style.
        /// </summary>
        public Brush SearchTypeFocusUnderlineColor
        {
            get
            {
                return _searchTypeFocusUnderlineColor;
            }
            set
            {
                var oldValue = _searchTypeFocusUnderlineColor;
                _searchTypeFocusUnderlineColor = value;

                if (oldValue != _searchTypeFocusUnderlineColor)
                    OnPropertyChanged(SearchTypeFocusUnderlineColorPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Resting underline opacity of the search style. As with the other opacities, the value is
        /// stored without a range check and reported only when it differs from the previous one.
        /// </summary>
        public double SearchTypeUnderlineOpacity
        {
            get
            {
                return _searchTypeUnderlineOpacity;
            }
            set
            {
                var oldValue = _searchTypeUnderlineOpacity;
                _searchTypeUnderlineOpacity = value;

                if (oldValue != _searchTypeUnderlineOpacity)
                    OnPropertyChanged(SearchTypeUnderlineOpacityPropertyName, oldValue, value);
            }
        }
    }
}
