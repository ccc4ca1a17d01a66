/*
 * Holds the state of an expandable panel with a caption, a description and a header. It works out
 * the colors and elevation the panel actually shows, and it animates the change between expanded
 * and collapsed. Each public setter stores its value and calls OnPropertyChanged, which raises
 * PropertyChanged and then PropertyUpdatedOverride. That method recomputes the Actual* values from
 * the state-specific, general and default settings and asks the IExpansionPanelView in View to
 * refresh. Changing Expanded builds five two-frame animations through View and
 * KeyFrameAnimationFactory and plays them. Only when the outer height animation finishes does it
 * publish the Expanded change and raise OnExpanded or OnCollapsed.
 */
using Infragistics.Reveal.Controls.Inputs;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    #region Base Class Override
    [WidgetElement]
    [TSWidget("XExpansionPanel")]
    [WidgetDependencyProperty]
    [XamWrapper]
    [WpfWidget("XamExpansionPanel")]
    [UwpWidget("XamExpansionPanel")]
    [MainWidget("ExpansionPanel")]
    [JsonAPIWidget("ExpansionPanel")]
    [TSClientName("XExpansionPanel", AllowObfuscation = true)]
    [Widget("ExpansionPanel")]
    [BlazorIgnore]
    #endregion // Base Class Override
    internal class ExpansionPanel : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Wrapper object that this model belongs to, if one has been assigned; nothing in this
        /// class assigns it.
        /// </summary>
        internal XamExpansionPanel ExternalObject;
        /// <summary>
        /// Returns the assigned wrapper. When none is assigned, it returns a freshly built one from
        /// CreateExternalObject without storing it in the field.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return ExternalObject != null ? ExternalObject : CreateExternalObject(); } }
        /// <summary>
        /// Builds a wrapper around this model and notifies it once before returning, so it can pick
        /// up the model's current state.
        /// </summary>
        internal virtual XamExpansionPanel CreateExternalObject() { var _externalObject = new XamExpansionPanel(this); _externalObject.OnImplementation_PropertyChanged(string.Empty); return _externalObject; }
        private IIcon expansionIndicatorIcon;
        #region Members

        /// <summary>
        /// A new panel starts with the caption text "Caption", not an empty string; the description
        /// below starts empty.
        /// </summary>
        string caption = CaptionPropertyName/* "Caption" */;
        internal const string CaptionPropertyName = "Caption";
        /// <summary>
        /// The user-set brush fields start null, and null means "not set". GetResolved* then falls
        /// through from the state-specific brush to the general brush and finally to a Default*
        /// constant.
        /// </summary>
        System.Windows.Media.Brush _captionTextColor;
        internal const string CaptionTextColorPropertyName = "CaptionTextColor";
        /// <summary>
        /// Each Actual* field starts at its Default* constant, so the view has a usable value
        /// before any property is set. PropertyUpdatedOverride later replaces it with the resolved
        /// brush.
        /// </summary>
        System.Windows.Media.Brush _actualCaptionTextColor = DefaultCaptionTextColor;
        internal const string ActualCaptionTextColorPropertyName = "ActualCaptionTextColor";
        System.Windows.Media.Brush _captionCollapsedTextColor;
        internal const string CaptionCollapsedTextColorPropertyName = "CaptionCollapsedTextColor";
        System.Windows.Media.Brush _captionExpandedTextColor;
        internal const string CaptionExpandedTextColorPropertyName = "CaptionExpandedTextColor";
        string description = string.Empty;
        internal const string DescriptionPropertyName = "Description";
        System.Windows.Media.Brush _descriptionTextColor;
        internal const string DescriptionTextColorPropertyName = "DescriptionTextColor";
        System.Windows.Media.Brush _actualDescriptionTextColor = DefaultDescriptionTextColor;
        internal const string ActualDescriptionTextColorPropertyName = "ActualDescriptionTextColor";
        System.Windows.Media.Brush _descriptionCollapsedTextColor;
        internal const string DescriptionCollapsedTextColorPropertyName = "DescriptionCollapsedTextColor";
        System.Windows.Media.Brush _descriptionExpandedTextColor;
        internal const string DescriptionExpandedTextColorPropertyName = "DescriptionExpandedTextColor";
        /// <summary>
        /// -1 means "no elevation chosen". PropertyUpdatedOverride maps -1 to DefaultElevation when
        /// it computes ActualElevation.
        /// </summary>
        int _Elevation = -1;
        internal const string ElevationPropertyName = "Elevation";
        int _actualElevation = DefaultElevation;
        internal const string ActualElevationPropertyName = "ActualElevation";
        /// <summary>
        /// A new panel starts expanded, and that initial state is not animated.
        /// </summary>
        bool expanded = true;
        internal const string ExpandedPropertyName = "Expanded";
        System.Windows.Media.Brush _headerBackgroundColor;
        internal const string HeaderBackgroundColorPropertyName = "HeaderBackgroundColor";
        System.Windows.Media.Brush _actualHeaderBackgroundColor = DefaultHeaderBackgroundColor;
        internal const string ActualHeaderBackgroundColorPropertyName = "ActualHeaderBackgroundColor";
        System.Windows.Media.Brush _headerCollapsedBackgroundColor;
        internal const string HeaderCollapsedBackgroundColorPropertyName = "HeaderCollapsedBackgroundColor";
        System.Windows.Media.Brush _headerExpandedBackgroundColor;
        internal const string HeaderExpandedBackgroundColorPropertyName = "HeaderExpandedBackgroundColor";
        /// <summary>
        /// The three shadow brushes have no user-facing counterpart here; they change only through
        /// their internal setters and otherwise stay at the Default* constants.
        /// </summary>
        System.Windows.Media.Brush _actualUmbraShadowColor = DefaultUmbraShadowColor;
        internal const string ActualUmbraShadowColorPropertyName = "ActualUmbraShadowColor";
        System.Windows.Media.Brush _actualPenumbraShadowColor = DefaultPenumbraShadowColor;
        internal const string ActualPenumbraShadowColorPropertyName = "ActualPenumbraShadowColor";
        System.Windows.Media.Brush _actualAmbientShadowColor = DefaultAmbientShadowColor;
        internal const string ActualAmbientShadowColorPropertyName = "ActualAmbientShadowColor";
        #endregion // Members

        #region Constructor

        /// <summary>
        /// Creates the view and stores it in View before handing the model to the view. Any
        /// property change that reaches PropertyUpdatedOverride during InitializeModel can
        /// therefore already call View.VerifyUI.
        /// </summary>
        public ExpansionPanel()
        {
            var view = CreateView();
            View = view;
            view.InitializeModel(this);
        }
        #endregion // Constructor

        #region Events

        [XamWidget]
        [WpfWidget]
        [UwpWidget]
        internal delegate void OnCollapsedEventHandler(object sender, OnCollapsedEventArgs args);

        /// <summary>
        /// Raised after a collapse animation has finished, together with the Expanded property
        /// change, not when Expanded is assigned. OnExpanded below follows the same timing for
        /// expanding.
        /// </summary>
        public event OnCollapsedEventHandler OnCollapsed;

        [XamWidget]
        [WpfWidget]
        [UwpWidget]
        internal delegate void OnExpandedEventHandler(object sender, OnExpandedEventArgs args);

        public event OnExpandedEventHandler OnExpanded;
        #endregion // Events

        /// <summary>
        /// Raised for every stored change, including the Actual* values that
        /// PropertyUpdatedOverride derives.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        #region Methods

        #region Protected

        /// <summary>
        /// Central notification path for all setters. Listeners hear about the change first; the
        /// derived values and the view refresh happen afterwards, in PropertyUpdatedOverride.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            // notify listeners
            if (this.PropertyChanged != null)
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));

            // Runs after the event. For example, setting CaptionTextColor first raises
            // PropertyChanged for CaptionTextColor and only then, from here, for
            // ActualCaptionTextColor.
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        #endregion // Protected

        #region Internal

        /// <summary>
        /// Set once in the constructor to the ExpansionPanelView from CreateView. Every animation,
        /// height query and refresh goes through it.
        /// </summary>
        protected internal IExpansionPanelView View
        {
            get;
            set;
        }

        #endregion // Internal
        #endregion // Methods

        #region Properties

        #region Public

        /// <summary>
        /// Assigning an equal string returns early, so no event is raised and nothing is refreshed.
        /// A real change ends in View.VerifyUI through PropertyUpdatedOverride.
        /// </summary>
        public string Caption
        {
            get
            {
                return this.caption;
            }
            set
            {
                if (value == this.caption)
                    return;

                string old = this.caption;

                this.caption = value;
                this.OnPropertyChanged("Caption", old, this.caption);
            }
        }

        /// <summary>
        /// Same pattern in every brush setter: the new value is always stored first, and the change
        /// is reported only when it differs from the previous one. Assigning the same brush
        /// instance again therefore raises nothing.
        /// </summary>
        public System.Windows.Media.Brush CaptionTextColor
        {
            get
            {
                return this._captionTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._captionTextColor;
                this._captionTextColor = value;

                if (oldValue != this._captionTextColor)
                    this.OnPropertyChanged("CaptionTextColor", oldValue, value);
            }
        }

        /// <summary>
        /// The private setter is reached only from PropertyUpdatedOverride, which keeps this value
        /// in step with GetResolvedCaptionTextColor for the current Expanded state.
        /// </summary>
        public System.Windows.Media.Brush ActualCaptionTextColor
        {
            get
            {
                return this._actualCaptionTextColor;
            }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualCaptionTextColor;
                this._actualCaptionTextColor = value;

                if (oldValue != this._actualCaptionTextColor)
                    this.OnPropertyChanged("ActualCaptionTextColor", oldValue, value);
            }
        }

        public System.Windows.Media.Brush CaptionCollapsedTextColor
        {
            get
            {
                return this._captionCollapsedTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._captionCollapsedTextColor;
                this._captionCollapsedTextColor = value;

                if (oldValue != this._captionCollapsedTextColor)
                    this.OnPropertyChanged("CaptionCollapsedTextColor", oldValue, value);
            }
        }

        public System.Windows.Media.Brush CaptionExpandedTextColor
        {
            get
            {
                return this._captionExpandedTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._captionExpandedTextColor;
                this._captionExpandedTextColor = value;

                if (oldValue != this._captionExpandedTextColor)
                    this.OnPropertyChanged("CaptionExpandedTextColor", oldValue, value);
            }
        }

        /// <summary>
        /// Handled like Caption: an equal string is ignored, and a change refreshes the view
        /// through PropertyUpdatedOverride.
        /// </summary>
        public string Description
        {
            get
            {
                return this.description;
            }
            set
            {
                if (value == this.description)
                    return;

                string old = this.description;

                this.description = value;
                this.OnPropertyChanged("Description", old, this.description);
            }
        }

        /// <summary>
        /// The general description color, used in either state when the matching state-specific
        /// description color is null.
        /// </summary>
        public System.Windows.Media.Brush DescriptionTextColor
        {
            get
            {
                return this._descriptionTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._descriptionTextColor;
                this._descriptionTextColor = value;

                if (oldValue != this._descriptionTextColor)
                    this.OnPropertyChanged("DescriptionTextColor", oldValue, value);
            }
        }

        public System.Windows.Media.Brush ActualDescriptionTextColor
        {
            get
            {
                return this._actualDescriptionTextColor;
            }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualDescriptionTextColor;
                this._actualDescriptionTextColor = value;

                if (oldValue != this._actualDescriptionTextColor)
                    this.OnPropertyChanged("ActualDescriptionTextColor", oldValue, value);
            }
        }

        /// <summary>
        /// Takes precedence over DescriptionTextColor only while the panel is collapsed;
        /// DescriptionExpandedTextColor below does the same while expanded.
        /// </summary>
        public System.Windows.Media.Brush DescriptionCollapsedTextColor
        {
            get
            {
                return this._descriptionCollapsedTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._descriptionCollapsedTextColor;
                this._descriptionCollapsedTextColor = value;

                if (oldValue != this._descriptionCollapsedTextColor)
                    this.OnPropertyChanged("DescriptionCollapsedTextColor", oldValue, value);
            }
        }

        public System.Windows.Media.Brush DescriptionExpandedTextColor
        {
            get
            {
                return this._descriptionExpandedTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._descriptionExpandedTextColor;
                this._descriptionExpandedTextColor = value;

                if (oldValue != this._descriptionExpandedTextColor)
                    this.OnPropertyChanged("DescriptionExpandedTextColor", oldValue, value);
            }
        }

        /// <summary>
        /// Raw elevation as assigned. Any value other than -1, including other negatives, is copied
        /// unchanged into ActualElevation.
        /// </summary>
        public int Elevation
        {
            get
            {
                return _Elevation;
            }
            set
            {
                int old = _Elevation;

                _Elevation = value;
                if (_Elevation != old)
                    this.OnPropertyChanged("Elevation", old, value);
            }
        }

        /// <summary>
        /// Derived from Elevation in PropertyUpdatedOverride. A change here in turn calls
        /// View.VerifyUI through the ActualElevation case.
        /// </summary>
        public int ActualElevation
        {
            get
            {
                return _actualElevation;
            }
            internal set
            {
                int old = _actualElevation;

                _actualElevation = value;
                if (_actualElevation != old)
                    this.OnPropertyChanged("ActualElevation", old, value);
            }
        }

        /// <summary>
        /// The getter reports the new value right away. PropertyChanged for Expanded, the Actual*
        /// color update and the OnExpanded/OnCollapsed event all wait until the outer animation
        /// completes.
        /// </summary>
        public bool Expanded
        {
            get
            {
                return this.expanded;
            }
            set
            {
                // Setting the current state again, for example Expand() on an expanded panel,
                // plays no animation and raises no events.
                if (value == this.expanded)
                    return;

                // The view's animation factory has to exist before the Create*Animation calls
                // below ask the view for effects.
                this.EnsureAnimations();

                var oldValue = expanded;

                // Stored before the animations are built. The Actual* brushes still hold the old
                // state's colors, because PropertyUpdatedOverride has not run yet, so each
                // animation starts from the colors on screen.
                this.expanded = value;

                // All five animations are built for the new state and share the same 300 ms timing
                // values.
                IKeyFrameAnimation captionTextAnimation = CreateCaptionTextAnimation(this.expanded),
                    descriptionTextAnimation = CreateDescriptionTextAnimation(this.expanded),
                    headerBackgroundAnimaton = CreateHeaderBackgroundAnimation(this.expanded),
                    innerAnimation = CreateInnerAnimation(this.expanded),
                    outerAnimation = CreateOuterAnimation(this.expanded);

                // play animations
                captionTextAnimation.Play();
                descriptionTextAnimation.Play();
                headerBackgroundAnimaton.Play();
                innerAnimation.Play();
                outerAnimation.Play();

                // Each continuation is scheduled on the calling thread's synchronization context.
                // FromCurrentSynchronizationContext throws when there is none, so this setter
                // needs such a context, as a UI thread provides. Without continuation options a
                // continuation runs however its Finished task ends.
                captionTextAnimation.Finished.ContinueWith(t =>
                {
                    captionTextAnimation.CommitStyles();
                }, TaskScheduler.FromCurrentSynchronizationContext());

                descriptionTextAnimation.Finished.ContinueWith(t =>
                {
                    descriptionTextAnimation.CommitStyles();
                }, TaskScheduler.FromCurrentSynchronizationContext());

                headerBackgroundAnimaton.Finished.ContinueWith(t =>
                {
                    headerBackgroundAnimaton.CommitStyles();
                }, TaskScheduler.FromCurrentSynchronizationContext());

                innerAnimation.Finished.ContinueWith(t =>
                {
                    innerAnimation.CommitStyles();
                }, TaskScheduler.FromCurrentSynchronizationContext());

                // Only the outer animation's completion publishes the change. Passing through
                // OnPropertyChanged lets PropertyUpdatedOverride move the Actual* colors to the
                // new state or, if they are already equal, call VerifyUI.
                outerAnimation.Finished.ContinueWith(t =>
                {
                    outerAnimation.CommitStyles();

                    // raise event after transition is complete
                    this.OnPropertyChanged("Expanded", oldValue, this.expanded);
                    // The event is chosen by the field as it stands when the continuation runs,
                    // not by the value this call stored. Another toggle before the animation ends
                    // therefore decides which event fires.
                    if (this.expanded)
                    {
                        if (this.OnExpanded != null)
                            this.OnExpanded(this, new OnExpandedEventArgs());
                    }
                    else
                    {
                        if (this.OnCollapsed != null)
                            this.OnCollapsed(this, new OnCollapsedEventArgs());
                    }
                }, TaskScheduler.FromCurrentSynchronizationContext());
            }
        }

        /// <summary>
        /// General header background, used in either state when the matching state-specific header
        /// brush is null.
        /// </summary>
        public System.Windows.Media.Brush HeaderBackgroundColor
        {
            get
            {
                return this._headerBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._headerBackgroundColor;
                this._headerBackgroundColor = value;

                if (oldValue != this._headerBackgroundColor)
                    this.OnPropertyChanged("HeaderBackgroundColor", oldValue, value);
            }
        }

        /// <summary>
        /// Kept equal to GetResolvedHeaderBackgroundColor for the current state. It is also the
        /// start frame of the header background animation.
        /// </summary>
        public System.Windows.Media.Brush ActualHeaderBackgroundColor
        {
            get
            {
                return this._actualHeaderBackgroundColor;
            }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualHeaderBackgroundColor;
                this._actualHeaderBackgroundColor = value;

                if (oldValue != this._actualHeaderBackgroundColor)
                    this.OnPropertyChanged("ActualHeaderBackgroundColor", oldValue, value);
            }
        }

        public System.Windows.Media.Brush HeaderCollapsedBackgroundColor
        {
            get
            {
                return this._headerCollapsedBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._headerCollapsedBackgroundColor;
                this._headerCollapsedBackgroundColor = value;

                if (oldValue != this._headerCollapsedBackgroundColor)
                    this.OnPropertyChanged("HeaderCollapsedBackgroundColor", oldValue, value);
            }
        }

        public System.Windows.Media.Brush HeaderExpandedBackgroundColor
        {
            get
            {
                return this._headerExpandedBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._headerExpandedBackgroundColor;
                this._headerExpandedBackgroundColor = value;

                if (oldValue != this._headerExpandedBackgroundColor)
                    this.OnPropertyChanged("HeaderExpandedBackgroundColor", oldValue, value);
            }
        }

        /// <summary>
        /// The three shadow brushes and ActualElevation only trigger View.VerifyUI when they
        /// change; nothing in this class computes the shadow brushes.
        /// </summary>
        public System.Windows.Media.Brush ActualUmbraShadowColor
        {
            get
            {
                return this._actualUmbraShadowColor;
            }
            internal set
            {
                System.Windows.Media.Brush oldValue = this._actualUmbraShadowColor;
                this._actualUmbraShadowColor = value;

                if (oldValue != this._actualUmbraShadowColor)
                    this.OnPropertyChanged("ActualUmbraShadowColor", oldValue, value);
            }
        }

        public System.Windows.Media.Brush ActualPenumbraShadowColor
        {
            get
            {
                return this._actualPenumbraShadowColor;
            }
            internal set
            {
                System.Windows.Media.Brush oldValue = this._actualPenumbraShadowColor;
                this._actualPenumbraShadowColor = value;

                if (oldValue != this._actualPenumbraShadowColor)
                    this.OnPropertyChanged("ActualPenumbraShadowColor", oldValue, value);
            }
        }

        public System.Windows.Media.Brush ActualAmbientShadowColor
        {
            get
            {
                return this._actualAmbientShadowColor;
            }
            internal set
            {
                System.Windows.Media.Brush oldValue = this._actualAmbientShadowColor;
                this._actualAmbientShadowColor = value;

                if (oldValue != this._actualAmbientShadowColor)
                    this.OnPropertyChanged("ActualAmbientShadowColor", oldValue, value);
            }
        }
        #endregion // Public
        #endregion // Properties

        #region Methods

        #region Private

        #region New

        /// <summary>
        /// Not virtual, and called from the constructor, so every panel gets an ExpansionPanelView.
        /// </summary>
        protected ExpansionPanelView CreateView()
        {
            return new ExpansionPanelView();
        }

        #endregion // New

        #region Virtuals (with impl for base class)

        /// <summary>
        /// Recomputes the derived values and refreshes the view after any property change. Changes
        /// to Actual* values, Caption and Description call VerifyUI directly. Changes to source
        /// colors or Expanded refresh through the Actual* setters they trigger.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                // Any input to the three resolved brushes, including Expanded itself, sends all
                // three through resolution again.
                case CaptionTextColorPropertyName:
                case CaptionExpandedTextColorPropertyName:
                case CaptionCollapsedTextColorPropertyName:
                case DescriptionTextColorPropertyName:
                case DescriptionExpandedTextColorPropertyName:
                case DescriptionCollapsedTextColorPropertyName:
                case HeaderBackgroundColorPropertyName:
                case HeaderCollapsedBackgroundColorPropertyName:
                case HeaderExpandedBackgroundColorPropertyName:
                case ExpandedPropertyName:
                    // update the colors
                    var oldHeaderBackgroundColor = this.ActualHeaderBackgroundColor;
                    var newHeaderBackgroundColor = this.GetResolvedHeaderBackgroundColor();

                    var oldCaptionTextColor = this.ActualCaptionTextColor;
                    var newCaptionTextColor = this.GetResolvedCaptionTextColor();

                    var oldDescriptionTextColor = this.ActualDescriptionTextColor;
                    var newDescriptionTextColor = this.GetResolvedDescriptionTextColor();

                    // While collapsed, setting CaptionExpandedTextColor resolves to the same
                    // collapsed brushes, so nothing is assigned. While expanded, the same
                    // assignment changes ActualCaptionTextColor, and its own case calls VerifyUI.
                    if (oldHeaderBackgroundColor != newHeaderBackgroundColor || oldCaptionTextColor != newCaptionTextColor || oldDescriptionTextColor != newDescriptionTextColor)
                    {
                        // All three are assigned. Each setter raises an event and a VerifyUI call
                        // only for its own brush if that brush actually changed, so one color
                        // change gives one refresh.
                        this.ActualHeaderBackgroundColor = newHeaderBackgroundColor;
                        this.ActualCaptionTextColor = newCaptionTextColor;
                        this.ActualDescriptionTextColor = newDescriptionTextColor;
                    }
                    else
                    {
                        // After an expand or collapse that leaves every brush the same, no Actual*
                        // setter fires, so the view is refreshed here instead.
                        if (propertyName == ExpandedPropertyName)
                            this.View.VerifyUI();
                    }
                    break;
                case ElevationPropertyName:
                    // For example, Elevation -1 gives ActualElevation 2 (DefaultElevation), and
                    // Elevation 5 gives 5.
                    this.ActualElevation = this.Elevation == -1 ? DefaultElevation : this.Elevation;
                    break;
                // Values that the view renders directly; a change here needs only a refresh.
                case ActualElevationPropertyName:
                case ActualUmbraShadowColorPropertyName:
                case ActualPenumbraShadowColorPropertyName:
                case ActualAmbientShadowColorPropertyName:
                case ActualHeaderBackgroundColorPropertyName:
                case ActualCaptionTextColorPropertyName:
                case ActualDescriptionTextColorPropertyName:
                case CaptionPropertyName:
                case DescriptionPropertyName:
                    this.View.VerifyUI();
                    break;
            }
        }

        #endregion // Virtuals (with impl for base class)
        #region Various

        /// <summary>
        /// Builds a foreground color transition from the caption color now shown to the color
        /// resolved for the target state. The view supplies the effect with the given timing, and
        /// the shared factory turns it into a playable animation.
        /// </summary>
        private IKeyFrameAnimation CreateCaptionTextAnimation(bool expand)
        {
            // create animation
            var oldColor = this.ActualCaptionTextColor;
            // Resolves for the state passed in, not for Expanded, so the caller can ask for the
            // target color.
            var newColor = this.GetResolvedCaptionTextColor(expand);
            var timing = expand ? this.CreateExpandAnimationTiming() : this.CreateCollapseAnimationTiming();
            var effect = this.View.CreateCaptionTextAnimationEffect(timing);
            var firstFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.Foreground, oldColor) };
            var secondFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.Foreground, newColor) };

            // Frames are added in order, so the first one is the start value and the second the
            // end value.
            effect.AddFrame(firstFrameProperties);
            effect.AddFrame(secondFrameProperties);

            return KeyFrameAnimationFactory.Instance.CreateAnimation(effect);
        }

        /// <summary>
        /// Same two-frame foreground transition as the caption, applied to the description through
        /// its own effect from the view.
        /// </summary>
        private IKeyFrameAnimation CreateDescriptionTextAnimation(bool expand)
        {
            // create animation
            var oldColor = this.ActualDescriptionTextColor;
            var newColor = this.GetResolvedDescriptionTextColor(expand);
            var timing = expand ? this.CreateExpandAnimationTiming() : this.CreateCollapseAnimationTiming();
            var effect = this.View.CreateDescriptionTextAnimationEffect(timing);
            var firstFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.Foreground, oldColor) };
            var secondFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.Foreground, newColor) };

            effect.AddFrame(firstFrameProperties);
            effect.AddFrame(secondFrameProperties);

            return KeyFrameAnimationFactory.Instance.CreateAnimation(effect);
        }

        /// <summary>
        /// Same two-frame transition, applied to the header's Background property rather than
        /// Foreground.
        /// </summary>
        private IKeyFrameAnimation CreateHeaderBackgroundAnimation(bool expand)
        {
            // create animation
            var oldColor = this.ActualHeaderBackgroundColor;
            var newColor = this.GetResolvedHeaderBackgroundColor(expand);
            var timing = expand ? this.CreateExpandAnimationTiming() : this.CreateCollapseAnimationTiming();
            var effect = this.View.CreateHeaderBackgroundAnimationEffect(timing);
            var firstFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.Background, oldColor) };
            var secondFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.Background, newColor) };

            effect.AddFrame(firstFrameProperties);
            effect.AddFrame(secondFrameProperties);

            return KeyFrameAnimationFactory.Instance.CreateAnimation(effect);
        }

        /// <summary>
        /// Slides and fades the inner content. Expanding moves it from one content height above its
        /// place down to 0 while opacity goes from 0 to 1; collapsing runs the reverse.
        /// </summary>
        private IKeyFrameAnimation CreateInnerAnimation(bool expand)
        {
            // get content area height
            var innerContentAreaHeight = this.View.GetInnerContentAreaHeight();

            // The animation uses 500 whenever the view reports a height of zero or less.
            if (innerContentAreaHeight <= 0)
                innerContentAreaHeight = 500;

            // determine animation properties
            var offsetYOne = expand ? -innerContentAreaHeight : 0.0;
            var offsetYTwo = expand ? 0.0 : -innerContentAreaHeight;

            var opacityOne = expand ? 0.0 : 1.0;
            var opacityTwo = expand ? 1.0 : 0.0;

            var timing = expand ? this.CreateExpandAnimationTiming() : this.CreateCollapseAnimationTiming();
            // Example with a height of 120: expanding animates Y from -120 to 0 and opacity from 0
            // to 1, and collapsing animates Y from 0 to -120 and opacity from 1 to 0.
            var transformOne = new System.Windows.Media.TranslateTransform() { Y = offsetYOne };
            var transformTwo = new System.Windows.Media.TranslateTransform() { Y = offsetYTwo };
            var effect = this.View.CreateInnerAnimationEffect(timing);
            var firstFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.RenderTransform, transformOne), new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, opacityOne) };
            var secondFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.RenderTransform, transformTwo), new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, opacityTwo) };

            effect.AddFrame(firstFrameProperties);
            effect.AddFrame(secondFrameProperties);

            return KeyFrameAnimationFactory.Instance.CreateAnimation(effect);
        }

        /// <summary>
        /// Animates the height of the outer content area between 0 and the inner content height. It
        /// queries the view for the height itself, separately from CreateInnerAnimation.
        /// </summary>
        private IKeyFrameAnimation CreateOuterAnimation(bool expand)
        {
            // get content area height
            var innerContentAreaHeight = this.View.GetInnerContentAreaHeight();

            // Same fallback of 500 as the inner animation, so both animations use the same
            // distance when the view reports no height.
            if (innerContentAreaHeight <= 0)
                innerContentAreaHeight = 500;

            // determine animation properties
            var heightOne = expand ? 0.0 : innerContentAreaHeight;
            // Example with a height of 120: expanding goes from 0 to 120, and collapsing goes from
            // 120 to 0.
            var heightTwo = expand ? innerContentAreaHeight : 0.0;

            var timing = expand ? this.CreateExpandAnimationTiming() : this.CreateCollapseAnimationTiming();
            var effect = this.View.CreateOuterAnimationEffect(timing);
            var firstFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.Height, heightOne) };
            var secondFrameProperties = new AnimationKeyFrameProperty[] { new AnimationKeyFrameProperty(UIElementPropertyId.Height, heightTwo) };

            effect.AddFrame(firstFrameProperties);
            effect.AddFrame(secondFrameProperties);

            return KeyFrameAnimationFactory.Instance.CreateAnimation(effect);
        }

        /// <summary>
        /// 300 ms with cubic-bezier easing, the same values as CreateExpandAnimationTiming. Each
        /// call returns a new timing object, so no two effects share one.
        /// </summary>
        private AnimationKeyFrameEffectTiming CreateCollapseAnimationTiming()
        {
            return new AnimationKeyFrameEffectTiming()
            {
                Duration = 300,
                Easing = KeyFrameEffectEasing.CubicBezier
            };
        }

        private AnimationKeyFrameEffectTiming CreateExpandAnimationTiming()
        {
            return new AnimationKeyFrameEffectTiming()
            {
                Duration = 300,
                Easing = KeyFrameEffectEasing.CubicBezier,
            };
        }

        /// <summary>
        /// Has to run before any effect is requested from the view; the Expanded setter calls it
        /// first.
        /// </summary>
        private void EnsureAnimations()
        {
            this.View.EnsureAnimationFactory();
        }

        /// <summary>
        /// Resolves for the current Expanded value. PropertyUpdatedOverride uses this overload; the
        /// animation builders pass the target state explicitly.
        /// </summary>
        private System.Windows.Media.Brush GetResolvedCaptionTextColor()
        {
            return this.GetResolvedCaptionTextColor(this.Expanded);
        }

        /// <summary>
        /// Precedence: the brush for the given state, then CaptionTextColor, then
        /// DefaultCaptionTextColor. For example, with only CaptionTextColor set, both states
        /// resolve to it. If CaptionExpandedTextColor is also set, the expanded state uses that
        /// brush instead.
        /// </summary>
        private System.Windows.Media.Brush GetResolvedCaptionTextColor(bool expanded)
        {
            System.Windows.Media.Brush result;

            var expandedOrCollapsedCaptionTextColor = expanded ? this.CaptionExpandedTextColor : this.CaptionCollapsedTextColor;

            if (expandedOrCollapsedCaptionTextColor != null)
                result = expandedOrCollapsedCaptionTextColor;
            else
                result = this.CaptionTextColor != null ? this.CaptionTextColor : DefaultCaptionTextColor;

            return result;
        }

        private System.Windows.Media.Brush GetResolvedDescriptionTextColor()
        {
            return this.GetResolvedDescriptionTextColor(this.Expanded);
        }

        /// <summary>
        /// Same precedence as the caption: the state-specific description brush, then
        /// DescriptionTextColor, then DefaultDescriptionTextColor.
        /// </summary>
        private System.Windows.Media.Brush GetResolvedDescriptionTextColor(bool expanded)
        {
            System.Windows.Media.Brush result;

            var expandedOrCollapsedDescriptionTextColor = expanded ? this.DescriptionExpandedTextColor : this.DescriptionCollapsedTextColor;

            if (expandedOrCollapsedDescriptionTextColor != null)
                result = expandedOrCollapsedDescriptionTextColor;
            else
                result = this.DescriptionTextColor != null ? this.DescriptionTextColor : DefaultDescriptionTextColor;

            return result;
        }

        private System.Windows.Media.Brush GetResolvedHeaderBackgroundColor()
        {
            return this.GetResolvedHeaderBackgroundColor(this.Expanded);
        }

        /// <summary>
        /// Same precedence applied to the header background, ending at
        /// DefaultHeaderBackgroundColor.
        /// </summary>
        private System.Windows.Media.Brush GetResolvedHeaderBackgroundColor(bool expanded)
        {
            System.Windows.Media.Brush result;

            var expandedOrCollapsedHeaderBackgroundColor = expanded ? this.HeaderExpandedBackgroundColor : this.HeaderCollapsedBackgroundColor;

            if (expandedOrCollapsedHeaderBackgroundColor != null)
                result = expandedOrCollapsedHeaderBackgroundColor;
            else
                result = this.HeaderBackgroundColor != null ? this.HeaderBackgroundColor : DefaultHeaderBackgroundColor;

            return result;
        }

        #endregion // Various
        #endregion // Private

        #region Public

        /// <summary>
        /// Goes through the Expanded setter, so it animates and raises OnCollapsed only if the
        /// panel is currently expanded.
        /// </summary>
        public void Collapse()
        {
            this.Expanded = false;
        }

        public void Expand()
        {
            this.Expanded = true;
        }

        [DontObfuscate]
        [SuppressWidgetMember]
        public void NotifySizeChanged()
        {
        }

        [DontObfuscate]
        [SuppressWidgetMember]
        public void ProvideHeader(object expansionPanelHeader)
        {
            // Hands the header element to the view; the model keeps no reference to it.
            this.View.ProvideHeader(expansionPanelHeader);
        }

        [DontObfuscate]
        [SuppressWidgetMember]
        public void ProvideContentAreaOuter(object expansionPanelContentAreaOuter)
        {
            // Forwards the outer content element to the view, whose effects the animations are
            // built on.
            this.View.ProvideContentAreaOuter(expansionPanelContentAreaOuter);
        }

        [DontObfuscate]
        [SuppressWidgetMember]
        public void ProvideContentAreaInner(object expansionPanelContentAreaInner)
        {
            this.View.ProvideContentAreaInner(expansionPanelContentAreaInner);
        }

        /// <summary>
        /// Goes through the Expanded setter, so every call starts a new transition and finishes
        /// with either OnExpanded or OnCollapsed.
        /// </summary>
        public void Toggle()
        {
            this.Expanded = !this.Expanded;
        }
        #endregion // Public

        #endregion // Methods

        #region Constants

        /// <summary>
        /// These defaults are static and not readonly, so they are shared by every panel.
        /// Reassigning one changes later resolution, but Actual* fields that were already
        /// initialized keep their value until they are recomputed.
        /// </summary>
        internal static System.Windows.Media.Brush DefaultCaptionTextColor = BrushUtil.FromArgb(0xbc, 0x00, 0x00, 0x00);
        internal static System.Windows.Media.Brush DefaultDescriptionTextColor = BrushUtil.FromArgb(0xbc, 0x00, 0x00, 0x00);
        /// <summary>
        /// The elevation used whenever Elevation is -1, including on a new panel.
        /// </summary>
        internal static int DefaultElevation = 2;
        internal static System.Windows.Media.Brush DefaultHeaderBackgroundColor = BrushUtil.FromArgb(0xff, 0xf5, 0xf5, 0xf5);
        internal static System.Windows.Media.Brush DefaultUmbraShadowColor = BrushUtil.FromArgb(0x42, 0x00, 0x00, 0x00); // #42000000
        internal static System.Windows.Media.Brush DefaultPenumbraShadowColor = BrushUtil.FromArgb(0x1e, 0x00, 0x00, 0x00); // #1e000000
        internal static System.Windows.Media.Brush DefaultAmbientShadowColor = BrushUtil.FromArgb(0x14, 0x00, 0x00, 0x00); // #14000000

        #endregion // Constants
    }
}
