/*
 * Holds the model side of a text label in an input group: text, colors, font, density and the
 * shift and highlight flags, each kept as a property that raises a change notification only when
 * its value differs. PropertyUpdatedOverride reacts to those notifications by pushing updates into
 * the ILabelView, recomputing the resolved Actual* values, or starting animations. A theme change
 * first rewrites the static default brushes shared by every Label, then resolves the per-instance
 * Actual* values, whose own notifications repaint the view and mark cached animations stale.
 * Changing IsShifted or IsHighlighted lazily builds two key-frame animations from the view's
 * current geometry and colors and plays them forward or backward. The constructor creates and
 * links the view first, so every later view call assumes View is set.
 */
using System;
using System.Linq;
using Infragistics.Reveal.Controls.Theming.Implementation;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using System.Windows.Media;
using Infragistics.Reveal.Controls.Inputs.ExportData;
using Infragistics.Reveal.Controls.Inputs;
using System.Threading.Tasks;
using Infragistics.Reveal.Controls.Inputs.Behaviors;
using System.Windows.Controls;
using System.Runtime.CompilerServices;


namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    [WpfWidgetAttribute("XamLabel")]
    [UwpWidgetAttribute("XamLabel")]
    [WidgetAttribute("Label")]
    [WidgetElement]
    [WidgetDependencyProperty]
    [XamWrapper]
    [MainWidgetAttribute("Label")]
    [TSWidgetAttribute("XLabel")]
    [JsonAPIWidgetAttribute("Label")]
    [TSClientNameAttribute("XLabel", AllowObfuscation = true)]
    [BlazorIgnore]
    internal class Label : Infragistics.Reveal.Controls.Inputs.Implementation.InputGroupItem
    {
        #region Styles

        /// <summary>
        /// Source brushes for the two theme families; ThemeResolver.ResolveBrush picks one from
        /// each Material/Denali pair, and only the resolved Default* fields below are read by the
        /// rest of the class.
        /// </summary>
        internal static System.Windows.Media.Brush DefaultMaterialLightTextColor = BrushUtil.FromArgb((byte)221, (byte)0, (byte)0, (byte)0);
        internal static System.Windows.Media.Brush DefaultMaterialLightHighlightTextColor = BrushUtil.FromArgb((byte)255, (byte)0, (byte)153, (byte)155);
        internal static System.Windows.Media.Brush DefaultMaterialLightHoverTextColor = BrushUtil.FromArgb((byte)221, (byte)0, (byte)0, (byte)0);
        internal static System.Windows.Media.Brush DefaultMaterialLightHoverHighlightTextColor = BrushUtil.FromArgb((byte)255, (byte)0, (byte)153, (byte)155);

        internal static System.Windows.Media.Brush DefaultDenaliLightTextColor = BrushUtil.FromArgb((byte)255, (byte)24, (byte)29, (byte)31);
        internal static System.Windows.Media.Brush DefaultDenaliLightHighlightTextColor = BrushUtil.FromArgb((byte)255, (byte)33, (byte)150, (byte)243);
        internal static System.Windows.Media.Brush DefaultDenaliLightHoverTextColor = BrushUtil.FromArgb((byte)255, (byte)24, (byte)29, (byte)31);
        internal static System.Windows.Media.Brush DefaultDenaliLightHoverHighlightTextColor = BrushUtil.FromArgb((byte)255, (byte)33, (byte)150, (byte)243);

        /// <summary>
        /// Seeds the static defaults and the per-instance Actual* field initializers before any
        /// BaseTheme is assigned; nothing in this class reassigns it.
        /// </summary>
        internal static BaseControlTheme _initialTheme = BaseControlTheme.Material;

        /// <summary>
        /// These statics are shared by every Label instance: UpdateDefaults overwrites them
        /// whenever any label's BaseTheme changes, so later fallbacks in UpdateLabelTheme on every
        /// instance see the newest theme's brushes.
        /// </summary>
        internal static Brush DefaultTextColor = ThemeResolver.ResolveBrush(_initialTheme, DefaultMaterialLightTextColor, DefaultDenaliLightTextColor);
        internal static Brush DefaultHighlightTextColor = ThemeResolver.ResolveBrush(_initialTheme, DefaultMaterialLightHighlightTextColor, DefaultDenaliLightHighlightTextColor);
        internal static Brush DefaultHoverTextColor = ThemeResolver.ResolveBrush(_initialTheme, DefaultMaterialLightHoverTextColor, DefaultDenaliLightHoverTextColor);
        internal static Brush DefaultHoverHighlightTextColor = ThemeResolver.ResolveBrush(_initialTheme, DefaultMaterialLightHoverHighlightTextColor, DefaultDenaliLightHoverHighlightTextColor);
        /// <summary>
        /// Never assigned in this class, so it stays null; ActualTextStyle is therefore null unless
        /// TextStyle is set, and UpdateLabel then skips the style update.
        /// </summary>
        private static FontInfo DefaultTextStyle = null;

        #endregion Styles

        internal const string BaseThemePropertyName = "BaseTheme";

        private BaseControlTheme _baseTheme;
        /// <summary>
        /// A different value reaches the BaseTheme case in PropertyUpdatedOverride, which rewrites
        /// the shared defaults before re-resolving this label's Actual* values.
        /// </summary>
        public BaseControlTheme BaseTheme
        {
            get
            {
                return _baseTheme;
            }
            set
            {
                var oldValue = _baseTheme;
                _baseTheme = value;

                if (oldValue != _baseTheme)
                {
                    OnPropertyChanged(BaseThemePropertyName, oldValue, value);
                }
            }
        }

        [DontObfuscate]
        protected internal ILabelView View { get; set; }

        /// <summary>
        /// Both animations are built lazily by EnsureAnimations and set back to null when the
        /// values baked into their key frames go stale, so the next EnsureAnimations call rebuilds
        /// them.
        /// </summary>
        private IKeyFrameAnimation _labelShiftAnimation;
        private IKeyFrameAnimation _labelHighlightAnimation;

        // Represents the animation properties used to make the label shift animation
        private AnimationKeyFrameEffectTiming LabelShiftAnimationTiming
        {
            get
            {
                return new AnimationKeyFrameEffectTiming() { Duration = 300, Easing = KeyFrameEffectEasing.Ease };
            }
        }

        /// <summary>
        /// Creates only the animations that are currently null, capturing the view's rest position
        /// and height, ShiftType, ActualDensity and the Actual colors at that moment. Because these
        /// values are frozen into the key frames, any later change to them has to discard the
        /// cached animation (see PropertyUpdatedOverride) or the old geometry and colors would keep
        /// playing.
        /// </summary>
        private void EnsureAnimations()
        {
            // Runs on every call, even when both animations are already cached.
            this.View.EnsureAnimationFactory();

            if (_labelShiftAnimation == null)
            {
                // combines transparency and transformation animations
                // in this case translation is enough for Y axis

                TransformGroup tg = new TransformGroup();
                // Start frame: the label sits at the view's rest position at full scale with a
                // background whose first (alpha) argument is 0.
                tg.Children.Add(new TranslateTransform() { Y = this.View.GetRestPosition() });
                tg.Children.Add(new ScaleTransform() { ScaleX = 1, ScaleY = 1 });

                // Border shift distance depends on density: 1.3 times the height for Comfortable
                // or any density that is not Cosy or Compact, 1.05 for Cosy, 1.01 for Compact.
                // With a height of 20 that gives -26, -21 and -20.2.
                var shiftTranslateTransform = -(this.View.GetCurrentHeight() * 1.3);

                if (ActualDensity == ControlDisplayDensity.Cosy)
                {
                    shiftTranslateTransform = -(this.View.GetCurrentHeight() * 1.05);
                }
                if (ActualDensity == ControlDisplayDensity.Compact)
                {
                    shiftTranslateTransform = -(this.View.GetCurrentHeight() * 1.01);
                }

                var transform = new TransformGroup();
                // Non-Border shift types ignore the density-based distance and move up by 0.65
                // times the height, for example -13 when the height is 20.
                transform.Children.Add(new TranslateTransform() { Y = ShiftType == LabelShiftType.Border ? shiftTranslateTransform : -(this.View.GetCurrentHeight() * .65) });
                // End frame shrinks the label to 75 percent on both axes.
                transform.Children.Add(new ScaleTransform() { ScaleX = .75, ScaleY = .75 });

                // The end frame's background alpha argument is 255 for Border and 0 otherwise, so
                // only a Border shift fades a background in behind the label; every other shift
                // type stays at alpha 0 throughout.
                _labelShiftAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(
                    this.View.CreateLabelShiftAnimationEffect(LabelShiftAnimationTiming).
                        AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.RenderTransform, tg),
                                new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, BrushUtil.FromArgb((byte)0, (byte)255, (byte)255, (byte)255))).
                        AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.RenderTransform, transform),
                                new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, BrushUtil.FromArgb((byte)(ShiftType == LabelShiftType.Border ? 255 : 0), (byte)255, (byte)255, (byte)255))));
            }

            if (_labelHighlightAnimation == null)
            {
                // Animates from ActualTextColor to ActualHighlightTextColor as they are when
                // built; changes to either afterwards mark this animation stale in
                // PropertyUpdatedOverride.
                _labelHighlightAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(
                    this.View.CreateLabelColorAnimationEffect(LabelShiftAnimationTiming).
                        AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.Color, ActualTextColor)).
                        AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.Color, ActualHighlightTextColor)));
            }
        }

        /// <summary>
        /// A positive direction means play toward the end frame, negative means toward the start.
        /// If the animation's PlaybackRate sign opposes the requested direction it is reversed;
        /// otherwise, including a direction of 0, it is simply played. Callers only ever pass 1 or
        /// -1.
        /// </summary>
        private void PlayInDirection(IKeyFrameAnimation a, double direction)
        {
            if (((direction > 0) && (a.PlaybackRate < 0)) || ((direction < 0) && (a.PlaybackRate > 0))) // swtich direction
            {
                a.Reverse();

                // While suspended, Finish jumps straight to the final frame and styles are
                // committed synchronously, so no continuation is queued.
                if (shiftedAnimationSuspended)
                {
                    a.Finish();
                    LabelShiftAnimationContinueWith(a);
                }
                else
                {
                    // The continuation runs through the scheduler of the current synchronization
                    // context, so CommitStyles and the stale-animation reset happen on the thread
                    // that raised the property change;
                    // TaskScheduler.FromCurrentSynchronizationContext throws when there is no
                    // current context, so this path must run where one exists.
                    a.Finished.ContinueWith(t =>
                    {
                        // commit styles doesn't change the value for background color and brush
                        // in this case we commit styles manually
                        LabelShiftAnimationContinueWith(a);

                    }, TaskScheduler.FromCurrentSynchronizationContext());
                }
            }
            else
            {
                a.Play();

                // finish it right away if it was suspended
                if (shiftedAnimationSuspended)
                {
                    // Same immediate-finish rule as the reverse branch above, so a suspended call
                    // leaves the label in its end state at once.
                    a.Finish();
                    LabelShiftAnimationContinueWith(a);
                }
                else
                {
                    // commit styles doesn't change the value for background color and brush
                    // in this case we commit styles manually
                    a.Finished.ContinueWith(t =>
                    {
                        LabelShiftAnimationContinueWith(a);

                    }, TaskScheduler.FromCurrentSynchronizationContext());
                }

            }
        }

        /// <summary>
        /// Commits the animated values to the element, then drops the animation if it was flagged
        /// stale while it played, so the next EnsureAnimations call rebuilds it with current
        /// values. The check compares against the current cached fields, so an animation already
        /// replaced or nulled does not clear the newer one.
        /// </summary>
        private void LabelShiftAnimationContinueWith(IKeyFrameAnimation a)
        {
            a.CommitStyles();

            if (a == _labelShiftAnimation && _labelShiftAnimationDirty)
            {
                _labelShiftAnimation = null;
            }

            if (a == _labelHighlightAnimation && _labelHighlightAnimationDirty)
            {
                _labelHighlightAnimation = null;
            }
        }

        /// <summary>
        /// When true, PlayInDirection finishes both the shift and the highlight animation
        /// immediately instead of letting them run. SetIsShifted sets and restores it; being
        /// internal, other code may set it too.
        /// </summary>
        internal bool shiftedAnimationSuspended;

        /// <summary>
        /// Set when a value baked into the matching animation changes while that animation is not
        /// Idle; read in LabelShiftAnimationContinueWith to discard the animation once it finishes.
        /// </summary>
        private bool _labelShiftAnimationDirty;
        private bool _labelHighlightAnimationDirty;

        /// <summary>
        /// Runs the base handler first, then routes each property-name constant to the view update,
        /// theme resolution or animation it affects.
        /// </summary>
        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            switch (propertyName)
            {
                // UpdateDefaults must run before UpdateLabelTheme, because UpdateLabelTheme falls
                // back to the static defaults that UpdateDefaults has just rewritten.
                case BaseThemePropertyName:
                    UpdateDefaults(this.BaseTheme);
                    UpdateLabelTheme();
                    break;
                // User-facing style values only re-resolve the Actual* values; any Actual value
                // that really changes raises its own notification and is handled by the next case
                // group.
                case TextColorPropertyName:
                case HoverTextColorPropertyName:
                case TextStylePropertyName:
                case HighlightTextColorPropertyName:
                case HoverHighlightTextColorPropertyName:
                    UpdateLabelTheme();
                    break;
                case ActualTextColorPropertyName:
                case ActualHoverTextColorPropertyName:
                case ActualTextStylePropertyName:
                case ActualHighlightTextColorPropertyName:
                // An Idle animation can be thrown away at once, while a playing one is only
                // flagged so its current run is not cut off; it is discarded when it finishes.
                // After that, UpdateLabel pushes the new style and text color to the view.
                case ActualHoverHighlightTextColorPropertyName:
                    {
                        // Animation observes the ActualTextColor and ActualHighlightTextColor properties, that's why we should check
                        // the play state and remove it if needed.
                        if (_labelShiftAnimation != null)
                        {
                            if (_labelShiftAnimation.PlayState == KeyFrameAnimationPlayState.Idle)
                            {
                                _labelShiftAnimation = null;
                            }
                            else
                            {
                                _labelShiftAnimationDirty = true;
                            }
                        }

                        if (_labelHighlightAnimation != null)
                        {
                            if (_labelHighlightAnimation.PlayState == KeyFrameAnimationPlayState.Idle)
                            {
                                _labelHighlightAnimation = null;
                            }
                            else
                            {
                                _labelHighlightAnimationDirty = true;
                            }
                        }

                        this.UpdateLabel();
                    }
                    break;
                case TextPropertyName:
                    View.UpdateLabelText();
                    break;
                // Auto resolves to Comfortable and every other density is copied as is; for
                // example Density = Compact sets ActualDensity to Compact, and Density = Auto sets
                // Comfortable.
                case DensityPropertyName:
                    this.ActualDensity = Density == ControlDisplayDensity.Auto ? ControlDisplayDensity.Comfortable : this.Density;
                    break;
                // Size and shift position both depend on density, so the view recomputes both; the
                // cached shift animation is not touched here.
                case ActualDensityPropertyName:
                    View.UpdateSize();
                    View.UpdateShiftPosition();
                    break;
                // The owning input group can change where the shifted label should sit, so only
                // the shift position is recomputed.
                case InputGroupPropertyName:
                    this.View.UpdateShiftPosition();
                    break;
                case IsHighlightedPropertyName:
                    OnIsHighlightedChanged();
                    break;
                case IsShiftedPropertyName:
                    OnIsShiftedChanged();
                    break;
                // ShiftType decides the shift animation's translation and end background, so only
                // that animation is invalidated; the highlight animation does not depend on it.
                case ShiftTypePropertyName:
                    {
                        // Animation observes the ShiftType property, that's why we should check the play state and remove it if needed.
                        if (_labelShiftAnimation != null)
                        {
                            if (_labelShiftAnimation.PlayState == KeyFrameAnimationPlayState.Idle)
                            {
                                _labelShiftAnimation = null;
                            }
                            else
                            {
                                _labelShiftAnimationDirty = true;
                            }
                        }

                        OnShiftTypeChanged();
                        break;
                    }
            }
        }

        private void OnShiftTypeChanged()
        {
            View.UpdateShiftPosition();
        }

        /// <summary>
        /// Ensures the animations exist, then plays the shift forward when IsShifted is true and
        /// backward when it is false.
        /// </summary>
        private void OnIsShiftedChanged()
        {
            this.EnsureAnimations();
            int direction = 1;
            if (!this.IsShifted)
                direction = -1;

            PlayInDirection(_labelShiftAnimation, direction);
        }

        /// <summary>
        /// Same pattern as OnIsShiftedChanged, driving the color animation from IsHighlighted.
        /// </summary>
        private void OnIsHighlightedChanged()
        {
            this.EnsureAnimations();
            int direction = 1;
            if (!this.IsHighlighted)
                direction = -1;

            PlayInDirection(_labelHighlightAnimation, direction);
        }

        /// <summary>
        /// Fills each Actual value from its user-set counterpart, falling back to a static default
        /// when that counterpart is null; a null HoverTextColor falls back to DefaultTextColor.
        /// ActualHoverHighlightTextColor is not assigned here.
        /// </summary>
        private void UpdateLabelTheme()
        {
            this.ActualTextColor = this.TextColor != null ? this.TextColor : DefaultTextColor;
            this.ActualHoverTextColor = this.HoverTextColor != null ? this.HoverTextColor : DefaultTextColor;
            this.ActualHighlightTextColor = this.HighlightTextColor != null ? this.HighlightTextColor : DefaultHighlightTextColor;
            this.ActualTextStyle = this.TextStyle != null ? this.TextStyle : DefaultTextStyle;
        }

        /// <summary>
        /// Text style is pushed only when one is set; the text color is always pushed from
        /// ActualTextColor. Hover and highlight colors reach the view only through the highlight
        /// animation.
        /// </summary>
        private void UpdateLabel()
        {
            if (this.ActualTextStyle != null)
            {
                this.View.UpdateTextStyle(this.ActualTextStyle);
            }
            this.View.UpdateLabelColor(this.ActualTextColor);
        }

        /// <summary>
        /// Writes static fields, so the result is shared by every Label instance, not just the one
        /// whose theme changed.
        /// </summary>
        private void UpdateDefaults(Theming.Implementation.BaseControlTheme theme)
        {
            Label.DefaultTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightTextColor, DefaultDenaliLightTextColor);
            Label.DefaultHighlightTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightHighlightTextColor, DefaultDenaliLightHighlightTextColor);
            Label.DefaultHoverTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightHoverTextColor, DefaultDenaliLightHoverTextColor);
            Label.DefaultHoverHighlightTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightHoverHighlightTextColor, DefaultDenaliLightHoverHighlightTextColor);
        }

        internal const string DensityPropertyName = "Density";
        private ControlDisplayDensity _density;
        /// <summary>
        /// Resolved into ActualDensity by the Density case in PropertyUpdatedOverride, where Auto
        /// becomes Comfortable.
        /// </summary>
        public ControlDisplayDensity Density
        {
            get
            {
                return this._density;
            }
            set
            {
                var oldValue = this._density;
                this._density = value;
                if (oldValue != this._density)
                {
                    this.OnPropertyChanged(DensityPropertyName, oldValue, value);
                }
            }
        }

        internal const string ActualDensityPropertyName = "ActualDensity";
        /// <summary>
        /// Starts at Comfortable and can only be changed inside this class, from the Density case
        /// in PropertyUpdatedOverride.
        /// </summary>
        private ControlDisplayDensity _actualDensity = ControlDisplayDensity.Comfortable;
        public ControlDisplayDensity ActualDensity
        {
            get
            {
                return this._actualDensity;
            }
            private set
            {
                var oldValue = this._actualDensity;
                this._actualDensity = value;
                if (oldValue != this._actualDensity)
                {
                    this.OnPropertyChanged(ActualDensityPropertyName, oldValue, value);
                }
            }
        }

        internal const string ActualTextColorPropertyName = "ActualTextColor";
        /// <summary>
        /// Resolved from _initialTheme when the instance is created, not from the current static
        /// defaults, so a label created after another label changed its theme still starts with the
        /// initial theme's brush.
        /// </summary>
        private Brush _actualTextColor = ThemeResolver.ResolveBrush(_initialTheme, DefaultMaterialLightTextColor, DefaultDenaliLightTextColor);
     
        public Brush ActualTextColor
        {
            get
            {
                return this._actualTextColor;
            }
            private set
            {
                var oldValue = this._actualTextColor;
                this._actualTextColor = value;
                if (oldValue != this._actualTextColor)
                {
                    this.OnPropertyChanged(ActualTextColorPropertyName, oldValue, value);
                }
            }
        }

        internal const string ActualHighlightTextColorPropertyName = "ActualHighlightTextColor";
        private Brush _actualHighlightTextColor = ThemeResolver.ResolveBrush(_initialTheme, DefaultMaterialLightHighlightTextColor, DefaultDenaliLightHighlightTextColor);
        
        public Brush ActualHighlightTextColor
        {
            get
            {
                return this._actualHighlightTextColor;
            }
            private set
            {
                var oldValue = this._actualHighlightTextColor;
                this._actualHighlightTextColor = value;
                if (oldValue != this._actualHighlightTextColor)
                {
                    this.OnPropertyChanged(ActualHighlightTextColorPropertyName, oldValue, value);
                }
            }
        }

        internal const string ActualHoverHighlightTextColorPropertyName = "ActualHoverHighlightTextColor";
        private Brush _actualHoverHighlightTextColor = ThemeResolver.ResolveBrush(_initialTheme, DefaultMaterialLightHoverHighlightTextColor, DefaultDenaliLightHoverHighlightTextColor);
      
        public Brush ActualHoverHighlightTextColor
        {
            get
            {
                return this._actualHoverHighlightTextColor;
            }
            private set
            {
                var oldValue = this._actualHoverHighlightTextColor;
                this._actualHoverHighlightTextColor = value;
                if (oldValue != this._actualHoverHighlightTextColor)
                {
                    this.OnPropertyChanged(ActualHoverHighlightTextColorPropertyName, oldValue, value);
                }
            }
        }

        internal const string ActualHoverTextColorPropertyName = "ActualHoverTextColor";
        private Brush _actualHoverTextColor = ThemeResolver.ResolveBrush(_initialTheme, DefaultMaterialLightHoverTextColor, DefaultDenaliLightHoverTextColor);
       
        public Brush ActualHoverTextColor
        {
            get
            {
                return this._actualHoverTextColor;
            }
            private set
            {
                var oldValue = this._actualHoverTextColor;
                this._actualHoverTextColor = value;
                if (oldValue != this._actualHoverTextColor)
                {
                    this.OnPropertyChanged(ActualHoverTextColorPropertyName, oldValue, value);
                }
            }
        }

        internal const string ActualTextStylePropertyName = "ActualTextStyle";
        /// <summary>
        /// Null until TextStyle is set, because the fallback DefaultTextStyle is always null.
        /// </summary>
        private FontInfo _actualTextStyle;
        [SuppressWidgetMember]
        public FontInfo ActualTextStyle
        {
            get
            {
                return this._actualTextStyle;
            }
            private set
            {
                var oldValue = this._actualTextStyle;
                this._actualTextStyle = value;
                if (oldValue != this._actualTextStyle)
                {
                    this.OnPropertyChanged(ActualTextStylePropertyName, oldValue, value);
                }
            }
        }

        internal const string TextColorPropertyName = "TextColor";
        /// <summary>
        /// Starts as the static default captured when the instance is created; since it is then
        /// non-null, UpdateLabelTheme keeps using this brush rather than a newer DefaultTextColor
        /// until TextColor is set to null.
        /// </summary>
        private Brush _textColor = DefaultTextColor;
      
        public Brush TextColor
        {
            get
            {
                return this._textColor;
            }
            set
            {
                var oldValue = this._textColor;
                this._textColor = value;
                if (oldValue != this._textColor)
                {
                    this.OnPropertyChanged(TextColorPropertyName, oldValue, value);
                }
            }
        }

        internal const string HighlightTextColorPropertyName = "HighlightTextColor";
        /// <summary>
        /// Same initial capture as TextColor, using DefaultHighlightTextColor at construction time.
        /// </summary>
        private Brush _highlightTextColor = DefaultHighlightTextColor;
        
        public Brush HighlightTextColor
        {
            get
            {
                return this._highlightTextColor;
            }
            set
            {
                var oldValue = this._highlightTextColor;
                this._highlightTextColor = value;
                if (oldValue != this._highlightTextColor)
                {
                    this.OnPropertyChanged(HighlightTextColorPropertyName, oldValue, value);
                }
            }
        }

        internal const string HoverHighlightTextColorPropertyName = "HoverHighlightTextColor";
        private Brush _hoverHighlightTextColor = DefaultHoverHighlightTextColor;
          
        public Brush HoverHighlightTextColor
        {
            get
            {
                return this._hoverHighlightTextColor;
            }
            set
            {
                var oldValue = this._hoverHighlightTextColor;
                this._hoverHighlightTextColor = value;
                if (oldValue != this._hoverHighlightTextColor)
                {
                    this.OnPropertyChanged(HoverHighlightTextColorPropertyName, oldValue, value);
                }
            }
        }

        internal const string ShiftTypePropertyName = "ShiftType";
        private LabelShiftType _shiftType;
        /// <summary>
        /// Changing it marks the shift animation stale and recomputes the view's shift position.
        /// </summary>
        internal LabelShiftType ShiftType
        {
            get
            {
                return _shiftType;
            }
            set
            {
                var oldValue = _shiftType;
                _shiftType = value;

                if (oldValue != _shiftType)
                {
                    OnPropertyChanged(ShiftTypePropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Wraps this model in a XamLabel, then signals it once with an empty property name before
        /// returning it.
        /// </summary>
        internal override XamInputGroupItem CreateExternalObject()
        {
            XamLabel externalObject = new XamLabel(this);
            externalObject.OnImplementation_PropertyChanged(string.Empty);

            return externalObject;
        }

        internal const string IsShiftedPropertyName = "IsShifted";
        private bool _isShifted;
        /// <summary>
        /// Assigning a new value plays the shift animation; use SetIsShifted with animate set to
        /// false to jump straight to the end state instead.
        /// </summary>
        internal bool IsShifted
        {
            get
            {
                return _isShifted;
            }
            set
            {
                var oldValue = _isShifted;
                _isShifted = value;

                if (oldValue != _isShifted)
                {
                    OnPropertyChanged(IsShiftedPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// With animate false, the suspension flag is raised only around the assignment and
        /// restored in the finally block, even if the assignment throws, so an earlier true value
        /// is kept rather than cleared. Because a suspended play commits synchronously, nothing is
        /// left running afterwards. Passing the current value raises no change and does nothing.
        /// </summary>
        internal void SetIsShifted(bool isShifted, bool animate = true)
        {
            bool previousValue = shiftedAnimationSuspended;

            if (!animate)
            {
                // Do not animate when first drawn bottom  to tutomation jump-out
                shiftedAnimationSuspended = true;
            }

            try
            {
                IsShifted = isShifted;
            }
            finally
            {
                if (!animate)
                {
                    shiftedAnimationSuspended = previousValue;
                }
            }
        }

        internal const string IsHighlightedPropertyName = "IsHighlighted";
        private bool _isHighlighted;
        /// <summary>
        /// A new value plays the highlight color animation forward when true and backward when
        /// false.
        /// </summary>
        internal bool IsHighlighted
        {
            get
            {
                return _isHighlighted;
            }
            set
            {
                var oldValue = _isHighlighted;
                _isHighlighted = value;

                if (oldValue != _isHighlighted)
                {
                    OnPropertyChanged(IsHighlightedPropertyName, oldValue, value);
                }
            }
        }

        internal const string TextStylePropertyName = "TextStyle";
        private FontInfo _textStyle;
        [WidgetFontProperty("", "text", "Verdana", 13)]
        public FontInfo TextStyle
        {
            get
            {
                return this._textStyle;
            }
            set
            {
                var oldValue = this._textStyle;
                this._textStyle = value;
                if (oldValue != this._textStyle)
                {
                    this.OnPropertyChanged(TextStylePropertyName, oldValue, value);
                }
            }
        }

        
        internal const string HoverTextColorPropertyName = "HoverTextColor";
        /// <summary>
        /// Has no initial brush, so ActualHoverTextColor uses DefaultTextColor until this is set.
        /// </summary>
        private Brush _hoverTextColor;
        
        public Brush HoverTextColor
        {
            get
            {
                return this._hoverTextColor;
            }
            set
            {
                var oldValue = this._hoverTextColor;
                this._hoverTextColor = value;
                if (oldValue != this._hoverTextColor)
                {
                    this.OnPropertyChanged(HoverTextColorPropertyName, oldValue, value);
                }
            }
        }

        internal const string TextPropertyName = "Text";
        private string _text;
        [DontObfuscate]
        public string Text
        {
            get
            {
                return this._text;
            }
            set
            {
                var oldValue = this._text;
                this._text = value;
                if (oldValue != this._text)
                {
                    this.OnPropertyChanged(TextPropertyName, oldValue, value);
                }
            }
        }

        internal const string IsHoverPropertyName = "IsHover";
        private bool _isHover;
        /// <summary>
        /// No case in PropertyUpdatedOverride handles this name, so changing it only raises the
        /// notification; it is also copied into the export.
        /// </summary>
        public bool IsHover
        {
            get
            {
                return this._isHover;
            }
            set
            {
                var oldValue = this._isHover;
                this._isHover = value;
                if (oldValue != this._isHover)
                {
                    this.OnPropertyChanged(IsHoverPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// The two mouse handlers just toggle IsHover, which notifies only when the value actually
        /// changes.
        /// </summary>
        internal void OnMouseEnter()
        {
            this.IsHover = true;
        }

        internal void OnMouseLeave()
        {
            this.IsHover = false;
        }
        
        internal const string ValuePropertyName = "Value";
        private bool _value;
        /// <summary>
        /// Like IsDisabled below, it is only stored, notified and exported; PropertyUpdatedOverride
        /// has no case for it.
        /// </summary>
        public bool Value
        {
            get
            {
                return this._value;
            }
            set
            {
                var oldValue = this._value;
                this._value = value;
                if (oldValue != this._value)
                {
                    this.OnPropertyChanged(ValuePropertyName, oldValue, value);
                }
            }
        }

        internal const string IsDisabledPropertyName = "IsDisabled";
        private bool _isDisabled;
        [TSClientName("disabled")]
        [JSClientName("disabled")]
        public bool IsDisabled
        {
            get
            {
                return this._isDisabled;
            }
            set
            {
                var oldValue = this._isDisabled;
                this._isDisabled = value;
                if (oldValue != this._isDisabled)
                {
                    this.OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
                }
            }
        }

        #region Lifecycle

        /// <summary>
        /// The view's Model is linked back to this instance before OnInit runs, so the view can
        /// reach the model while it initializes.
        /// </summary>
        public Label()
        {
            LabelView impl = new LabelView();
            impl.Model = this;
            this.View = impl;

            this.View.OnInit();
        }

        /// <summary>
        /// Pushes the current Text into the view once the view reports it is ready; before that,
        /// Text changes still go to the view through the Text case.
        /// </summary>
        internal void OnViewReady()
        {
            this.View.UpdateLabelText();
        }

        [DontObfuscate]
        public void OnDetachedFromUI()
        {
            this.View.OnDetachedFromUI();
        }

        [DontObfuscate]
        public void OnAttachedToUI()
        {
            this.View.OnAttachedToUI();
        }

        /// <summary>
        /// Delegates validity entirely to whether the view reports itself ready.
        /// </summary>
        protected virtual bool IsValid()
        {
            return this.View.Ready();
        }
        #endregion Lifecycle

        #region Serialization
        [JAVASuppressWidgetMember]
        public LabelVisualModelExport ExportVisualModel()
        {
            return Export();
        }

        /// <summary>
        /// Serializes the same snapshot that ExportVisualModel returns.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
           return Export().Serialize();
        }

        /// <summary>
        /// Builds a plain snapshot of the label's state for export. Most values are copied from
        /// properties, but ActualTextColor is read back from the native label through
        /// NativeUI.GetColor, so it reports the color the view currently holds rather than the
        /// property value.
        /// </summary>
        internal LabelVisualModelExport Export()
        {
            LabelVisualModelExport model = new LabelVisualModelExport();

            var nativeLabel = View.NativeLabel;

            model.BaseTheme = BaseTheme;
            model.Density = Density;
            model.ActualDensity = ActualDensity;
            model.ActualTextColor = AppearanceHelper.FromBrushExtended(NativeUI.GetColor(nativeLabel));

            // The explicit cast converts by the underlying enum value.
            model.ShiftType = (Infragistics.Reveal.Controls.Inputs.LabelShiftType)ShiftType;
            model.IsShifted = IsShifted;
            model.IsHighlighted = IsHighlighted;

            model.Text = Text;
            model.IsHover = IsHover;
            model.Value = Value;
            model.IsDisabled = IsDisabled;            
            model.Name = this.Name;

            // Export fonts
            if (ActualTextStyle != null)
            {
                var fontInfo = ActualTextStyle;
                if (fontInfo.FontFamily != null)
                {
                    model.TextStyleFontFamily = fontInfo.FontFamily.Source;
                }
                if (fontInfo.FontSize.HasValue)
                {
                    if (!Double.IsNaN(fontInfo.FontSize.Value))
                    {
                        model.TextStyleFontSize = fontInfo.FontSize.Value;
                    }
                }
                if (fontInfo.FontWeight.HasValue)
                {
                    // ToString on a nullable with a value returns the inner value's text, so this
                    // yields the weight's own name rather than a nullable wrapper.
                    model.TextStyleFontWeight = fontInfo.FontWeight.ToString();
                }
                if (fontInfo.FontStyle.HasValue)
                {
                    model.TextStyleFontStyle = fontInfo.FontStyle.ToString();
                }
                if (fontInfo.FontStretch.HasValue)
                {
                    model.TextStyleFontStretch = fontInfo.FontStretch.ToString();
                }
            }

            return model;
        }

        /// <summary>
        /// Forwards the container straight to the view; the model keeps no reference to it.
        /// </summary>
        public void ProvideContainer(object container)
        {
            View.OnContainerProvided(container);
        }

       #endregion Serialization
    }
}
