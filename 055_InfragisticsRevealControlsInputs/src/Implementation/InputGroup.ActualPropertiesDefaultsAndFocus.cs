/*
 * The InputGroup keeps two layers of style values: properties a caller sets (BorderWidth,
 * UnderlineColor and the like) and Actual properties that carry the effective values. It also
 * keeps per-display-type defaults, which UpdateDefaults reads from a theme for the Line, Box,
 * Border and Search layouts. Each setter here stores the new value and raises OnPropertyChanged
 * with the old and new values, but only when the two compare unequal with !=. OnGotFocus and
 * VerifyExpanded decide ActualIsExpanded. OnActualIsExpandedChanged and OnIsFocusedChanged first
 * call EnsureAnimations, then shift labels, show inputs, or run the underline, border and ripple
 * animations forward or backward through PlayInDirection.
 */
namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    using Infragistics.Reveal.Controls.Theming.Implementation;
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Threading.Tasks;
    using System.Windows;
    using System.Windows.Media;

    internal partial class InputGroup :
    
        IWidgetInternalObject,

        INotifyPropertyChanged
    {
        
        /// <summary>
        /// Effective border brush; the private setter means only code inside InputGroup can change
        /// it. The old value is captured before the field is overwritten so the change event can
        /// report both values. For a brush type without an overloaded equality operator, != is a
        /// reference test. So assigning the same instance raises nothing, while a new brush object
        /// of the same colour still raises a notification.
        /// </summary>
        public Brush ActualBorderColor { get => (Brush)_actualBorderColor; private set   { var value2 = (Brush)_actualBorderColor; _actualBorderColor   = (Brush)value; if (value2 != _actualBorderColor)  {  OnPropertyChanged(ActualBorderColorPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Effective border brush for the focused state, held apart from ActualBorderColor; it uses
        /// the same store-then-compare steps and is writable only from inside the class.
        /// </summary>
        public Brush ActualFocusBorderColor { get => (Brush)_actualFocusBorderColor; private set   { var value2 = (Brush)_actualFocusBorderColor; _actualFocusBorderColor   = (Brush)value; if (value2 != _actualFocusBorderColor)  {  OnPropertyChanged(ActualFocusBorderColorPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Effective border thickness. For double, != compares values, so writing 1.0 over 1.0
        /// raises nothing. NaN never equals itself, so every assignment of NaN raises a
        /// notification.
        /// </summary>
        public double ActualBorderWidth { get => (double)_actualBorderWidth; private set   { var value2 = (double)_actualBorderWidth; _actualBorderWidth   = (double)value; if (value2 != _actualBorderWidth)  {  OnPropertyChanged(ActualBorderWidthPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Focused counterpart of ActualBorderWidth, again with a private setter and the same NaN
        /// behaviour.
        /// </summary>
        public double ActualFocusBorderWidth { get => (double)_actualFocusBorderWidth; private set   { var value2 = (double)_actualFocusBorderWidth; _actualFocusBorderWidth   = (double)value; if (value2 != _actualFocusBorderWidth)  {  OnPropertyChanged(ActualFocusBorderWidthPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// From here on the Actual setters are internal, so other types in the same assembly may
        /// write the effective values directly. CornerRadius is a struct whose equality compares
        /// its four corners, so only a real change in some corner notifies.
        /// </summary>
        public CornerRadius ActualCornerRadius { get => (CornerRadius)_actualCornerRadius; internal set   { var value2 = (CornerRadius)_actualCornerRadius; _actualCornerRadius   = (CornerRadius)value; if (value2 != _actualCornerRadius)  {  OnPropertyChanged(ActualCornerRadiusPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Thickness is compared side by side as well, so replacing a padding of 4,4,4,4 with a
        /// fresh 4,4,4,4 raises no event.
        /// </summary>
        public Thickness ActualContentPadding { get => (Thickness)_actualContentPadding; internal set   { var value2 = (Thickness)_actualContentPadding; _actualContentPadding   = (Thickness)value; if (value2 != _actualContentPadding)  {  OnPropertyChanged(ActualContentPaddingPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Effective underline thickness for the resting state. The ripple and hover widths below
        /// live in their own fields, so changing one leaves the others untouched.
        /// </summary>
        public double ActualUnderlineWidth { get => (double)_actualUnderlineWidth; internal set   { var value2 = (double)_actualUnderlineWidth; _actualUnderlineWidth   = (double)value; if (value2 != _actualUnderlineWidth)  {  OnPropertyChanged(ActualUnderlineWidthPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Effective ripple width along the underline; internal setter, compared by value.
        /// </summary>
        public double ActualUnderlineRippleWidth { get => (double)_actualUnderlineRippleWidth; internal set   { var value2 = (double)_actualUnderlineRippleWidth; _actualUnderlineRippleWidth   = (double)value; if (value2 != _actualUnderlineRippleWidth)  {  OnPropertyChanged(ActualUnderlineRippleWidthPropertyName,   value2, value);  } }

        }
        

        
        public double ActualHoverUnderlineWidth { get => (double)_actualHoverUnderlineWidth; internal set   { var value2 = (double)_actualHoverUnderlineWidth; _actualHoverUnderlineWidth   = (double)value; if (value2 != _actualHoverUnderlineWidth)  {  OnPropertyChanged(ActualHoverUnderlineWidthPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Effective resting underline brush; like every Brush property here, it is compared with
        /// != rather than by colour.
        /// </summary>
        public Brush ActualUnderlineColor { get => (Brush)_actualUnderlineColor; internal set   { var value2 = (Brush)_actualUnderlineColor; _actualUnderlineColor   = (Brush)value; if (value2 != _actualUnderlineColor)  {  OnPropertyChanged(ActualUnderlineColorPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Ripple brush, kept separate from the underline brush so the two can differ per theme.
        /// </summary>
        public Brush ActualUnderlineRippleColor { get => (Brush)_actualUnderlineRippleColor; internal set   { var value2 = (Brush)_actualUnderlineRippleColor; _actualUnderlineRippleColor   = (Brush)value; if (value2 != _actualUnderlineRippleColor)  {  OnPropertyChanged(ActualUnderlineRippleColorPropertyName,   value2, value);  } }

        }
        

        
        public Brush ActualHoverUnderlineColor { get => (Brush)_actualHoverUnderlineColor; internal set   { var value2 = (Brush)_actualHoverUnderlineColor; _actualHoverUnderlineColor   = (Brush)value; if (value2 != _actualHoverUnderlineColor)  {  OnPropertyChanged(ActualHoverUnderlineColorPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Focused underline brush, stored independently of ActualFocusBorderColor even when a
        /// theme supplies the same brush for both.
        /// </summary>
        public Brush ActualFocusUnderlineColor { get => (Brush)_actualFocusUnderlineColor; internal set   { var value2 = (Brush)_actualFocusUnderlineColor; _actualFocusUnderlineColor   = (Brush)value; if (value2 != _actualFocusUnderlineColor)  {  OnPropertyChanged(ActualFocusUnderlineColorPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Unlike its neighbours, this Actual setter is public, so any caller can overwrite the
        /// effective resting underline opacity. The notification still goes out under
        /// ActualUnderlineOpacityPropertyName.
        /// </summary>
        public double ActualUnderlineOpacity { get => (double)_actualUnderlineOpacity; set  { var value2 =  (double)_actualUnderlineOpacity; _actualUnderlineOpacity =  (double)value; if (value2 != _actualUnderlineOpacity) { OnPropertyChanged(ActualUnderlineOpacityPropertyName,  value2, value); }} }


        
        public double ActualHoverUnderlineOpacity { get => (double)_actualHoverUnderlineOpacity; internal set   { var value2 = (double)_actualHoverUnderlineOpacity; _actualHoverUnderlineOpacity   = (double)value; if (value2 != _actualHoverUnderlineOpacity)  {  OnPropertyChanged(ActualHoverUnderlineOpacityPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Effective opacity of the underline while focused; the focused ripple opacity below is
        /// tracked in a separate field.
        /// </summary>
        public double ActualFocusUnderlineOpacity { get => (double)_actualFocusUnderlineOpacity; internal set   { var value2 = (double)_actualFocusUnderlineOpacity; _actualFocusUnderlineOpacity   = (double)value; if (value2 != _actualFocusUnderlineOpacity)  {  OnPropertyChanged(ActualFocusUnderlineOpacityPropertyName,   value2, value);  } }

        }
        

        
        public double ActualFocusUnderlineRippleOpacity { get => (double)_actualFocusUnderlineRippleOpacity; internal set   { var value2 = (double)_actualFocusUnderlineRippleOpacity; _actualFocusUnderlineRippleOpacity   = (double)value; if (value2 != _actualFocusUnderlineRippleOpacity)  {  OnPropertyChanged(ActualFocusUnderlineRippleOpacityPropertyName,   value2, value);  } }

        }
        

        
        public double ActualUnderlineRippleOpacity { get => (double)_actualUnderlineRippleOpacity; internal set   { var value2 = (double)_actualUnderlineRippleOpacity; _actualUnderlineRippleOpacity   = (double)value; if (value2 != _actualUnderlineRippleOpacity)  {  OnPropertyChanged(ActualUnderlineRippleOpacityPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Effective background brush. UpdateDefaults fills per-type defaults from the literal
        /// theme key "BackgroundColor", but it does not assign this property itself.
        /// </summary>
        public Brush ActualBackgroundColor { get => (Brush)_actualBackgroundColor; internal set   { var value2 = (Brush)_actualBackgroundColor; _actualBackgroundColor   = (Brush)value; if (value2 != _actualBackgroundColor)  {  OnPropertyChanged(ActualBackgroundColorPropertyName,   value2, value);  } }

        }
        

        
        /// <summary>
        /// Caller-set border width. Its name is also a theme key, because UpdateDefaults passes
        /// nameof(BorderWidth) to Resolver; renaming this property changes which theme entry is
        /// read for every display type. These caller-set properties notify under nameof, while the
        /// Actual ones use ...PropertyName members.
        /// </summary>
        public double BorderWidth { get => (double)_borderWidth; set  { var value2 =  (double)_borderWidth; _borderWidth =  (double)value; if (value2 != _borderWidth) { OnPropertyChanged(nameof(BorderWidth),  value2, value); }} }


        
        /// <summary>
        /// Caller-set focused border width; its name is likewise the key for the four
        /// FocusBorderWidth defaults.
        /// </summary>
        public double FocusBorderWidth { get => (double)_focusBorderWidth; set  { var value2 =  (double)_focusBorderWidth; _focusBorderWidth =  (double)value; if (value2 != _focusBorderWidth) { OnPropertyChanged(nameof(FocusBorderWidth),  value2, value); }} }


        
        /// <summary>
        /// Caller-set border brush, checked with != like the Actual brushes, with its name used as
        /// a theme key.
        /// </summary>
        public Brush BorderColor { get => (Brush)_borderColor; set  { var value2 =  (Brush)_borderColor; _borderColor =  (Brush)value; if (value2 != _borderColor) { OnPropertyChanged(nameof(BorderColor),  value2, value); }} }


        
        /// <summary>
        /// Struct-valued like ActualCornerRadius, so only an actual change of a corner raises the
        /// event.
        /// </summary>
        public CornerRadius CornerRadius { get => (CornerRadius)_cornerRadius; set  { var value2 =  (CornerRadius)_cornerRadius; _cornerRadius =  (CornerRadius)value; if (value2 != _cornerRadius) { OnPropertyChanged(nameof(CornerRadius),  value2, value); }} }


        
        /// <summary>
        /// Caller-set padding; Thickness equality is per side, and the name doubles as the
        /// ContentPadding theme key.
        /// </summary>
        public Thickness ContentPadding { get => (Thickness)_contentPadding; set  { var value2 =  (Thickness)_contentPadding; _contentPadding =  (Thickness)value; if (value2 != _contentPadding) { OnPropertyChanged(nameof(ContentPadding),  value2, value); }} }


        
        /// <summary>
        /// The same nameof-as-theme-key link as for BorderWidth holds for this and each underline
        /// property that follows.
        /// </summary>
        public double UnderlineWidth { get => (double)_underlineWidth; set  { var value2 =  (double)_underlineWidth; _underlineWidth =  (double)value; if (value2 != _underlineWidth) { OnPropertyChanged(nameof(UnderlineWidth),  value2, value); }} }


        
        public double UnderlineRippleWidth { get => (double)_underlineRippleWidth; set  { var value2 =  (double)_underlineRippleWidth; _underlineRippleWidth =  (double)value; if (value2 != _underlineRippleWidth) { OnPropertyChanged(nameof(UnderlineRippleWidth),  value2, value); }} }


        
        public double HoverUnderlineWidth { get => (double)_hoverUnderlineWidth; set  { var value2 =  (double)_hoverUnderlineWidth; _hoverUnderlineWidth =  (double)value; if (value2 != _hoverUnderlineWidth) { OnPropertyChanged(nameof(HoverUnderlineWidth),  value2, value); }} }


        
        public Brush UnderlineColor { get => (Brush)_underlineColor; set  { var value2 =  (Brush)_underlineColor; _underlineColor =  (Brush)value; if (value2 != _underlineColor) { OnPropertyChanged(nameof(UnderlineColor),  value2, value); }} }


        
        public Brush UnderlineRippleColor { get => (Brush)_underlineRippleColor; set  { var value2 =  (Brush)_underlineRippleColor; _underlineRippleColor =  (Brush)value; if (value2 != _underlineRippleColor) { OnPropertyChanged(nameof(UnderlineRippleColor),  value2, value); }} }


        
        public Brush HoverUnderlineColor { get => (Brush)_hoverUnderlineColor; set  { var value2 =  (Brush)_hoverUnderlineColor; _hoverUnderlineColor =  (Brush)value; if (value2 != _hoverUnderlineColor) { OnPropertyChanged(nameof(HoverUnderlineColor),  value2, value); }} }


        
        public Brush FocusUnderlineColor { get => (Brush)_focusUnderlineColor; set  { var value2 =  (Brush)_focusUnderlineColor; _focusUnderlineColor =  (Brush)value; if (value2 != _focusUnderlineColor) { OnPropertyChanged(nameof(FocusUnderlineColor),  value2, value); }} }


        
        /// <summary>
        /// Caller-set opacity for the resting underline. No range check is made, so a value outside
        /// 0 to 1 is stored and reported as given.
        /// </summary>
        public double UnderlineOpacity { get => (double)_underlineOpacity; set  { var value2 =  (double)_underlineOpacity; _underlineOpacity =  (double)value; if (value2 != _underlineOpacity) { OnPropertyChanged(nameof(UnderlineOpacity),  value2, value); }} }


        
        public double HoverUnderlineOpacity { get => (double)_hoverUnderlineOpacity; set  { var value2 =  (double)_hoverUnderlineOpacity; _hoverUnderlineOpacity =  (double)value; if (value2 != _hoverUnderlineOpacity) { OnPropertyChanged(nameof(HoverUnderlineOpacity),  value2, value); }} }


        
        public double FocusUnderlineOpacity { get => (double)_focusUnderlineOpacity; set  { var value2 =  (double)_focusUnderlineOpacity; _focusUnderlineOpacity =  (double)value; if (value2 != _focusUnderlineOpacity) { OnPropertyChanged(nameof(FocusUnderlineOpacity),  value2, value); }} }


        
        /// <summary>
        /// Last of the caller-set values; its name is the key for the four
        /// FocusUnderlineRippleOpacity defaults.
        /// </summary>
        public double FocusUnderlineRippleOpacity { get => (double)_focusUnderlineRippleOpacity; set  { var value2 =  (double)_focusUnderlineRippleOpacity; _focusUnderlineRippleOpacity =  (double)value; if (value2 != _focusUnderlineRippleOpacity) { OnPropertyChanged(nameof(FocusUnderlineRippleOpacity),  value2, value); }} }



        /// <summary>
        /// Reads the theme defaults for all four display types, twenty values each, through
        /// Resolver's typed getters for double, CornerRadius, Thickness and Brush. Keys mix nameof
        /// of this class's properties, string literals and the ThemeFocusLabelColor member, so each
        /// must match the name the theme supplies. The method writes only Default... members and
        /// picks none of them as effective. Calling it again with another theme overwrites every
        /// one.
        /// </summary>
        private void UpdateDefaults(BaseControlTheme theme)
        {
            
      // Line layout block. The Box, Border and Search blocks below repeat the same keys in the
      // same order, changing only the display type.
      DefaultLineTypeBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(BorderWidth));

        
      DefaultLineTypeFocusBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(FocusBorderWidth));

        
      DefaultLineTypeCornerRadius = Resolver.GetCornerRadius(theme, InputGroupDisplayType.Line, nameof(CornerRadius));

        
      DefaultLineTypeContentPadding = Resolver.GetThickness(theme, InputGroupDisplayType.Line, nameof(ContentPadding));

        
      DefaultLineTypeBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, nameof(BorderColor));

        
      // This key is a literal string rather than nameof, so the compiler does not check it; the
      // same holds for "UnderlineRippleOpacity" and "BackgroundColor" in every block.
      DefaultLineTypeFocusBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "FocusBorderColor");

        
      // The focus label colour key comes from the ThemeFocusLabelColor member rather than from a
      // property name.
      DefaultLineTypeFocusLabelColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, ThemeFocusLabelColor);

        
      DefaultLineTypeUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(UnderlineWidth));

        
      DefaultLineTypeUnderlineRippleWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(UnderlineRippleWidth));

        
      DefaultLineTypeHoverUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(HoverUnderlineWidth));

        
      DefaultLineTypeUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, nameof(UnderlineColor));

        
      DefaultLineTypeUnderlineRippleColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, nameof(UnderlineRippleColor));

        
      DefaultLineTypeHoverUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, nameof(HoverUnderlineColor));

        
      DefaultLineTypeFocusUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, nameof(FocusUnderlineColor));

        
      DefaultLineTypeUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(UnderlineOpacity));

        
      DefaultLineTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(HoverUnderlineOpacity));

        
      DefaultLineTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(FocusUnderlineOpacity));

        
      DefaultLineTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, nameof(FocusUnderlineRippleOpacity));

        
      DefaultLineTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "UnderlineRippleOpacity");

  // Background default for the Line layout, the last of its twenty values.
  DefaultLineTypeBackgroundColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "BackgroundColor");

      
      // Box layout defaults, with the same twenty keys as the Line block.
      DefaultBoxTypeBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(BorderWidth));

        
      DefaultBoxTypeFocusBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(FocusBorderWidth));

        
      DefaultBoxTypeCornerRadius = Resolver.GetCornerRadius(theme, InputGroupDisplayType.Box, nameof(CornerRadius));

        
      DefaultBoxTypeContentPadding = Resolver.GetThickness(theme, InputGroupDisplayType.Box, nameof(ContentPadding));

        
      DefaultBoxTypeBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, nameof(BorderColor));

        
      DefaultBoxTypeFocusBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "FocusBorderColor");

        
      DefaultBoxTypeFocusLabelColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, ThemeFocusLabelColor);

        
      DefaultBoxTypeUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(UnderlineWidth));

        
      DefaultBoxTypeUnderlineRippleWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(UnderlineRippleWidth));

        
      DefaultBoxTypeHoverUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(HoverUnderlineWidth));

        
      DefaultBoxTypeUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, nameof(UnderlineColor));

        
      DefaultBoxTypeUnderlineRippleColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, nameof(UnderlineRippleColor));

        
      DefaultBoxTypeHoverUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, nameof(HoverUnderlineColor));

        
      DefaultBoxTypeFocusUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, nameof(FocusUnderlineColor));

        
      DefaultBoxTypeUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(UnderlineOpacity));

        
      DefaultBoxTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(HoverUnderlineOpacity));

        
      DefaultBoxTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(FocusUnderlineOpacity));

        
      DefaultBoxTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, nameof(FocusUnderlineRippleOpacity));

        
      DefaultBoxTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "UnderlineRippleOpacity");

  DefaultBoxTypeBackgroundColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "BackgroundColor");

      
      // Border layout defaults, with the same twenty keys.
      DefaultBorderTypeBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(BorderWidth));

        
      DefaultBorderTypeFocusBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(FocusBorderWidth));

        
      DefaultBorderTypeCornerRadius = Resolver.GetCornerRadius(theme, InputGroupDisplayType.Border, nameof(CornerRadius));

        
      DefaultBorderTypeContentPadding = Resolver.GetThickness(theme, InputGroupDisplayType.Border, nameof(ContentPadding));

        
      DefaultBorderTypeBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, nameof(BorderColor));

        
      DefaultBorderTypeFocusBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "FocusBorderColor");

        
      DefaultBorderTypeFocusLabelColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, ThemeFocusLabelColor);

        
      DefaultBorderTypeUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(UnderlineWidth));

        
      DefaultBorderTypeUnderlineRippleWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(UnderlineRippleWidth));

        
      DefaultBorderTypeHoverUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(HoverUnderlineWidth));

        
      DefaultBorderTypeUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, nameof(UnderlineColor));

        
      DefaultBorderTypeUnderlineRippleColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, nameof(UnderlineRippleColor));

        
      DefaultBorderTypeHoverUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, nameof(HoverUnderlineColor));

        
      DefaultBorderTypeFocusUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, nameof(FocusUnderlineColor));

        
      DefaultBorderTypeUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(UnderlineOpacity));

        
      DefaultBorderTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(HoverUnderlineOpacity));

        
      DefaultBorderTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(FocusUnderlineOpacity));

        
      DefaultBorderTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, nameof(FocusUnderlineRippleOpacity));

        
      DefaultBorderTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "UnderlineRippleOpacity");

  DefaultBorderTypeBackgroundColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "BackgroundColor");

      
      // Search layout defaults, the final block.
      DefaultSearchTypeBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(BorderWidth));

        
      DefaultSearchTypeFocusBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(FocusBorderWidth));

        
      DefaultSearchTypeCornerRadius = Resolver.GetCornerRadius(theme, InputGroupDisplayType.Search, nameof(CornerRadius));

        
      DefaultSearchTypeContentPadding = Resolver.GetThickness(theme, InputGroupDisplayType.Search, nameof(ContentPadding));

        
      DefaultSearchTypeBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, nameof(BorderColor));

        
      DefaultSearchTypeFocusBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "FocusBorderColor");

        
      DefaultSearchTypeFocusLabelColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, ThemeFocusLabelColor);

        
      DefaultSearchTypeUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(UnderlineWidth));

        
      DefaultSearchTypeUnderlineRippleWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(UnderlineRippleWidth));

        
      DefaultSearchTypeHoverUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(HoverUnderlineWidth));

        
      DefaultSearchTypeUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, nameof(UnderlineColor));

        
      DefaultSearchTypeUnderlineRippleColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, nameof(UnderlineRippleColor));

        
      DefaultSearchTypeHoverUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, nameof(HoverUnderlineColor));

        
      DefaultSearchTypeFocusUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, nameof(FocusUnderlineColor));

        
      DefaultSearchTypeUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(UnderlineOpacity));

        
      DefaultSearchTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(HoverUnderlineOpacity));

        
      DefaultSearchTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(FocusUnderlineOpacity));

        
      DefaultSearchTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, nameof(FocusUnderlineRippleOpacity));

        
      DefaultSearchTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "UnderlineRippleOpacity");

  DefaultSearchTypeBackgroundColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "BackgroundColor");

  }
        /// <summary>
        /// Reacts to a change of ActualIsExpanded, calling EnsureAnimations before touching labels
        /// or inputs. Labels are shifted when expanded and unshifted when collapsed. The second
        /// argument to both calls is the negation of expandCollapseAnimationsSuspended: true while
        /// those animations are not suspended, false while they are.
        /// </summary>
        internal void OnActualIsExpandedChanged()
        {
            EnsureAnimations();

            if (this.ActualIsExpanded)
            {
                this.ForLabels(l => l.SetIsShifted(true, !this.expandCollapseAnimationsSuspended));
                // Both branches make the same call for inputs, with ShouldInputBeShown read as
                // each input is visited; only the label shift differs between them.
                this.ForInputs(l => l.SetIsShown(this.ShouldInputBeShown, !this.expandCollapseAnimationsSuspended));
            }
            else
            {
                this.ForLabels(l => l.SetIsShifted(false, !this.expandCollapseAnimationsSuspended));
                this.ForInputs(l => l.SetIsShown(this.ShouldInputBeShown, !this.expandCollapseAnimationsSuspended));
            }
        }

        /// <summary>
        /// Reacts to a change of IsFocused. On focus, labels become highlighted and the animations
        /// run forward (+1); on blur, the highlight is cleared and they run backward (-1).
        /// EnsureAnimations must come first, because PlayInDirection uses all three animation
        /// fields without null checks, and a finished continuation may have set them to null.
        /// </summary>
        internal void OnIsFocusedChanged()
        {
            EnsureAnimations();

            if (this.IsFocused)
            {
                const double direction = 1.0;
                this.ForLabels(l => l.IsHighlighted = true);
                this.PlayInDirection(direction);
            }
            else
            {
                const double direction = -1.0;
                this.ForLabels(l => l.IsHighlighted = false);
                this.PlayInDirection(direction);
            }
        }

        /// <summary>
        /// Handles the control receiving focus. When the caller has set IsExpanded
        /// (_hasUserIsExpanded), that value wins even if it is false; otherwise focus always
        /// expands the group. ActualIsExpanded is assigned before IsFocused, and GotFocus is raised
        /// last, so subscribers see the updated state.
        /// </summary>
        internal void OnGotFocus()
        {
            this.ActualIsExpanded = _hasUserIsExpanded ? this.IsExpanded : true;
            this.IsFocused = true;

            // The null check skips raising the event when nobody has subscribed.
            if (this.GotFocus != null)
                this.GotFocus(this, EventArgs.Empty);
        }

        /// <summary>
        /// Recomputes ActualIsExpanded with a fixed priority: an explicit IsExpanded first, then
        /// focus, then whether the input has a value. For example, with no explicit IsExpanded, no
        /// focus and an empty input, the group collapses; once text is entered, the next call
        /// expands it.
        /// </summary>
        internal void VerifyExpanded()
        {
            if (_hasUserIsExpanded)
            {
                this.ActualIsExpanded = this.IsExpanded;
            }
            else if (this.IsFocused)
            {
                this.ActualIsExpanded = true;
            }
            else
            {
                // The conditional yields InputHasValue unchanged.
                this.ActualIsExpanded = InputHasValue ? true : false;
            }
        }

        /// <summary>
        /// Drives the underline, border and ripple animations toward the requested direction. The
        /// sign of _underlineAnimation.PlaybackRate alone decides for all three: if it opposes
        /// direction, each is reversed, otherwise each is played. For example, focus starts them
        /// with a rate above 0, then blur arrives with -1, so changedDirection is true and all
        /// three reverse. A rate of exactly 0 never counts as a change, so Play is used.
        /// </summary>
        private void PlayInDirection(double direction)
        {
            var changedDirection = (direction > 0 && _underlineAnimation.PlaybackRate < 0) ||
                                   (direction < 0 && _underlineAnimation.PlaybackRate > 0);

            // Every continuation is scheduled on the synchronization context current at the call,
            // so its field reads and writes happen on that thread.
            // TaskScheduler.FromCurrentSynchronizationContext throws InvalidOperationException
            // when no context is set, so this method must run on a thread that has one.
            if (changedDirection) {
                // Reverse if the animation is currently moving in the opposite direction
                _underlineAnimation.Reverse();
                // Release the object when reverse is completed
                    _underlineAnimation.Finished.ContinueWith(t => { if (_underlineAnimation != null) _underlineAnimation.CommitStyles(); if (this._underlineAnimationDirty) { this._underlineAnimation = null; this._underlineAnimationDirty = false; } }, TaskScheduler.FromCurrentSynchronizationContext());
    
                // The border animation takes the same reverse-then-continue steps. Its
                // continuation reads _borderAnimation when it runs, not the instance it was
                // attached to, and drops the field only when _borderAnimationDirty is set.
                _borderAnimation.Reverse();
                    _borderAnimation.Finished.ContinueWith(t => { if (_borderAnimation != null) _borderAnimation.CommitStyles(); if (this._borderAnimationDirty) { this._borderAnimation = null; this._borderAnimationDirty = false; } }, TaskScheduler.FromCurrentSynchronizationContext());
                
                // Ripple animation, reversed the same way, with its own dirty flag deciding
                // whether the field is cleared after it finishes.
                _rippleAnimation.Reverse();
                    _rippleAnimation.Finished.ContinueWith(t => { if (_rippleAnimation != null) _rippleAnimation.CommitStyles(); if (this._rippleAnimationDirty) { this._rippleAnimation = null; this._rippleAnimationDirty = false; } }, TaskScheduler.FromCurrentSynchronizationContext());
            } else {
                // The direction is unchanged, so the animations are played rather than reversed.
                // After finishing, the continuation commits the animation's styles and then
                // discards it only if it was marked dirty in the meantime.
                _underlineAnimation.Play();
                    _underlineAnimation.Finished.ContinueWith(t => { if (_underlineAnimation != null) _underlineAnimation.CommitStyles(); if (this._underlineAnimationDirty) { this._underlineAnimation = null; this._underlineAnimationDirty = false; } }, TaskScheduler.FromCurrentSynchronizationContext());

                // Border animation played with the same commit-then-maybe-discard continuation.
                _borderAnimation.Play();
                    _borderAnimation.Finished.ContinueWith(t => { if (_borderAnimation != null) _borderAnimation.CommitStyles(); if (this._borderAnimationDirty) { this._borderAnimation = null; this._borderAnimationDirty = false; } }, TaskScheduler.FromCurrentSynchronizationContext());
                
                // Ripple animation last; the three are started one after another with no waiting
                // between them.
                _rippleAnimation.Play();
                    _rippleAnimation.Finished.ContinueWith(t => { if (_rippleAnimation != null) _rippleAnimation.CommitStyles(); if (this._rippleAnimationDirty) { this._rippleAnimation = null; this._rippleAnimationDirty = false; } }, TaskScheduler.FromCurrentSynchronizationContext());
            }
        }
      }
}
