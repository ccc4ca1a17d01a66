/*
 * Wraps an internal Ripple object in a WPF Control so the ripple can be styled, templated and
 * bound. Each public dependency property has a change callback that pushes the new value into the
 * implementation through SetInnerProperty, which records the property name in
 * _innerPropertyBeingSet during the write. The implementation's PropertyChanged events come back
 * through OnImplementation_PropertyChangedImpl, which drops the echo for the name being written.
 * OnImplementation_PropertyChanged then copies values into the dependency properties and re-raises
 * the wrapper's own PropertyChanged. A Grid created in the constructor is handed to the
 * implementation as its container and placed into the template's PART_CONTENT when the template is
 * applied.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.ComponentModel;
using Infragistics.Reveal.Controls.Inputs;
using Infragistics.Reveal.Controls.Inputs.ExportData;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using System;

namespace Infragistics.Reveal.Controls.Inputs
{
    /// <summary>
    /// The <see cref="XamRipple"/> control represents a meterial-design ripple that shows as part of a <see cref="XamInput"/>
    /// </summary>
    public class XamRipple : Control, INotifyPropertyChanged, System.Runtime.CompilerServices.IWidgetExternalObject
    {
        #region Members

        /// <summary>
        /// The underlying internal implementation which exposes contract-level external members publicly via wrapper objects in <see cref="Infragistics.Reveal.Controls">major namespace</see>
        /// </summary>
        internal readonly Ripple _implementation = null;

        /// <summary>
        /// Created once during construction and given to the implementation before any template
        /// exists; OnApplyTemplate only moves it into whichever PART_CONTENT is current, so the
        /// implementation keeps the same container across template changes.
        /// </summary>
        private Grid _contentGrid;

        /// <summary>
        /// Template part now hosting _contentGrid; it is cleared before a new part is looked up so
        /// the grid has one parent at a time.
        /// </summary>
        internal ContentControl RootContent { get; set; }

        #endregion

        #region Properties

        #region Public Properties

        #region EventSource

        /// <summary>
        /// Gets or sets the event source.
        /// </summary>
        public object EventSource
        {
            // Reads the dependency property, whose change callback hands each new value to
            // Implementation.EventSource; the default is null.
            get { return (object)this.GetValue(XamRipple.EventSourceProperty); }
            set { this.SetValue(XamRipple.EventSourceProperty, value); }
        }

        #endregion // EventSource

        #region IsHoverEnabled

        /// <summary>
        /// Gets or sets whether the hover effect is enabled.
        /// </summary>
        public bool IsHoverEnabled
        {
            get { return (bool)this.GetValue(XamRipple.IsHoverEnabledProperty); }
            set { this.SetValue(XamRipple.IsHoverEnabledProperty, value); }
        }

        #endregion // IsHoverEnabled

        #region RippleDuration

        /// <summary>
        /// Gets or sets the ripple duration, in milliseconds.
        /// </summary>
        public double RippleDuration
        {
            // Registered with a default of 600; each change is forwarded to the implementation as
            // a double.
            get { return (double)this.GetValue(XamRipple.RippleDurationProperty); }
            set { this.SetValue(XamRipple.RippleDurationProperty, value); }
        }

        #endregion // RippleDuration

        #region RippleColor

        /// <summary>
        /// Gets or sets the ripple color.
        /// </summary>
        public Brush RippleColor
        {
            // Default null; the brush in use is exposed separately as ActualRippleColor, which
            // only the implementation updates.
            get { return (Brush)this.GetValue(XamRipple.RippleColorProperty); }
            set { this.SetValue(XamRipple.RippleColorProperty, value); }
        }

        #endregion // RippleColor

        #region HoverColor

        /// <summary>
        /// Gets or sets the hover color.
        /// </summary>
        public Brush HoverColor
        {
            // Same pattern as RippleColor: the set brush goes to the implementation, and the brush
            // in use comes back as ActualHoverColor.
            get { return (Brush)this.GetValue(XamRipple.HoverColorProperty); }
            set { this.SetValue(XamRipple.HoverColorProperty, value); }
        }

        #endregion // HoverColor

        #region IsDisabled

        /// <summary>
        /// Gets or sets whether the ripple effect is disabled.
        /// </summary>
        public bool IsDisabled
        {
            get { return (bool)this.GetValue(XamRipple.IsDisabledProperty); }
            set { this.SetValue(XamRipple.IsDisabledProperty, value); }
        }

        #endregion // IsDisabled

        #region IsCentered

        /// <summary>
        /// Gets or sets whether the ripple movement is centered.
        /// </summary>
        public bool IsCentered
        {
            get { return (bool)this.GetValue(XamRipple.IsCenteredProperty); }
            set { this.SetValue(XamRipple.IsCenteredProperty, value); }
        }

        #endregion // IsCentered

        #region ActualRippleColor

        /// <summary>
        /// Identifies the <see cref="ActualRippleColor"/> dependency property.
        /// </summary>
        private static readonly DependencyPropertyKey ActualRippleColorPropertyKey = Infragistics.Reveal.DependencyPropertyUtilities.RegisterReadOnly("ActualRippleColor",
            typeof(Brush), typeof(XamRipple),
            Ripple.DefaultRippleColor, null);

        /// <summary>
        /// Public read-only identifier; writes need ActualRippleColorPropertyKey, which only this
        /// class holds. It has no change callback, so values flow only from the implementation to
        /// the wrapper, starting at Ripple.DefaultRippleColor.
        /// </summary>
        public static readonly DependencyProperty ActualRippleColorProperty = ActualRippleColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the resolved color of the ripple animation
        /// </summary>
        public Brush ActualRippleColor
        {
            get { return (Brush)this.GetValue(XamRipple.ActualRippleColorProperty); }
            // Private setter: outside code can read or bind to the value but cannot assign it.
            private set { this.SetValue(XamRipple.ActualRippleColorPropertyKey, value); }
        }

        #endregion // ActualRippleColor

        #region ActualHoverColor

        /// <summary>
        /// Identifies the <see cref="ActualHoverColor"/> dependency property.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHoverColorPropertyKey = Infragistics.Reveal.DependencyPropertyUtilities.RegisterReadOnly("ActualHoverColor",
            typeof(Brush), typeof(XamRipple),
            Ripple.DefaultHoverColor, null);

        /// <summary>
        /// Counterpart of ActualRippleColorProperty for the hover brush, starting at
        /// Ripple.DefaultHoverColor.
        /// </summary>
        public static readonly DependencyProperty ActualHoverColorProperty = ActualHoverColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the resolved color of hover feature
        /// </summary>
        public Brush ActualHoverColor
        {
            get { return (Brush)this.GetValue(XamRipple.ActualHoverColorProperty); }
            private set { this.SetValue(XamRipple.ActualHoverColorPropertyKey, value); }
        }

        #endregion // ActualHoverColor

        #endregion

        #endregion

        #region Dependency Properties

        #region EventSource

        /// <summary>
        /// Identifies the DependencyProperty for the EventSource property.
        /// </summary>
        public static readonly DependencyProperty EventSourceProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("EventSource",
            typeof(object), typeof(XamRipple),
            null, (d, e) =>
            {
                // Forwarding runs inside SetInnerProperty, so when the implementation reports this
                // same property back, OnImplementation_PropertyChangedImpl ignores it instead of
                // writing the dependency property again.
                XamRipple.SetInnerProperty<XamRipple>(d as XamRipple, e.NewValue, (c, v) =>
                {
                    // The lambda receives the wrapper as c and the new value as v, which lets the
                    // static callback reach the instance's implementation.
                    c.Implementation.EventSource = (object)v;
                }, "EventSource");
            });

        #endregion //EventSource
        #region IsHoverEnabled

        /// <summary>
        /// Identifies the DependencyProperty for the IsHoverEnabled property.
        /// </summary>
        public static readonly DependencyProperty IsHoverEnabledProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("IsHoverEnabled",
            typeof(bool), typeof(XamRipple),
            false, (d, e) =>
            {
                // Same forwarding pattern as EventSource; the cast to bool holds because the
                // property is registered as bool.
                XamRipple.SetInnerProperty<XamRipple>(d as XamRipple, e.NewValue, (c, v) =>
                {
                    c.Implementation.IsHoverEnabled = (bool)v;
                }, "IsHoverEnabled");
            });

        #endregion //IsHoverEnabled
        #region RippleDuration

        /// <summary>
        /// Identifies the DependencyProperty for the RippleDuration property.
        /// </summary>
        public static readonly DependencyProperty RippleDurationProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("RippleDuration",
            typeof(double), typeof(XamRipple),
            600d, (d, e) =>
            {
                // Same forwarding pattern; unboxing to double matches the registered type and the
                // 600d default.
                XamRipple.SetInnerProperty<XamRipple>(d as XamRipple, e.NewValue, (c, v) =>
                {
                    c.Implementation.RippleDuration = (double)v;
                }, "RippleDuration");
            });

        #endregion //RippleDuration
        #region RippleColor

        /// <summary>
        /// Identifies the DependencyProperty for the RippleColor property.
        /// </summary>
        public static readonly DependencyProperty RippleColorProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("RippleColor",
            typeof(Brush), typeof(XamRipple),
            null, (d, e) =>
            {
                // A null brush is forwarded unchanged; this wrapper does no brush resolution of
                // its own.
                XamRipple.SetInnerProperty<XamRipple>(d as XamRipple, e.NewValue, (c, v) =>
                {
                    c.Implementation.RippleColor = (Brush)v;
                }, "RippleColor");
            });

        #endregion //RippleColor
        #region HoverColor

        /// <summary>
        /// Identifies the DependencyProperty for the HoverColor property.
        /// </summary>
        public static readonly DependencyProperty HoverColorProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("HoverColor",
            typeof(Brush), typeof(XamRipple),
            null, (d, e) =>
            {
                // Forwards the hover brush the same way RippleColor forwards the ripple brush.
                XamRipple.SetInnerProperty<XamRipple>(d as XamRipple, e.NewValue, (c, v) =>
                {
                    c.Implementation.HoverColor = (Brush)v;
                }, "HoverColor");
            });

        #endregion //HoverColor
        #region IsDisabled

        /// <summary>
        /// Identifies the DependencyProperty for the IsDisabled property.
        /// </summary>
        public static readonly DependencyProperty IsDisabledProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("IsDisabled",
            typeof(bool), typeof(XamRipple),
            false, (d, e) =>
            {
                // The name passed here must equal the name the implementation raises, or the echo
                // is not suppressed.
                XamRipple.SetInnerProperty<XamRipple>(d as XamRipple, e.NewValue, (c, v) =>
                {
                    c.Implementation.IsDisabled = (bool)v;
                }, "IsDisabled");
            });

        #endregion //IsDisabled
        #region IsCentered

        /// <summary>
        /// Identifies the DependencyProperty for the IsCentered property.
        /// </summary>
        public static readonly DependencyProperty IsCenteredProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("IsCentered",
            typeof(bool), typeof(XamRipple),
            false, (d, e) =>
            {
                XamRipple.SetInnerProperty<XamRipple>(d as XamRipple, e.NewValue, (c, v) =>
                {
                    c.Implementation.IsCentered = (bool)v;
                }, "IsCentered");
            });

        #endregion //IsCentered
        #endregion //Dependency Properties

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="XamRipple"/> class.
        /// </summary>
        public XamRipple()
            : this(new Ripple())
        { }

        /// <summary>
        /// Order matters: _implementation is assigned and linked before OnCreateImplementation
        /// runs, because that method reads Implementation to hand over the grid. Subscribing first
        /// also lets changes raised during that handover reach the wrapper.
        /// </summary>
        internal XamRipple(Ripple impl)
        {
            _implementation = impl;
            // Back-reference from the implementation to this wrapper, the reverse of
            // IWidgetExternalObject.InternalObject.
            _implementation.ExternalObject = this;
            (_implementation as INotifyPropertyChanged).PropertyChanged += new PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);
            OnCreateImplementation();
        }

        #endregion //Constructor

        #region Base Class Overrides

        #region OnCreateImplementation

        private void OnCreateImplementation()
        {
            // Makes WPF look up the default style and template keyed by the XamRipple type.
            this.DefaultStyleKey = typeof(XamRipple);
            this.SizeChanged += new SizeChangedEventHandler(XamRipple_SizeChanged);
            _contentGrid = new Grid();
            // The grid is supplied here, before any template exists, so the implementation has its
            // container from construction on.
            this.Implementation.ProvideContainer(_contentGrid);
        }

        #endregion //OnCreateImplementation
        #region OnImplementation_PropertyChanged
        /// <summary>
        /// Example: setting RippleDuration runs its callback, SetInnerProperty marks
        /// "RippleDuration", the implementation reports "RippleDuration", and this check returns
        /// early. A different name raised during the same write would still pass through. A null or
        /// empty name is never filtered here.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            if (_innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet)
                return;

            OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// A null or empty name means any property may have changed, so every dependency property
        /// is refreshed; otherwise only the named one is. Virtual so a derived wrapper can extend
        /// the mapping.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            if (String.IsNullOrEmpty(propertyName))
            {
                // Read-only properties are written through their keys with SetValue; the public
                // ones use SetCurrentValue, which changes the effective value without replacing a
                // binding or local value.
                this.SetValue(XamRipple.ActualHoverColorPropertyKey, this.Implementation.ActualHoverColor);
                this.SetValue(XamRipple.ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                // If a value differs, SetCurrentValue fires that property's change callback, which
                // writes the same value back to the implementation inside SetInnerProperty.
                this.SetCurrentValue(XamRipple.EventSourceProperty, this.Implementation.EventSource);
                this.SetCurrentValue(XamRipple.HoverColorProperty, this.Implementation.HoverColor);
                this.SetCurrentValue(XamRipple.IsCenteredProperty, this.Implementation.IsCentered);
                this.SetCurrentValue(XamRipple.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamRipple.IsHoverEnabledProperty, this.Implementation.IsHoverEnabled);
                this.SetCurrentValue(XamRipple.RippleColorProperty, this.Implementation.RippleColor);
                this.SetCurrentValue(XamRipple.RippleDurationProperty, this.Implementation.RippleDuration);
            }
            else
            {
                // Names not listed here update no dependency property.
                switch (propertyName)
                {
                    case "ActualHoverColor":
                        this.SetValue(XamRipple.ActualHoverColorPropertyKey, this.Implementation.ActualHoverColor);
                        break;
                    case "ActualRippleColor":
                        this.SetValue(XamRipple.ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                        break;
                    case "EventSource":
                        this.SetCurrentValue(XamRipple.EventSourceProperty, this.Implementation.EventSource);
                        break;
                    case "HoverColor":
                        this.SetCurrentValue(XamRipple.HoverColorProperty, this.Implementation.HoverColor);
                        break;
                    case "IsCentered":
                        this.SetCurrentValue(XamRipple.IsCenteredProperty, this.Implementation.IsCentered);
                        break;
                    case "IsDisabled":
                        this.SetCurrentValue(XamRipple.IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsHoverEnabled":
                        this.SetCurrentValue(XamRipple.IsHoverEnabledProperty, this.Implementation.IsHoverEnabled);
                        break;
                    case "RippleColor":
                        this.SetCurrentValue(XamRipple.RippleColorProperty, this.Implementation.RippleColor);
                        break;
                    case "RippleDuration":
                        this.SetCurrentValue(XamRipple.RippleDurationProperty, this.Implementation.RippleDuration);
                        break;
                }
            }

            // The wrapper's own PropertyChanged fires only after the dependency properties hold
            // the new values, so listeners read current data; an empty name is passed on as "" to
            // mean all properties.
            if (String.IsNullOrEmpty(propertyName))
            {
                OnPropertyChanged("");
                return;
            }

            // Only these nine names are re-raised; any other name from the implementation stops
            // here.
            switch (propertyName)
            {
                case "ActualHoverColor":
                case "ActualRippleColor":
                case "EventSource":
                case "HoverColor":
                case "IsCentered":
                case "IsDisabled":
                case "IsHoverEnabled":
                case "RippleColor":
                case "RippleDuration":
                    OnPropertyChanged(propertyName);
                    break;
            }
        }
        #endregion //OnImplementation_PropertyChanged
        #endregion //Base Class Overrides

        #region Methods
        #region OnAttachedToUI
        /// <summary>
        /// Called when the control is attached to a window
        /// </summary>
        public void OnAttachedToUI()
        {
            // Forwarded to the implementation; the wrapper keeps no attach state of its own.
            Implementation.OnAttachedToUI();
        }
        #endregion //OnAttachedToUI
        #region OnDetachedFromUI
        /// <summary>
        /// Called when the control is detached from its window
        /// </summary>
        public void OnDetachedFromUI()
        {
            // Counterpart of OnAttachedToUI, also forwarded unchanged.
            Implementation.OnDetachedFromUI();
        }
        #endregion //OnDetachedFromUI
        #region Private methods
        #region Internal methods

        #region SetInnerProperty
        /// <summary>
        /// Runs setter with _innerPropertyBeingSet set to propertyName so the implementation's echo
        /// for that name is ignored. The previous name is saved and restored in finally. A nested
        /// set for another property therefore restores the outer name afterwards, and an exception
        /// in setter leaves no name behind to suppress later events.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamRipple
        {
            string prevValue = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter.Invoke(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = prevValue;
            }
        }
        #endregion SetInnerProperty

        #endregion Internal methods
        #endregion //Private methods
        #region Internal
        /// <summary>
        /// Typed accessor over _implementation used by all forwarding code in this class.
        /// </summary>
        internal Infragistics.Reveal.Controls.Inputs.Implementation.Ripple Implementation
        {
            get
            {
                return _implementation as Infragistics.Reveal.Controls.Inputs.Implementation.Ripple;
            }
        }

        #endregion Internal
        #endregion //Methods

        #region Event handlers

        private void XamRipple_SizeChanged(object sender, SizeChangedEventArgs e)
        {

        }

        #endregion Event handlers

        #region Template Support

        /// <summary>
        /// Applies the template.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // Detaches the grid from the previous part first, since a WPF element can have only
            // one logical parent.
            if (RootContent != null)
                RootContent.Content = null;
            // The template must contain a ContentControl named PART_CONTENT; otherwise RootContent
            // is null on the next line.
            this.RootContent = GetTemplateChild("PART_CONTENT") as ContentControl;
            RootContent.Content = _contentGrid;
        }

        #endregion //Template Support
        #region IWidgetExternalObject Members

        /// <summary>
        /// Explicit interface member, reachable only through IWidgetExternalObject; it returns the
        /// implementation linked to this wrapper through ExternalObject.
        /// </summary>
        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        #endregion IWidgetExternalObject Members


        #region INotifyPropertyChanged Members
        /// <summary>
        /// Raises PropertyChanged with this wrapper as sender; does nothing when no handler is
        /// attached.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            if (this.PropertyChanged != null)
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>
        /// Raised from OnImplementation_PropertyChanged after dependency properties are
        /// synchronized, not directly by the dependency property setters.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;
        #endregion //INotifyPropertyChanged Members

        #region Protected
        /// <summary>
        /// Used to cache the value of the property being set. Used to prevent recusion between the wrapper class and its underlying implementation object
        /// </summary>
        protected string _innerPropertyBeingSet = null;
        #endregion //Protected

        #region Public methods
        #region ExportVisualModel
        /// <summary>
        /// Exports a serialized model of the visual elements of this control
        /// </summary>
        /// <returns>Model that describes visual elements of this container</returns>
        public RippleVisualModelExport ExportVisualModel()
        {
            // Delegates to the implementation; the wrapper adds nothing to the exported model.
            return Implementation.ExportVisualModel();
        }
        #endregion //ExportVisualModel
        #region ExportSerializedVisualModel
        /// <summary>
        /// Exports the serialized visual model of the current control
        /// </summary>
        /// <returns>Serialized visual model of this control</returns>
        public String ExportSerializedVisualModel()
        {
            // Same delegation, returning the implementation's serialized form.
            return Implementation.ExportSerializedVisualModel();
        }
        #endregion //ExportSerializedVisualModel
        #region ProvideContainer

        /// <summary>
        /// Used to set the container provided by the visualization for storing providers
        /// </summary>
        /// <param name="container">UXX-specific container</param>
        public void ProvideContainer(object container)
        {
            // Hands a further container to the implementation, the same call the constructor uses
            // for _contentGrid.
            Implementation.ProvideContainer(container);
        }

        #endregion
        #endregion //Public methods
    }
}
