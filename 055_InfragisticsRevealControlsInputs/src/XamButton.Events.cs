using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Automation.Peers;
using System.Windows.Automation;

namespace Infragistics.Reveal.Controls.Inputs
{
    /// <summary>
    /// A button that can accept hierarchy content.
    /// </summary>
    public partial class XamButton : ContentControl, INotifyPropertyChanged, IWidgetExternalObject
    {
        /// <summary>
        /// Container object for the properties and events
        /// </summary>
        [WidgetInternalMember]
        [WidgetIgnoreMember(WidgetLanguage.JavaScript)]
        public void ProvideContainer(object container)
        {
            this.Implementation.ProvideContainer(container);
        }

        /// <summary>
        /// Records which inner property is being written while the setter runs. The earlier name is
        /// saved and put back afterwards, so nested calls unwind correctly.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object>  setter, string propertyName) where T : XamButton
        {
            var previousPropertyName = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName; // set the property name
            try
            {
                setter(d, newValue);
            }
            finally
            {
                // Runs in finally so the marker is restored even if the setter throws. Otherwise
                // later writes would still look like they come from inside the setter.
                d._innerPropertyBeingSet = previousPropertyName; // restore the previous property name
            }
        }
        #region Event Management


        #region Events

        /// <summary>
        /// Notification to client code that a <see cref="Clicked"/> event has occurred.
        /// </summary>
        /// <seealso cref="ButtonClickEventHandler"/>
        public event ButtonClickEventHandler Clicked
        {
            add
            {
                ButtonClickEventHandler oldHandlers = this._clicked;
                this._clicked += value;
                // The host subscribes to the engine only when the first handler arrives, so an
                // engine with no listeners never routes clicks here; adding a second handler
                // leaves that single subscription as it is.
                if (this._clicked != null && oldHandlers == null)
                    this.Implementation.Clicked += new Infragistics.Reveal.Controls.Inputs.Implementation.ButtonClickEventHandler(this.OnClicked);
            }
            remove
            {
                ButtonClickEventHandler oldHandlers = this._clicked;
                this._clicked -= value;
                // The host unsubscribes from the engine only when the last handler is removed.
                // Removing a handler that was never added leaves the list unchanged, so the engine
                // subscription stays.
                if (this._clicked == null && oldHandlers != null)
                    this.Implementation.Clicked -= new Infragistics.Reveal.Controls.Inputs.Implementation.ButtonClickEventHandler(this.OnClicked);
            }
        }

        private void OnClicked(object sender, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonClickEventArgs args)
        {
            // The engine's event arguments are converted to the public ButtonClickEventArgs type
            // before host subscribers see them. The cast assumes the conversion returns that type.
            this.OnClicked((ButtonClickEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        /// <summary>
        /// Called when the <see cref="Clicked"/> event is invoked with the instance of the event arguments
        /// </summary>
        /// <seealso cref="Clicked"/>
        /// <seealso cref="ButtonClickEventArgs"/>
        protected virtual void OnClicked(ButtonClickEventArgs e)
        {
            // Copying the field first means a handler removed on another thread between the null
            // check and the call cannot cause a null invocation.
            ButtonClickEventHandler handler = this._clicked;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Notification to client code that a <see cref="XamButton.MouseEnter"/> event has occurred.
        /// </summary>
        /// <seealso cref="MouseEventHandler"/>
        public event System.Windows.Input.MouseEventHandler MouseEnter
        {
            add
            {
                System.Windows.Input.MouseEventHandler oldHandlers = this._mouseEnter;
                this._mouseEnter += value;
                // Same rule as Clicked: one engine subscription while at least one host handler
                // exists.
                if (this._mouseEnter != null && oldHandlers == null)
                    this.Implementation.MouseEnter += new System.Windows.Input.MouseEventHandler(this.OnMouseEnter);
            }
            remove
            {
                System.Windows.Input.MouseEventHandler oldHandlers = this._mouseEnter;
                this._mouseEnter -= value;
                if (this._mouseEnter == null && oldHandlers != null)
                    this.Implementation.MouseEnter -= new System.Windows.Input.MouseEventHandler(this.OnMouseEnter);
            }
        }

        private void OnMouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
        {
            // The engine's own sender is dropped; subscribers always receive this control as the
            // sender.
            this.OnMouseEnter(e);
        }
        /// <summary>
        /// Called when the <see cref="MouseEnter"/> event is invoked with the instance of the event arguments
        /// </summary>
        /// <seealso cref="MouseEnter"/>
        protected virtual void OnMouseEnter(System.Windows.Input.MouseEventArgs e)
        {
            var handler = this._mouseEnter;
            if (handler != null) handler(this, e);
        }

        /// <summary>
        /// Notification to client code that a <see cref="XamButton.MouseLeave"/> event has occurred.
        /// </summary>
        /// <seealso cref="MouseEventHandler"/>
        public event System.Windows.Input.MouseEventHandler MouseLeave
        {
            add
            {
                System.Windows.Input.MouseEventHandler oldHandlers = this._mouseLeave;
                this._mouseLeave += value;
                // Same rule as Clicked: one engine subscription while at least one host handler
                // exists.
                if (this._mouseLeave != null && oldHandlers == null)
                    this.Implementation.MouseLeave += new System.Windows.Input.MouseEventHandler(this.OnMouseLeave);
            }
            remove
            {
                System.Windows.Input.MouseEventHandler oldHandlers = this._mouseLeave;
                this._mouseLeave -= value;
                if (this._mouseLeave == null && oldHandlers != null)
                    this.Implementation.MouseLeave -= new System.Windows.Input.MouseEventHandler(this.OnMouseLeave);
            }
        }

        private void OnMouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
        {
            // The engine's own sender is dropped; subscribers always receive this control as the
            // sender.
            this.OnMouseLeave(e);
        }
        /// <summary>
        /// Called when the <see cref="MouseLeave"/> event is invoked with the instance of the event arguments
        /// </summary>
        /// <seealso cref="MouseLeave"/>
        protected virtual void OnMouseLeave(System.Windows.Input.MouseEventArgs e)
        {
            var handler = this._mouseLeave;
            if (handler != null) handler(this, e);
        }


        #endregion // Events

        #region InotifyPropertyChanged

        
        /// <summary>
        /// Called when the <see cref="PropertyChanged"/> event is invoked.
        /// </summary>
        /// <param name="propertyName">The name of the property whose value changed.</param>
        /// <seealso cref="PropertyChanged"/>
        [WidgetIgnoreMember(WidgetLanguage.JavaScript)]
        protected virtual void OnPropertyChanged(string propertyName)
        {
            var handler = this._propertyChanged;
            if (handler != null)
                handler(this, new PropertyChangedEventArgs(propertyName));
        }        

        /// <summary>
        /// Notification to client code that a <see cref="PropertyChanged"/> event has occurred.
        /// </summary>
        /// <seealso cref="PropertyChangedEventHandler"/>
        [WidgetIgnoreMember(WidgetLanguage.JavaScript)]
        public event PropertyChangedEventHandler PropertyChanged
        {       
            add
            {
                // Unlike the other events, this one is not forwarded from the engine. It is raised
                // only through OnPropertyChanged.
                this._propertyChanged += value;
            }
            remove
            {
                this._propertyChanged -= value;
            }
        }

        #endregion // INotifyPropertyChanged

        #endregion // Event Management


        private void XamButton_SizeChanged(object sender, SizeChangedEventArgs e)
        {
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            if (this.RootContent != null)
                this.RootContent.Content = null;

            // The template must supply a ContentControl named PART_CONTENT. Any other element type
            // makes this cast throw.
            this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");

            // Each time a template is applied, the content grid is placed into that template's
            // content part.
            this.RootContent.Content = this._contentGrid; 
        }

        internal ContentControl RootContent { get; set; }
    }
}
