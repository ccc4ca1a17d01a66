/*
 * Declares the WPF-facing part of XamInputGroup that exposes the underline look as dependency
 * properties and passes lifecycle and export calls to the Implementation object. The control
 * builds a Grid and hands it to Implementation as its container. Change notifications raised by
 * Implementation come back through a filter before the control handles them. Attach and detach
 * calls go straight through, so the host is expected to pair them.
 */
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using System.Windows.Markup;
using Infragistics.Reveal.Controls.Inputs.ExportData;

namespace Infragistics.Reveal.Controls.Inputs
{
    /// <summary>
    /// A control that allows multiple inputs to be grouped and closely arranged with shared look and interaction in mind.
    /// </summary>
    public partial class XamInputGroup : Control, INotifyPropertyChanged, IWidgetExternalObject
    {
        #region Properties
         
        #region DependencyProperties

        /// <summary>
        /// Each wrapper below only reads or writes its dependency property through GetValue and
        /// SetValue, so values from styles and bindings show up here. The getter casts the stored
        /// value to the declared type.
        /// </summary>
        public double SearchTypeUnderlineRippleOpacity
        {
            get { return (double)this.GetValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty); }
            set { this.SetValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty, value); }
        }

        public double SearchTypeUnderlineRippleWidth
        {
            get { return (double)this.GetValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty); }
            set { this.SetValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty, value); }
        }

        public double SearchTypeUnderlineWidth
        {
            get { return (double)this.GetValue(XamInputGroup.SearchTypeUnderlineWidthProperty); }
            set { this.SetValue(XamInputGroup.SearchTypeUnderlineWidthProperty, value); }
        }

        public Brush UnderlineColor
        {
            get { return (Brush)this.GetValue(XamInputGroup.UnderlineColorProperty); }
            set { this.SetValue(XamInputGroup.UnderlineColorProperty, value); }
        }

        public double UnderlineOpacity
        {
            get { return (double)this.GetValue(XamInputGroup.UnderlineOpacityProperty); }
            set { this.SetValue(XamInputGroup.UnderlineOpacityProperty, value); }
        }

        public Brush UnderlineRippleColor
        {
            get { return (Brush)this.GetValue(XamInputGroup.UnderlineRippleColorProperty); }
            set { this.SetValue(XamInputGroup.UnderlineRippleColorProperty, value); }
        }

        public double UnderlineRippleOpacity
        {
            get { return (double)this.GetValue(XamInputGroup.UnderlineRippleOpacityProperty); }
            set { this.SetValue(XamInputGroup.UnderlineRippleOpacityProperty, value); }
        }

        public double UnderlineRippleWidth
        {
            get { return (double)this.GetValue(XamInputGroup.UnderlineRippleWidthProperty); }
            set { this.SetValue(XamInputGroup.UnderlineRippleWidthProperty, value); }
        }

        public double UnderlineWidth
        {
            get { return (double)this.GetValue(XamInputGroup.UnderlineWidthProperty); }
            set { this.SetValue(XamInputGroup.UnderlineWidthProperty, value); }
        }
         
        #endregion //DependencyProperties       

        #endregion //Properties

        #region Methods
        /// <summary>
        /// Both exports hand the call to Implementation: one returns the visual model as a string,
        /// the other as an InputGroupVisualModelExport object.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            return (this.Implementation.ExportSerializedVisualModel());
        }
        public InputGroupVisualModelExport ExportVisualModel()
        {
            return (this.Implementation.ExportVisualModel());
        }


        /// <summary>
        /// Forwards to Implementation; OnDetachedFromUI is its counterpart.
        /// </summary>
        public void OnAttachedToUI()
        {
            Implementation.OnAttachedToUI();
        }

        /// <summary>
        /// Sets the style key so the XamInputGroup template applies and subscribes to size changes.
        /// The Grid is stored in _contentGrid before it is given to Implementation, so the control
        /// keeps a reference to the same container.
        /// </summary>
        private void OnCreateImplementation()
        {
            this.DefaultStyleKey = typeof(XamInputGroup);
            
            this.SizeChanged += XamInputGroup_SizeChanged;

            this._contentGrid = new Grid();
            this.Implementation.ProvideContainer(this._contentGrid);
        }

        public void OnDetachedFromUI()
        {
            Implementation.OnDetachedFromUI();
        }

        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // A notification named after the property in _innerPropertyBeingSet is dropped, so a
            // value the control is pushing into Implementation is not handled again as an inner
            // change.
            if (e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }

            this.OnImplementation_PropertyChanged(e.PropertyName);
        }

        #endregion //Methods
    }
}
