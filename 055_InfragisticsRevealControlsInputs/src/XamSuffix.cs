using System;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Controls.Inputs;
using Infragistics.Reveal.Controls.Inputs.ExportData;
using Infragistics.Reveal.Controls.Inputs.Implementation;

namespace Infragistics.Reveal.Controls.Inputs
{
    /// <summary>
    /// The <see cref="XamSuffix"/> represents part of the <see cref="XamInputGroup"/> responsible for showing the suffix input elements - eg. buttons, text, etc.
    /// </summary>
    public class XamSuffix : XamInputGroupItem
    {
        #region Members

        private Grid _contentGrid;

        internal ContentControl RootContent { get; set; }

        #endregion

        #region Properties

        #region IsDisabled

        /// <summary>
        /// Gets or sets whether the suffix is disabled.
        /// </summary>
        public bool IsDisabled
        {
            get { return (bool)this.GetValue(XamSuffix.IsDisabledProperty); }
            set { this.SetValue(XamSuffix.IsDisabledProperty, value); }
        }

        #endregion // IsDisabled

        #region IsHover

        /// <summary>
        /// Gets or sets whether the suffix is hovered.
        /// </summary>
        public bool IsHover
        {
            get { return (bool)this.GetValue(XamSuffix.IsHoverProperty); }
            set { this.SetValue(XamSuffix.IsHoverProperty, value); }
        }

        #endregion // IsHover

        #endregion

        #region Dependency Properties

        #region IsDisabled

        /// <summary>
        /// Identifies the DependencyProperty for the IsDisabled property.
        /// </summary>
        public static readonly DependencyProperty IsDisabledProperty = Reveal.DependencyPropertyUtilities.Register("IsDisabled",
            typeof(bool), typeof(XamSuffix),
            false, (d, e) =>
            {
                // The base class records "IsDisabled" as being set while the value is pushed, so
                // the implementation's echo notification is not written back.
                XamInputGroupItem.SetInnerProperty<XamSuffix>(d as XamSuffix, e.NewValue, (c, v) =>
                {
                    (c.Implementation as Infragistics.Reveal.Controls.Inputs.Implementation.Suffix).IsDisabled = (bool)v;
                }, "IsDisabled");
            });

        #endregion //IsDisabled
        #region IsHover

        /// <summary>
        /// Identifies the DependencyProperty for the IsHover property.
        /// </summary>
        public static readonly DependencyProperty IsHoverProperty = Reveal.DependencyPropertyUtilities.Register("IsHover",
            typeof(bool), typeof(XamSuffix),
            false, (d, e) =>
            {
                XamInputGroupItem.SetInnerProperty<XamSuffix>(d as XamSuffix, e.NewValue, (c, v) =>
                {
                    (c.Implementation as Infragistics.Reveal.Controls.Inputs.Implementation.Suffix).IsHover = (bool)v;
                }, "IsHover");
            });

        #endregion //IsHover
        #endregion //Dependency Properties

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="XamSuffix"/> class.
        /// </summary>
        public XamSuffix()
            : this(new Infragistics.Reveal.Controls.Inputs.Implementation.Suffix())
        { }

        internal XamSuffix(Infragistics.Reveal.Controls.Inputs.Implementation.Suffix impl)
            : base(impl)
        {
            OnCreateImplementation();
        }

        #endregion //Constructor

        #region Base Class Overrides

        #region OnCreateImplementation

        /// <summary>
        /// Called from the constructor so the grid exists before OnApplyTemplate puts it into the
        /// template.
        /// </summary>
        private void OnCreateImplementation()
        {
            this.DefaultStyleKey = typeof(XamSuffix);
            this.SizeChanged += new SizeChangedEventHandler(XamSuffix_SizeChanged);
            _contentGrid = new Grid();
            this.Implementation.ProvideContainer(_contentGrid);
        }

        #endregion //OnCreateImplementation
        #region OnImplementation_PropertyChanged
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            if (String.IsNullOrEmpty(propertyName))
            {
                // An empty or null name means a full refresh, so both properties are re-read from
                // the implementation.
                this.SetCurrentValue(XamSuffix.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamSuffix.IsHoverProperty, this.Implementation.IsHover);
            }
            else
            {
                switch (propertyName)
                {
                    case "IsDisabled":
                        // SetCurrentValue updates the shown value without replacing any binding on
                        // the property.
                        this.SetCurrentValue(XamSuffix.IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsHover":
                        this.SetCurrentValue(XamSuffix.IsHoverProperty, this.Implementation.IsHover);
                        break;
                }
            }


            // Base class properties are synced after this class's own.
            base.OnImplementation_PropertyChanged(propertyName);

            // Only IsDisabled and IsHover are raised here; a full refresh with an empty name does
            // not raise them from this class.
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
        internal Infragistics.Reveal.Controls.Inputs.Implementation.Suffix Implementation
        {
            get
            {
                return _implementation as Infragistics.Reveal.Controls.Inputs.Implementation.Suffix;
            }
        }

        #endregion Internal
        #endregion //Methods

        #region Event handlers

        private void XamSuffix_SizeChanged(object sender, SizeChangedEventArgs e)
        {

        }

        #endregion Event handlers
        #region Public methods
        #region ExportVisualModel
        /// <summary>
        /// Exports a serialized model of the visual elements of this control
        /// </summary>
        /// <returns>Model that describes visual elements of this container</returns>
        public SuffixVisualModelExport ExportVisualModel()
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
            // PART_CONTENT must be a ContentControl in the template, or RootContent is null and
            // the next line throws.
            this.RootContent = GetTemplateChild("PART_CONTENT") as ContentControl;
            RootContent.Content = _contentGrid;
        }

        #endregion //Template Support
    }
}
