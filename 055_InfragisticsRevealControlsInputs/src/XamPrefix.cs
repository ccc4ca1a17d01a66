using System;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Controls.Inputs;
using Infragistics.Reveal.Controls.Inputs.ExportData;
using Infragistics.Reveal.Controls.Inputs.Implementation;

namespace Infragistics.Reveal.Controls.Inputs
{
    /// <summary>
    /// The <see cref="XamPrefix"/> represents part of the <see cref="XamInputGroup"/> responsible for showing the prefix input elements - eg. buttons, text, etc.
    /// </summary>
    public class XamPrefix : XamInputGroupItem
    {
        #region Members

        private Grid _contentGrid;

        internal ContentControl RootContent { get; set; }

        #endregion

        #region Properties

        #region IsDisabled

        /// <summary>
        /// Gets or sets whether the prefix is disabled.
        /// </summary>
        public bool IsDisabled
        {
            get { return (bool)this.GetValue(XamPrefix.IsDisabledProperty); }
            set { this.SetValue(XamPrefix.IsDisabledProperty, value); }
        }

        #endregion // IsDisabled

        #region IsHover

        /// <summary>
        /// Gets or sets whether the prefix is hovered.
        /// </summary>
        public bool IsHover
        {
            get { return (bool)this.GetValue(XamPrefix.IsHoverProperty); }
            set { this.SetValue(XamPrefix.IsHoverProperty, value); }
        }

        #endregion // IsHover

        #endregion

        #region Dependency Properties

        #region IsDisabled

        /// <summary>
        /// Identifies the DependencyProperty for the IsDisabled property.
        /// </summary>
        public static readonly DependencyProperty IsDisabledProperty = Reveal.DependencyPropertyUtilities.Register("IsDisabled",
            typeof(bool), typeof(XamPrefix),
            false, (d, e) =>
            {
                // Routes the new value through the base class's SetInnerProperty, which records
                // "IsDisabled" as the property being set so the implementation's change
                // notification for it is not pushed back into this control.
                XamInputGroupItem.SetInnerProperty<XamPrefix>(d as XamPrefix, e.NewValue, (c, v) =>
                {
                    (c.Implementation as Infragistics.Reveal.Controls.Inputs.Implementation.Prefix).IsDisabled = (bool)v;
                }, "IsDisabled");
            });

        #endregion //IsDisabled
        #region IsHover

        /// <summary>
        /// Identifies the DependencyProperty for the IsHover property.
        /// </summary>
        public static readonly DependencyProperty IsHoverProperty = Reveal.DependencyPropertyUtilities.Register("IsHover",
            typeof(bool), typeof(XamPrefix),
            false, (d, e) =>
            {
                XamInputGroupItem.SetInnerProperty<XamPrefix>(d as XamPrefix, e.NewValue, (c, v) =>
                {
                    (c.Implementation as Infragistics.Reveal.Controls.Inputs.Implementation.Prefix).IsHover = (bool)v;
                }, "IsHover");
            });

        #endregion //IsHover
        #endregion //Dependency Properties

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="XamPrefix"/> class.
        /// </summary>
        public XamPrefix()
            : this(new Infragistics.Reveal.Controls.Inputs.Implementation.Prefix())
        { }

        internal XamPrefix(Infragistics.Reveal.Controls.Inputs.Implementation.Prefix impl)
            : base(impl)
        {
            OnCreateImplementation();
        }

        #endregion //Constructor

        #region Base Class Overrides

        #region OnCreateImplementation

        /// <summary>
        /// Runs from the constructor, so the grid exists and is handed to the implementation before
        /// any template is applied.
        /// </summary>
        private void OnCreateImplementation()
        {
            this.DefaultStyleKey = typeof(XamPrefix);
            this.SizeChanged += new SizeChangedEventHandler(XamPrefix_SizeChanged);
            _contentGrid = new Grid();
            // The implementation draws into this grid; OnApplyTemplate later places the same grid
            // inside the template's content part.
            this.Implementation.ProvideContainer(_contentGrid);
        }

        #endregion //OnCreateImplementation
        #region OnImplementation_PropertyChanged
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            if (String.IsNullOrEmpty(propertyName))
            {
                // An empty or null property name means every implementation property may have
                // changed, so both dependency properties are refreshed from the implementation.
                this.SetCurrentValue(XamPrefix.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamPrefix.IsHoverProperty, this.Implementation.IsHover);
            }
            else
            {
                switch (propertyName)
                {
                    case "IsDisabled":
                        // SetCurrentValue keeps any binding or local value source on the property
                        // intact while showing the implementation's value.
                        this.SetCurrentValue(XamPrefix.IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsHover":
                        this.SetCurrentValue(XamPrefix.IsHoverProperty, this.Implementation.IsHover);
                        break;
                }
            }


            // The base class handles its own properties after this class has synced IsDisabled and
            // IsHover.
            base.OnImplementation_PropertyChanged(propertyName);

            // Only the two properties this class owns raise a change notification here, and only
            // when named, never for the empty "refresh all" name.
            if (propertyName == "IsDisabled" || propertyName == "IsHover")
                OnPropertyChanged(propertyName);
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
            Implementation.OnAttachedToUI();
        }
        #endregion //OnAttachedToUI
        #region OnDetachedFromUI
        /// <summary>
        /// Called when the control is detached from its window
        /// </summary>
        public void OnDetachedFromUI()
        {
            Implementation.OnDetachedFromUI();
        }
        #endregion //OnDetachedFromUI
        #region Internal
        /// <summary>
        /// Casts the implementation object stored by the base class, which the constructor always
        /// sets to a Prefix.
        /// </summary>
        internal Infragistics.Reveal.Controls.Inputs.Implementation.Prefix Implementation
        {
            get
            {
                return _implementation as Infragistics.Reveal.Controls.Inputs.Implementation.Prefix;
            }
        }

        #endregion Internal
        #endregion //Methods

        #region Event handlers

        private void XamPrefix_SizeChanged(object sender, SizeChangedEventArgs e)
        {

        }

        #endregion Event handlers
        #region Public methods
        #region ExportVisualModel
        /// <summary>
        /// Exports a serialized model of the visual elements of this control
        /// </summary>
        /// <returns>Model that describes visual elements of this container</returns>
        public PrefixVisualModelExport ExportVisualModel()
        {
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
            Implementation.ProvideContainer(container);
        }

        #endregion
        #endregion //Public methods
        #region Template Support

        /// <summary>
        /// Applies the template.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            if (RootContent != null)
                RootContent.Content = null;
            // The template must contain a ContentControl named PART_CONTENT; if it is missing or
            // of another type, RootContent is null and the next line throws.
            this.RootContent = GetTemplateChild("PART_CONTENT") as ContentControl;
            RootContent.Content = _contentGrid;
        }

        #endregion //Template Support
    }
}
