/*
 * Copies per-style theme values into the Button's Default* members and defines the Button's
 * change-notifying properties. UpdateDefaults reads a BaseControlTheme through Resolver. It reads
 * four values shared by every display style, then the same 17 lookups for each of the five
 * ButtonDisplayStyle values, each keyed by style plus a property name. The properties below are
 * backed by private fields. Most setters capture the old value, store the new one, and call
 * OnPropertyChanged with the property-name constant and both values only when they differ. Public
 * setters are inputs, while Actual* setters are private or internal, so only Button's own code or
 * its assembly can write them.
 */
using System.Windows;
using Infragistics.Reveal.Controls.Theming.Implementation;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    internal partial class Button
    {
        private void UpdateDefaults(BaseControlTheme theme)
        {
            // The three shadow brushes take no display style, so one umbra, one penumbra and one
            // ambient brush serve Raised, Flat, Outlined, Icon and Fab alike. Their keys come from
            // the Theme*ShadowColorKey members, not from string literals like the per-style
            // lookups below.
            DefaultUmbraShadowColor = Resolver.GetBrushValue(theme, ThemeUmbraShadowColorKey);
            DefaultPenumbraShadowColor = Resolver.GetBrushValue(theme, ThemePenumbraShadowColorKey);
            DefaultAmbientShadowColor = Resolver.GetBrushValue(theme, ThemeAmbientShadowColorKey);
            // ElevationMode is also style-independent. It uses a literal key and its own resolver
            // method because the result is an ElevationMode enum rather than a brush or number.
            DefaultElevationMode = Resolver.GetElevationMode(theme, "ElevationMode");

            // Start of the Raised block. Every style block below repeats these exact 17 names in
            // the same grouping, and only the ButtonDisplayStyle argument changes. Adding a new
            // themed property means adding one line to each of the five blocks.
            DefaultRaisedDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "DisabledBackgroundColor");
            DefaultRaisedDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "DisabledBorderColor");
            DefaultRaisedDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "DisabledTextColor");

            // The four elevations are ints, so they go through GetIntValue. The state names
            // (Disabled, Resting, Hover, Focus) line up with the Actual*Elevation properties
            // further down.
            DefaultRaisedDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Raised, "DisabledElevation");
            DefaultRaisedRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Raised, "RestingElevation");
            DefaultRaisedHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Raised, "HoverElevation");
            DefaultRaisedFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Raised, "FocusElevation");
            // Border and ripple colors are brushes like the colors above, but they are grouped
            // with shape values rather than with state colors.
            DefaultRaisedBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "BorderColor");
            DefaultRaisedRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "RippleColor");
            // Resolver method choice follows the target's type: CornerRadius goes through
            // GetCornerRadius, and the double border width goes through GetDoubleValue. Swapping
            // them would not compile against a typed Default* member.
            DefaultRaisedCornerRadius = Resolver.GetCornerRadius(theme, ButtonDisplayStyle.Raised, "CornerRadius");
            DefaultRaisedBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Raised, "BorderWidth");

            // Six state colors finish the Raised block: resting background and text, hover text
            // and background, then focus background and text.
            DefaultRaisedBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "BackgroundColor");
            DefaultRaisedTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "TextColor");
            DefaultRaisedHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "HoverTextColor");
            DefaultRaisedHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "HoverBackgroundColor");
            DefaultRaisedFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "FocusBackgroundColor");
            DefaultRaisedFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "FocusTextColor");

            // Flat block: identical keys to Raised with ButtonDisplayStyle.Flat, so a theme can
            // give flat buttons different disabled colors while sharing nothing with Raised.
            DefaultFlatDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledBackgroundColor");
            DefaultFlatDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledBorderColor");
            DefaultFlatDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledTextColor");

            // Flat elevations are fetched even if a theme sets them to the same numbers as another
            // style; no value is shared or inferred across styles here.
            DefaultFlatDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Flat, "DisabledElevation");
            DefaultFlatRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Flat, "RestingElevation");
            DefaultFlatHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Flat, "HoverElevation");
            DefaultFlatFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Flat, "FocusElevation");
            DefaultFlatBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "BorderColor");
            DefaultFlatRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "RippleColor");
            // As in the Raised block, the corner radius and border width for Flat come from the
            // theme per style. A theme missing a Flat entry has no fallback to the Raised entry in
            // this method.
            DefaultFlatCornerRadius = Resolver.GetCornerRadius(theme, ButtonDisplayStyle.Flat, "CornerRadius");
            DefaultFlatBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Flat, "BorderWidth");

            // Flat state colors, read in the same order as the Raised ones.
            DefaultFlatBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "BackgroundColor");
            DefaultFlatTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "TextColor");
            DefaultFlatHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "HoverTextColor");
            DefaultFlatHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "HoverBackgroundColor");
            DefaultFlatFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "FocusBackgroundColor");
            DefaultFlatFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "FocusTextColor");

            // Outlined block, same 17 lookups keyed by ButtonDisplayStyle.Outlined.
            DefaultOutlinedDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledBackgroundColor");
            DefaultOutlinedDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledBorderColor");
            DefaultOutlinedDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledTextColor");

            DefaultOutlinedDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Outlined, "DisabledElevation");
            DefaultOutlinedRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Outlined, "RestingElevation");
            DefaultOutlinedHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Outlined, "HoverElevation");
            DefaultOutlinedFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Outlined, "FocusElevation");
            // Outlined border color and width come from the same lookups as in the other styles.
            // Nothing here treats the outlined border specially.
            DefaultOutlinedBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "BorderColor");
            DefaultOutlinedRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "RippleColor");
            DefaultOutlinedCornerRadius = Resolver.GetCornerRadius(theme, ButtonDisplayStyle.Outlined, "CornerRadius");
            DefaultOutlinedBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Outlined, "BorderWidth");

            // Outlined state colors.
            DefaultOutlinedBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "BackgroundColor");
            DefaultOutlinedTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "TextColor");
            DefaultOutlinedHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "HoverTextColor");
            DefaultOutlinedHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "HoverBackgroundColor");
            DefaultOutlinedFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "FocusBackgroundColor");
            DefaultOutlinedFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "FocusTextColor");

            // Icon block, same 17 lookups keyed by ButtonDisplayStyle.Icon.
            DefaultIconDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "DisabledBackgroundColor");
            DefaultIconDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "DisabledBorderColor");
            DefaultIconDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "DisabledTextColor");

            DefaultIconDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Icon, "DisabledElevation");
            DefaultIconRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Icon, "RestingElevation");
            DefaultIconHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Icon, "HoverElevation");
            DefaultIconFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Icon, "FocusElevation");
            DefaultIconBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "BorderColor");
            DefaultIconRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "RippleColor");
            // The Icon corner radius is resolved like any other style's. Any shape difference for
            // icon buttons has to come from the theme data.
            DefaultIconCornerRadius = Resolver.GetCornerRadius(theme, ButtonDisplayStyle.Icon, "CornerRadius");
            DefaultIconBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Icon, "BorderWidth");

            // Icon state colors. The Text entries use the same names as the other styles even
            // though an icon button's content may not be text.
            DefaultIconBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "BackgroundColor");
            DefaultIconTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "TextColor");
            DefaultIconHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "HoverTextColor");
            DefaultIconHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "HoverBackgroundColor");
            DefaultIconFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "FocusBackgroundColor");
            DefaultIconFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "FocusTextColor");

            // Fab block, the fifth and last style. With the four shared values this brings the
            // method to 89 assignments.
            DefaultFabDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "DisabledBackgroundColor");
            DefaultFabDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "DisabledBorderColor");
            DefaultFabDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "DisabledTextColor");

            DefaultFabDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Fab, "DisabledElevation");
            DefaultFabRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Fab, "RestingElevation");
            DefaultFabHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Fab, "HoverElevation");
            DefaultFabFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Fab, "FocusElevation");
            DefaultFabBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "BorderColor");
            DefaultFabRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "RippleColor");
            // Fab corner radius and border width follow the same type-based resolver choice as
            // every other block.
            DefaultFabCornerRadius = Resolver.GetCornerRadius(theme, ButtonDisplayStyle.Fab, "CornerRadius");
            DefaultFabBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Fab, "BorderWidth");

            // Fab state colors end the method. Nothing after them depends on the refreshed
            // defaults within this method.
            DefaultFabBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "BackgroundColor");
            DefaultFabTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "TextColor");
            DefaultFabHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "HoverTextColor");
            DefaultFabHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "HoverBackgroundColor");
            DefaultFabFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "FocusBackgroundColor");
            DefaultFabFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "FocusTextColor");
        }

        /// <summary>
        /// Minimum width, a double. The setter stores before it compares and notifies, so a handler
        /// invoked from OnPropertyChanged that reads MinWidth already sees the new value. Example:
        /// 0 then 40 raises once with old 0 and new 40; a second 40 raises nothing.
        /// </summary>
        public double MinWidth
        {
            get
            {
                return _minWidth;
            }
            set
            {
                double currentValue = _minWidth;
                _minWidth = value;
                // Plain double inequality: assigning NaN when the field already holds NaN still
                // counts as a change, because NaN != NaN is true, so the event fires on every such
                // assignment.
                if (currentValue != _minWidth)
                {
                    OnPropertyChanged(MinWidthPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Minimum height, with the same store-then-notify order as MinWidth. Double equality
        /// treats 0.0 and -0.0 as equal, so switching between them raises no event.
        /// </summary>
        public double MinHeight
        {
            get
            {
                return _minHeight;
            }
            set
            {
                double currentValue = _minHeight;
                _minHeight = value;
                if (currentValue != _minHeight)
                {
                    OnPropertyChanged(MinHeightPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Selected display style. It is the same ButtonDisplayStyle enum whose Raised, Flat,
        /// Outlined, Icon and Fab members key the lookups in UpdateDefaults. Enum values compare by
        /// number, so reassigning the current style raises nothing.
        /// </summary>
        public ButtonDisplayStyle DisplayType
        {
            get
            {
                return _displayType;
            }
            set
            {
                ButtonDisplayStyle currentValue = _displayType;
                _displayType = value;
                if (currentValue != _displayType)
                {
                    OnPropertyChanged(DisplayTypePropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Requested density, kept apart from ActualDensity below. Callers write this one, while
        /// ActualDensity can only be written from inside Button.
        /// </summary>
        public ControlDisplayDensity Density
        {
            get
            {
                return _density;
            }
            set
            {
                ControlDisplayDensity currentValue = _density;
                _density = value;
                if (currentValue != _density)
                {
                    OnPropertyChanged(DensityPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Theme reference compared with !=, which for a class without an overloaded operator is
        /// reference identity. Reassigning the same theme object raises nothing, but a different
        /// instance with identical contents raises an event.
        /// </summary>
        public BaseControlTheme BaseTheme
        {
            get
            {
                return _baseTheme;
            }
            set
            {
                BaseControlTheme currentValue = _baseTheme;
                _baseTheme = value;
                if (currentValue != _baseTheme)
                {
                    OnPropertyChanged(BaseThemePropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// The private setter means only Button's own partial files can change the effective
        /// density. External code sees it through the getter and the ActualDensityPropertyName
        /// notification.
        /// </summary>
        public ControlDisplayDensity ActualDensity
        {
            get
            {
                return _actualDensity;
            }
            private set
            {
                ControlDisplayDensity currentValue = _actualDensity;
                _actualDensity = value;
                if (currentValue != _actualDensity)
                {
                    OnPropertyChanged(ActualDensityPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective border brush. The setter is internal, so other types in this assembly may
        /// assign it. Brush comparison is by reference: assigning two separately created brushes of
        /// the same color raises twice, while reusing one instance raises once.
        /// </summary>
        public System.Windows.Media.Brush ActualBorderColor
        {
            get
            {
                return _actualBorderColor;
            }
            internal set
            {
                System.Windows.Media.Brush currentValue = _actualBorderColor;
                _actualBorderColor = value;
                if (currentValue != _actualBorderColor)
                {
                    OnPropertyChanged(ActualBorderColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective umbra shadow brush. Its default counterpart is resolved without a display
        /// style, unlike most Actual* brushes here.
        /// </summary>
        public System.Windows.Media.Brush ActualUmbraShadowColor
        {
            get
            {
                return _actualUmbraShadowColor;
            }
            internal set
            {
                System.Windows.Media.Brush currentValue = _actualUmbraShadowColor;
                _actualUmbraShadowColor = value;
                if (currentValue != _actualUmbraShadowColor)
                {
                    OnPropertyChanged(ActualUmbraShadowColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective penumbra shadow brush, with an internal setter and reference comparison like
        /// the umbra one.
        /// </summary>
        public System.Windows.Media.Brush ActualPenumbraShadowColor
        {
            get
            {
                return _actualPenumbraShadowColor;
            }
            internal set
            {
                System.Windows.Media.Brush currentValue = _actualPenumbraShadowColor;
                _actualPenumbraShadowColor = value;
                if (currentValue != _actualPenumbraShadowColor)
                {
                    OnPropertyChanged(ActualPenumbraShadowColorPropertyName, currentValue, value);
                }
            }
        }
        /// <summary>
        /// Effective ambient shadow brush. Together with the two above, these three correspond to
        /// the three shared shadow lookups at the top of UpdateDefaults.
        /// </summary>
        public System.Windows.Media.Brush ActualAmbientShadowColor
        {
            get
            {
                return _actualAmbientShadowColor;
            }
            internal set
            {
                System.Windows.Media.Brush currentValue = _actualAmbientShadowColor;
                _actualAmbientShadowColor = value;
                if (currentValue != _actualAmbientShadowColor)
                {
                    OnPropertyChanged(ActualAmbientShadowColorPropertyName, currentValue, value);
                }
            }
        }
        /// <summary>
        /// Effective resting elevation, an int compared by value. Example: 2 then 2 raises nothing,
        /// and 2 then 8 raises with old 2 and new 8.
        /// </summary>
        public int ActualRestingElevation
        {
            get
            {
                return _actualRestingElevation;
            }
            internal set
            {
                int currentValue = _actualRestingElevation;
                _actualRestingElevation = value;
                if (currentValue != _actualRestingElevation)
                {
                    OnPropertyChanged(ActualRestingElevationPropertyName, currentValue, value);
                }
            }
        }
        /// <summary>
        /// Effective focus elevation. It is internal like resting and hover, unlike
        /// ActualDisabledElevation whose setter is private.
        /// </summary>
        public int ActualFocusElevation
        {
            get
            {
                return _actualFocusElevation;
            }
            internal set
            {
                int currentValue = _actualFocusElevation;
                _actualFocusElevation = value;
                if (currentValue != _actualFocusElevation)
                {
                    OnPropertyChanged(ActualFocusElevationPropertyName, currentValue, value);
                }
            }
        }
        /// <summary>
        /// Effective hover elevation. The event carries the previous int as old value, so a handler
        /// can tell whether the elevation rose or fell.
        /// </summary>
        public int ActualHoverElevation
        {
            get
            {
                return _actualHoverElevation;
            }
            internal set
            {
                int currentValue = _actualHoverElevation;
                _actualHoverElevation = value;
                if (currentValue != _actualHoverElevation)
                {
                    OnPropertyChanged(ActualHoverElevationPropertyName, currentValue, value);
                }
            }
        }
        /// <summary>
        /// Effective ripple brush, internal setter, reference comparison.
        /// </summary>
        public System.Windows.Media.Brush ActualRippleColor
        {
            get
            {
                return _actualRippleColor;
            }
            internal set
            {
                System.Windows.Media.Brush currentValue = _actualRippleColor;
                _actualRippleColor = value;
                if (currentValue != _actualRippleColor)
                {
                    OnPropertyChanged(ActualRippleColorPropertyName, currentValue, value);
                }
            }
        }
        /// <summary>
        /// Effective corner radius. CornerRadius is a struct with value equality over its four
        /// corners. Example: replacing new CornerRadius(4) with new CornerRadius(4,4,4,4) is equal
        /// and raises nothing.
        /// </summary>
        public CornerRadius ActualCornerRadius
        {
            get
            {
                return _actualCornerRadius;
            }
            internal set
            {
                CornerRadius currentValue = _actualCornerRadius;
                _actualCornerRadius = value;
                if (currentValue != _actualCornerRadius)
                {
                    OnPropertyChanged(ActualCornerRadiusPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective background brush. The setter is private, so unlike the internal Actual*
        /// members above, code elsewhere in the assembly cannot assign it.
        /// </summary>
        public System.Windows.Media.Brush ActualBackgroundColor
        {
            get
            {
                return _actualBackgroundColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualBackgroundColor;
                _actualBackgroundColor = value;
                if (currentValue != _actualBackgroundColor)
                {
                    OnPropertyChanged(ActualBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective disabled background, private setter. It has three per-style default sources in
        /// UpdateDefaults, one per DisabledBackgroundColor lookup of each style.
        /// </summary>
        public System.Windows.Media.Brush ActualDisabledBackgroundColor
        {
            get
            {
                return _actualDisabledBackgroundColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualDisabledBackgroundColor;
                _actualDisabledBackgroundColor = value;
                if (currentValue != _actualDisabledBackgroundColor)
                {
                    OnPropertyChanged(ActualDisabledBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective disabled border brush, private setter, reference comparison.
        /// </summary>
        public System.Windows.Media.Brush ActualDisabledBorderColor
        {
            get
            {
                return _actualDisabledBorderColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualDisabledBorderColor;
                _actualDisabledBorderColor = value;
                if (currentValue != _actualDisabledBorderColor)
                {
                    OnPropertyChanged(ActualDisabledBorderColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective disabled text brush, private setter.
        /// </summary>
        public System.Windows.Media.Brush ActualDisabledTextColor
        {
            get
            {
                return _actualDisabledTextColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualDisabledTextColor;
                _actualDisabledTextColor = value;
                if (currentValue != _actualDisabledTextColor)
                {
                    OnPropertyChanged(ActualDisabledTextColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective disabled elevation. This is the only elevation with a private setter, so only
        /// Button itself can change it, while resting, hover and focus are assignable from the
        /// assembly.
        /// </summary>
        public int ActualDisabledElevation
        {
            get
            {
                return _actualDisabledElevation;
            }
            private set
            {
                int currentValue = _actualDisabledElevation;
                _actualDisabledElevation = value;
                if (currentValue != _actualDisabledElevation)
                {
                    OnPropertyChanged(ActualDisabledElevationPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective elevation mode. The enum compares by value, so setting the current mode again
        /// raises nothing. Its default is the single style-independent ElevationMode lookup.
        /// </summary>
        public ElevationMode ActualElevationMode
        {
            get
            {
                return _actualElevationMode;
            }
            private set
            {
                ElevationMode currentValue = _actualElevationMode;
                _actualElevationMode = value;
                if (currentValue != _actualElevationMode)
                {
                    OnPropertyChanged(ActualElevationModePropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective resting text brush, private setter.
        /// </summary>
        public System.Windows.Media.Brush ActualTextColor
        {
            get
            {
                return _actualTextColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualTextColor;
                _actualTextColor = value;
                if (currentValue != _actualTextColor)
                {
                    OnPropertyChanged(ActualTextColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective hover text brush, private setter, reference comparison.
        /// </summary>
        public System.Windows.Media.Brush ActualHoverTextColor
        {
            get
            {
                return _actualHoverTextColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualHoverTextColor;
                _actualHoverTextColor = value;
                if (currentValue != _actualHoverTextColor)
                {
                    OnPropertyChanged(ActualHoverTextColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective focus background brush, private setter.
        /// </summary>
        public System.Windows.Media.Brush ActualFocusBackgroundColor
        {
            get
            {
                return _actualFocusBackgroundColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualFocusBackgroundColor;
                _actualFocusBackgroundColor = value;
                if (currentValue != _actualFocusBackgroundColor)
                {
                    OnPropertyChanged(ActualFocusBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective focus text brush, private setter.
        /// </summary>
        public System.Windows.Media.Brush ActualFocusTextColor
        {
            get
            {
                return _actualFocusTextColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualFocusTextColor;
                _actualFocusTextColor = value;
                if (currentValue != _actualFocusTextColor)
                {
                    OnPropertyChanged(ActualFocusTextColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective hover background brush. It is private unlike ActualBorderColor and
        /// ActualRippleColor, which share the internal setter style.
        /// </summary>
        public System.Windows.Media.Brush ActualHoverBackgroundColor
        {
            get
            {
                return _actualHoverBackgroundColor;
            }
            private set
            {
                System.Windows.Media.Brush currentValue = _actualHoverBackgroundColor;
                _actualHoverBackgroundColor = value;
                if (currentValue != _actualHoverBackgroundColor)
                {
                    OnPropertyChanged(ActualHoverBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Effective border width, an internal double. The NaN caveat from MinWidth applies:
        /// repeated NaN assignments raise each time.
        /// </summary>
        public double ActualBorderWidth
        {
            get
            {
                return _actualBorderWidth;
            }
            internal set
            {
                double currentValue = _actualBorderWidth;
                _actualBorderWidth = value;
                if (currentValue != _actualBorderWidth)
                {
                    OnPropertyChanged(ActualBorderWidthPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable background for the Raised style, separate from
        /// DefaultRaisedBackgroundColor filled by UpdateDefaults. Setting it does not touch the
        /// default, and the default refresh does not overwrite it.
        /// </summary>
        public System.Windows.Media.Brush RaisedBackgroundColor
        {
            get
            {
                return _raisedBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _raisedBackgroundColor;
                _raisedBackgroundColor = value;
                if (currentValue != _raisedBackgroundColor)
                {
                    OnPropertyChanged(RaisedBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised disabled background. Null is accepted, and null replacing null
        /// compares equal and raises nothing.
        /// </summary>
        public System.Windows.Media.Brush RaisedDisabledBackgroundColor
        {
            get
            {
                return _raisedDisabledBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _raisedDisabledBackgroundColor;
                _raisedDisabledBackgroundColor = value;
                if (currentValue != _raisedDisabledBackgroundColor)
                {
                    OnPropertyChanged(RaisedDisabledBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised disabled border brush.
        /// </summary>
        public System.Windows.Media.Brush RaisedDisabledBorderColor
        {
            get
            {
                return _raisedDisabledBorderColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _raisedDisabledBorderColor;
                _raisedDisabledBorderColor = value;
                if (currentValue != _raisedDisabledBorderColor)
                {
                    OnPropertyChanged(RaisedDisabledBorderColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised disabled text brush.
        /// </summary>
        public System.Windows.Media.Brush RaisedDisabledTextColor
        {
            get
            {
                return _raisedDisabledTextColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _raisedDisabledTextColor;
                _raisedDisabledTextColor = value;
                if (currentValue != _raisedDisabledTextColor)
                {
                    OnPropertyChanged(RaisedDisabledTextColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised disabled elevation. Any int is stored as given, since the setter
        /// applies no range check.
        /// </summary>
        public int RaisedDisabledElevation
        {
            get
            {
                return _raisedDisabledElevation;
            }
            set
            {
                int currentValue = _raisedDisabledElevation;
                _raisedDisabledElevation = value;
                if (currentValue != _raisedDisabledElevation)
                {
                    OnPropertyChanged(RaisedDisabledElevationPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised hover background brush.
        /// </summary>
        public System.Windows.Media.Brush RaisedHoverBackgroundColor
        {
            get
            {
                return _raisedHoverBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _raisedHoverBackgroundColor;
                _raisedHoverBackgroundColor = value;
                if (currentValue != _raisedHoverBackgroundColor)
                {
                    OnPropertyChanged(RaisedHoverBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised border brush, compared by reference like the other brush inputs.
        /// </summary>
        public System.Windows.Media.Brush RaisedBorderColor
        {
            get
            {
                return _raisedBorderColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _raisedBorderColor;
                _raisedBorderColor = value;
                if (currentValue != _raisedBorderColor)
                {
                    OnPropertyChanged(RaisedBorderColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised resting elevation. Example: 1 then 3 raises with old 1 and new 3.
        /// </summary>
        public int RaisedRestingElevation
        {
            get
            {
                return _raisedRestingElevation;
            }
            set
            {
                int currentValue = _raisedRestingElevation;
                _raisedRestingElevation = value;
                if (currentValue != _raisedRestingElevation)
                {
                    OnPropertyChanged(RaisedRestingElevationPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised hover elevation.
        /// </summary>
        public int RaisedHoverElevation
        {
            get
            {
                return _raisedHoverElevation;
            }
            set
            {
                int currentValue = _raisedHoverElevation;
                _raisedHoverElevation = value;
                if (currentValue != _raisedHoverElevation)
                {
                    OnPropertyChanged(RaisedHoverElevationPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised focus elevation.
        /// </summary>
        public int RaisedFocusElevation
        {
            get
            {
                return _raisedFocusElevation;
            }
            set
            {
                int currentValue = _raisedFocusElevation;
                _raisedFocusElevation = value;
                if (currentValue != _raisedFocusElevation)
                {
                    OnPropertyChanged(RaisedFocusElevationPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised border width as a double. Negative values are stored unchanged
        /// because the setter does not validate them.
        /// </summary>
        public double RaisedBorderWidth
        {
            get
            {
                return _raisedBorderWidth;
            }
            set
            {
                double currentValue = _raisedBorderWidth;
                _raisedBorderWidth = value;
                if (currentValue != _raisedBorderWidth)
                {
                    OnPropertyChanged(RaisedBorderWidthPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Raised corner radius. CornerRadius is a struct, so the field holds its
        /// own copy and later changes to a caller's variable do not reach it.
        /// </summary>
        public CornerRadius RaisedCornerRadius
        {
            get
            {
                return _raisedCornerRadius;
            }
            set
            {
                CornerRadius currentValue = _raisedCornerRadius;
                _raisedCornerRadius = value;
                OnPropertyChanged(RaisedCornerRadiusPropertyName, currentValue, value);
            }
        }

        /// <summary>
        /// Caller-settable Raised ripple brush.
        /// </summary>
        public System.Windows.Media.Brush RaisedRippleColor
        {
            get
            {
                return _raisedRippleColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _raisedRippleColor;
                _raisedRippleColor = value;
                if (currentValue != _raisedRippleColor)
                {
                    OnPropertyChanged(RaisedRippleColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable background for the Flat style, independent of the Raised inputs above
        /// and of DefaultFlatBackgroundColor.
        /// </summary>
        public System.Windows.Media.Brush FlatBackgroundColor
        {
            get
            {
                return _flatBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _flatBackgroundColor;
                _flatBackgroundColor = value;
                if (currentValue != _flatBackgroundColor)
                {
                    OnPropertyChanged(FlatBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Flat disabled background brush.
        /// </summary>
        public System.Windows.Media.Brush FlatDisabledBackgroundColor
        {
            get
            {
                return _flatDisabledBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _flatDisabledBackgroundColor;
                _flatDisabledBackgroundColor = value;
                if (currentValue != _flatDisabledBackgroundColor)
                {
                    OnPropertyChanged(FlatDisabledBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Flat disabled border brush.
        /// </summary>
        public System.Windows.Media.Brush FlatDisabledBorderColor
        {
            get
            {
                return _flatDisabledBorderColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _flatDisabledBorderColor;
                _flatDisabledBorderColor = value;
                if (currentValue != _flatDisabledBorderColor)
                {
                    OnPropertyChanged(FlatDisabledBorderColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Flat disabled text brush.
        /// </summary>
        public System.Windows.Media.Brush FlatDisabledTextColor
        {
            get
            {
                return _flatDisabledTextColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _flatDisabledTextColor;
                _flatDisabledTextColor = value;
                if (currentValue != _flatDisabledTextColor)
                {
                    OnPropertyChanged(FlatDisabledTextColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Flat disabled elevation, an int compared by value.
        /// </summary>
        public int FlatDisabledElevation
        {
            get
            {
                return _flatDisabledElevation;
            }
            set
            {
                int currentValue = _flatDisabledElevation;
                _flatDisabledElevation = value;
                if (currentValue != _flatDisabledElevation)
                {
                    OnPropertyChanged(FlatDisabledElevationPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Flat hover background brush.
        /// </summary>
        public System.Windows.Media.Brush FlatHoverBackgroundColor
        {
            get
            {
                return _flatHoverBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _flatHoverBackgroundColor;
                _flatHoverBackgroundColor = value;
                if (currentValue != _flatHoverBackgroundColor)
                {
                    OnPropertyChanged(FlatHoverBackgroundColorPropertyName, currentValue, value);
                }
            }
        }

        /// <summary>
        /// Caller-settable Flat border brush, the last input property here. It follows the same
        /// capture, store, compare and notify order as the others.
        /// </summary>
        public System.Windows.Media.Brush FlatBorderColor
        {
            get
            {
                return _flatBorderColor;
            }
            set
            {
                System.Windows.Media.Brush currentValue = _flatBorderColor;
                _flatBorderColor = value;
                if (currentValue != _flatBorderColor)
                {
                    OnPropertyChanged(FlatBorderColorPropertyName, currentValue, value);
                }
            }
        }
    }
}
