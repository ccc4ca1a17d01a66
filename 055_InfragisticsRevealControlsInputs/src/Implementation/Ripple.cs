using Infragistics.Reveal.Controls.Inputs.ExportData;
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Runtime.CompilerServices;
using System.Threading.Tasks;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	/// <summary>
	/// Model class for a ripple control.
	/// </summary>
	[UwpWidget("XamRipple")]
	[WpfWidget("XamRipple")]
	[Widget("Ripple")]
	[WidgetElement]
	[WidgetDependencyProperty]
	[XamWrapper]
	[MainWidget("Ripple")]
	[TSWidget("XRipple")]
	[JsonAPIWidget("Ripple")]
	[TSClientName("XRipple", AllowObfuscation = true)]
	[BlazorIgnore]
	internal class Ripple : IWidgetInternalObject, INotifyPropertyChanged
    {
        #region Internal XamWrapper property for extending functionality in tests.
        internal XamRipple ExternalObject;

        internal virtual XamRipple CreateExternalObject()
        {
            var wrapper = new XamRipple(this);

            //this simulates a PropertyChange event which will trigger a redraw.
            wrapper.OnImplementation_PropertyChanged(string.Empty);

            return wrapper;
        }

        object IWidgetInternalObject.ExternalObject
        {
            get {
                // When ExternalObject is null, a new wrapper is created on each access.
                return this.ExternalObject ?? this.CreateExternalObject();
            }
        }
        #endregion Internal XamWrapper property for extending functionality in tests.

        #region EventSource
        internal const string EventSourcePropertyName = "EventSource";
        private object _eventSource = null;
        #endregion EventSource

        #region RippleColor
        internal const string RippleColorPropertyName = "RippleColor";
        private Brush _rippleColor = null;
        #endregion RippleColor

        #region HoverColor
        internal const string HoverColorPropertyName = "HoverColor";
        private Brush _hoverColor = null;
        #endregion HoverColor

        #region ActualHoverColor
        internal const string ActualHoverColorPropertyName = "ActualHoverColor";

        /// <summary>
        /// The Actual colours start at the defaults, so they hold a usable brush before any colour
        /// is set.
        /// </summary>
        private Brush _actualHoverColor = DefaultHoverColor;
        #endregion ActualHoverColor

        #region RippleDuration
        internal const string RippleDurationPropertyName = "RippleDuration";

        private System.Collections.Generic.LinkedList<Reveal.IKeyFrameAnimation> _animationQueue =
                new System.Collections.Generic.LinkedList<Reveal.IKeyFrameAnimation>();
        #endregion RippleDuration

        #region ActualRippleColor
        internal const string ActualRippleColorPropertyName = "ActualRippleColor";
        private Brush _actualRippleColor = DefaultRippleColor;
        #endregion ActualRippleColor

        #region RippleDuration
        /// <summary>
        /// The default duration is 600 milliseconds.
        /// </summary>
        private double _rippleDuration = 600;
        #endregion RippleDuration

        #region IsDisabled
        internal const string IsDisabledPropertyName = "IsDisabled";
        private bool _isDisabled;
        #endregion IsDisabled

        #region IsCentered
        internal const string IsCenteredPropertyName = "IsCentered";
        private bool _isCentered;
        #endregion IsCentered

        #region IsHoverEnabled
        internal const string IsHoverEnabledPropertyName = "IsHoverEnabled";
        private bool _isHoverEnabled;
        #endregion IsHoverEnabled

        /// <summary>
        /// Instantiates a new instance of the Ripple class.
        /// </summary>
        public Ripple()
        {
            // The model is assigned to the view before OnInit, so the view can read the model
            // during initialisation.
            RippleView view = new RippleView();
            view.Model = this;
            this.View = view;
            this.View.OnInit();
        }
	
		/// <summary>
		/// The view that is rendering this widget.
		/// </summary>
		protected internal IRippleView View { get; set; }
		
		#region PropertyChanged
		
		/// <summary>
		/// Raises the PropertyChanged event.
		/// </summary>
		/// <param name="propertyName">The name of the property</param>
		/// <param name="oldValue">The previous property value.</param>
		/// <param name="newValue">The new property value.</param>
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			if (PropertyChanged != null)
			{
				PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
            // Subclass handling runs after subscribers are notified, and it runs even when nobody
            // is subscribed.
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }
        #endregion

        /// <summary>
        /// Called when a property in the view model changes
        /// </summary>
        /// <param name="propertyName">Name of the property</param>
        /// <param name="oldValue">Old value of the property</param>
        /// <param name="newValue">New value of the property</param>
        protected virtual void PropertyUpdatedOverride(string propertyName, Object oldValue, Object newValue)
        {
            // Setting RippleColor or HoverColor updates the matching Actual property, which raises
            // its own change and comes back here to refresh the view. A null colour falls back to
            // the static default.
            if (propertyName == RippleColorPropertyName)
            {
                this.ActualRippleColor = (this.RippleColor != null) ? this.RippleColor : DefaultRippleColor;
            }
            else if (propertyName == HoverColorPropertyName)
            {
                this.ActualHoverColor = (this.HoverColor != null) ? this.HoverColor : DefaultHoverColor;
            }
            else if (propertyName == EventSourcePropertyName)
            {
                // An EventSource set before the view is ready is not forwarded here; OnViewReady
                // forwards it later.
                if (this.View.Ready())
                {
                    this.View.OnEventSourceChanged();
                }
            }
            else if (propertyName == ActualRippleColorPropertyName)
            {
                this.UpdateRippleElement();
            }
            else if (propertyName == ActualHoverColorPropertyName)
            {
                this.UpdateHoverElement();
            }
        }

        private void UpdateHoverElement()
        {
            // While disabled, a colour change clears the hover tint instead of refreshing it.
            if (this.IsDisabled)
			{
				this.View.RemoveHoverColor();
				return;
			}

            this.View.UpdateHoverElement();
        }

        private void UpdateRippleElement()
        {
        }

        internal bool IsHovered
        {
            get;
            set;
        }

		internal void OnEnter()
		{
			// IsHovered is set before the disabled check, so it follows the pointer even while the
			// control is disabled.
			this.IsHovered = true;

			if (this.IsDisabled)
			{
				this.View.RemoveHoverColor();
				return;
			}

            // The hover tint appears only when hover is enabled. With hover off, entering leaves
            // the view unchanged.
            if (this.IsHoverEnabled)
			{
				this.View.SetHoverColor();
			}			
		}

		internal void OnLeave()
		{
			this.IsHovered = false;

            // A disabled control has its hover tint cleared on leave as well as on enter, whatever
            // IsHoverEnabled is.
            if (this.IsHoverEnabled || this.IsDisabled)
			{
				this.View.RemoveHoverColor();
			}			
		}

        #region Properties

        /// <summary>
        /// The element that will listen for input events for the ripple control.
        /// If one is not provided, the entire control will respond to input.
        /// </summary>
        public object EventSource
        {
            get
            {
                return this._eventSource;
            }
            set
            {
                object dirtyValue = this._eventSource;
                this._eventSource = value;
                // Brush and object setters compare by reference. Assigning an equal but distinct
                // instance still raises a change, and assigning the same instance raises none.
                if (dirtyValue != this._eventSource)
                {
                    this.OnPropertyChanged(EventSourcePropertyName, dirtyValue, value);
                }
            }
        }

        /// <summary>
        /// The color of the ripple
        /// </summary>
        public Brush RippleColor
        {
            get
            {
                return this._rippleColor;
            }
            set
            {
                Brush dirtyValue = this._rippleColor;
                this._rippleColor = value;
                if (dirtyValue != this._rippleColor)
                {
                    this.OnPropertyChanged(RippleColorPropertyName, dirtyValue, value);
                }
            }
        }

        /// <summary>
        /// The color of the hover effect
        /// </summary>
        public Brush HoverColor
        {
            get
            {
                return this._hoverColor;
            }
            set
            {
                Brush dirtyValue = this._hoverColor;
                this._hoverColor = value;
                if (dirtyValue != this._hoverColor)
                {
                    this.OnPropertyChanged(HoverColorPropertyName, dirtyValue, value);
                }
            }

        }

        /// <summary>
        /// The color of the hover effect
        /// </summary>
        public Brush ActualHoverColor
        {
            get
            {
                return this._actualHoverColor;
            }
            internal set
            {
                Brush dirtyValue = this._actualHoverColor;
                this._actualHoverColor = value;
                if (dirtyValue != this._actualHoverColor)
                {
                    this.OnPropertyChanged(ActualHoverColorPropertyName, dirtyValue, value);
                }
            }

        }


        #region Display Methods
        /// <summary>
        /// Starts a Ripple at the specified location.
        /// </summary>
        /// <param name="x">X-Coord - relative to top left of control, not the event source.</param>
        /// <param name="y">Y-Coord - relative to top left of control, not the event source.</param>
        /// <param name="width">The width of the ripple source.</param>
        /// <param name="height">The height of the ripple source.</param>
        internal void StartRipple(double x, double y, double width, double height)
        {
            // When disabled, no element is created and nothing is queued.
            if(this.IsDisabled)
            {
                return;
            }

            // Half the larger side is the ripple radius. For width 100, height 40 and a pointer at
            // (30, 20), r is 50 and the point passed on is (-20, -30).
            var r = Math.Max(width, height) / 2;

            double centerX = x - r;
            double centerY = y - r;

            // A centred ripple ignores the pointer position and always passes 0, 0 with the same
            // radius.
            if (this.IsCentered)
            {
                centerX = 0;
                centerY = 0;
            }

            object ele = this.View.CreateRippleElement(centerX, centerY, r);

            var anim = CreateRippleAnimation(ele);
            // The node is taken straight after AddLast, so the continuation removes this ripple's
            // own entry even when later ripples have been queued since. Overlapping ripples are
            // each tracked and removed on their own.
            _animationQueue.AddLast(anim);
            var node = _animationQueue.Last;

            anim.Play();

            // The cleanup runs on the synchronization context current when StartRipple is called,
            // so the view is touched from the calling UI thread. FromCurrentSynchronizationContext
            // throws InvalidOperationException when no context is current, so StartRipple must be
            // called from a thread that has one.
            anim.Finished.ContinueWith(t =>
                {
                    // Styles are committed and the entry is dequeued before the element leaves the
                    // view.
                    anim.CommitStyles();
                    _animationQueue.Remove(node);
                    this.View.RemoveRippleElement(ele);
                },
                TaskScheduler.FromCurrentSynchronizationContext());
        }

        private Infragistics.Reveal.IKeyFrameAnimation CreateRippleAnimation(object ele)
        {
            var timing = this.RippleAnimationTiming;
            // Two frames take the ripple from opacity .5 at scale .3 to opacity 0 at scale 2. It
            // grows while it fades over RippleDuration milliseconds with the given easing.
            return Reveal.KeyFrameAnimationFactory.Instance.CreateAnimation(this.View.CreateRippleEffect(ele, timing)
                                                            .AddFrame(
                                                             new Reveal.AnimationKeyFrameProperty(Reveal.UIElementPropertyId.Opacity, .5),
                                                             new Reveal.AnimationKeyFrameProperty(Reveal.UIElementPropertyId.RenderTransform, new ScaleTransform() { ScaleX = .3, ScaleY = .3 }))
                                                            .AddFrame(
                                                             new Reveal.AnimationKeyFrameProperty(Reveal.UIElementPropertyId.Opacity, 0d),
                                                             new Reveal.AnimationKeyFrameProperty(Reveal.UIElementPropertyId.RenderTransform, new ScaleTransform() { ScaleX = 2, ScaleY = 2})));
        }

        /// <summary>
        /// The color of the ripple.
        /// </summary>
        public Brush ActualRippleColor
        {
            get
            {
                return this._actualRippleColor;
            }
            private set
            {
                Brush dirtyValue = this._actualRippleColor;
                this._actualRippleColor = value;
                if (dirtyValue != this._actualRippleColor)
                {
                    this.OnPropertyChanged(ActualRippleColorPropertyName, dirtyValue, value);
                }
            }
        }

        /// <summary>
        /// The duration for the ripple effect in miliseconds.
        /// </summary>
        public double RippleDuration
        {
            get
            {
                return this._rippleDuration;
            }
            set
            {
                double dirtyValue = this._rippleDuration;
                this._rippleDuration = value;
                // The double comparison is numeric. NaN never equals itself, so each NaN
                // assignment raises a change.
                if (dirtyValue != this._rippleDuration)
                {
                    this.OnPropertyChanged(RippleDurationPropertyName, dirtyValue, value);
                }
            }
        }

        /// <summary>
        /// Whether the ripple is disabled. Hover effect also disabled.
        /// </summary>
        public bool IsDisabled
        {
            get
            {
                return this._isDisabled;
            }
            set
            {
                bool dirtyValue = this._isDisabled;
                this._isDisabled = value;
                if (dirtyValue != this._isDisabled)
                {
                    this.OnPropertyChanged(IsDisabledPropertyName, dirtyValue, value);
                }
            }
        }

        /// <summary>
        /// Whether the ripple always start from the center of the container. (Default is start from mouse down event)
        /// </summary>
        public bool IsCentered
        {
            get
            {
                return this._isCentered;
            }
            set
            {
                bool dirtyValue = this._isCentered;
                this._isCentered = value;
                if (dirtyValue != this._isCentered)
                {
                    this.OnPropertyChanged(IsCenteredPropertyName, dirtyValue, value);
                }
            }
        }

        /// <summary>
        /// Whether the Hover effect is enabled.
        /// </summary>
        public bool IsHoverEnabled
        {
            get
            {
                return this._isHoverEnabled;
            }
            set
            {
                bool dirtyValue = this._isHoverEnabled;
                this._isHoverEnabled = value;
                if (dirtyValue != this._isHoverEnabled)
                {
                    this.OnPropertyChanged(IsHoverEnabledPropertyName, dirtyValue, value);
                }
            }
        }
        #endregion
        #endregion Properties

        /// <summary>
        /// These are the fallbacks for null HoverColor and RippleColor. They are static, so every
        /// instance shares the same brush objects.
        /// </summary>
        internal static Brush DefaultHoverColor = Reveal.BrushUtil.FromArgb(40, 0, 0, 0);
        internal static Brush DefaultRippleColor = Reveal.BrushUtil.FromArgb(189, 0, 0, 0);

        internal void OnViewReady()
        {
            this.View.OnEventSourceChanged();
        }

        /// <summary>
        /// Animation timing.
        /// </summary>
        private Reveal.AnimationKeyFrameEffectTiming RippleAnimationTiming
        {
            get {
            // A new timing object is built on each call from the current RippleDuration. Changing
            // the duration affects only ripples started afterwards.
            return new Reveal.AnimationKeyFrameEffectTiming()
                {
                    Duration = this.RippleDuration,
                    Easing = Reveal.KeyFrameEffectEasing.CubicBezier_40_380_680_800
                };
            }
        }

        /// <summary>
        /// Invoked when subscribers are added/removed to/from the PropertyChanged event.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Call this when a ripple control is detached from a UI tree.
        /// </summary>
        [DontObfuscate]
        public void OnDetachedFromUI()
        {
            this.View.OnDetachedFromUI();
        }

        /// <summary>
        /// Call this when a ripple control is attached to the UI tree.
        /// </summary>
        [DontObfuscate]
        public void OnAttachedToUI()
        {
            this.View.OnAttachedToUI();
        }

        /// <summary>
        /// Returns true if the model has all the values it needs to render.
        /// </summary>
        protected virtual bool IsValid()
        {
            // Readiness to render depends only on the view.
            return this.View.Ready();
        }

        /// <summary>
        /// Exports the visual model for testing purposes.
        /// Not for general use.
        /// </summary>
        [JAVASuppressWidgetMember]
        public RippleVisualModelExport ExportVisualModel()
        {
            return this.Export();
        }
        
        /// <summary>
        /// Exports the visual model for testing purposes.
        /// Not for general use.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            var export = this.Export();
            return export.Serialize();
        }

        internal RippleVisualModelExport Export()
        {
            // The export holds the Actual colours, so a null RippleColor or HoverColor is exported
            // as its default.
            return new RippleVisualModelExport()
            {
                ActualHoverColor = AppearanceHelper.FromBrushExtended(this.ActualHoverColor),
                ActualRippleColor = AppearanceHelper.FromBrushExtended(this.ActualRippleColor),
                RippleDuration = this.RippleDuration,
                IsDisabled = this.IsDisabled,
                IsCentered = this.IsCentered,
                IsHoverEnabled = this.IsHoverEnabled
            };
        }

		/// <summary>
		/// Receives the container that the view renders into.
		/// </summary>
		/// <param name="container">The container for the view.</param>
		public void ProvideContainer(object container)
		{
			this.View.OnContainerProvided(container);
		}
    }
}
