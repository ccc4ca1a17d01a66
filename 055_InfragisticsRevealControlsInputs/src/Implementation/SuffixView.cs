/*
 * WPF view for a suffix item. Given a Grid, it adds an inner grid with an arrow cursor that hosts
 * a ContentPresenter bound to the model's external object, then tells the model it is ready. Mouse
 * enter and leave on the container are hooked on attach and unhooked on detach or when a null
 * container is provided, and they drive the model's hover state. UpdateShiftPosition moves the
 * container up by a quarter of its height for the Border shift type.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.Reveal;
using System.Windows.Shapes;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    class SuffixView : InputViewBase, ISuffixView
    {
        FontInfo _font = null;
        /// <summary>
        /// Created in OnContainerProvided; AppendSubContent needs it to exist.
        /// </summary>
        Grid _subContentContainer;

        bool _attached = true;

        public SuffixView() : base()
        { 
        }

        public Implementation.Suffix Model { get; set; }      

        public void OnInit()
        {
        }

        public bool Ready()
        {
            return true;
        }

        private Grid Container { get; set; }

        public Path Path 
        {
            get
            {
                return null;
            }
        }
        
        public void OnContainerProvided(object container)
        {
            // A null container means release: handlers come off the old container before the
            // reference is cleared.
            if (container == null)
            {
                this.UnhookEvents();
                this.Container = null;
                return;
            }
            this.Container = (Grid)container;

            

            // Each non-null call adds another inner grid and replaces the reference kept in
            // _subContentContainer.
            this.Container.Children.Add(this._subContentContainer = new Grid() { Cursor = Cursors.Arrow});
            
            var presenter = new ContentPresenter();
            // Shows whatever the external object's Content property holds and follows later
            // changes through the binding.
            presenter.SetBinding(ContentPresenter.ContentProperty, new System.Windows.Data.Binding() { Path = new PropertyPath("Content"), Source = this.Model.ExternalObject });
            this._subContentContainer.Children.Add(presenter);

            this.Model.OnViewReady();
        }

        private void UnhookEvents()
        {
            if (this.Container == null)
            {
                return;
            }
            this.Container.MouseEnter -= _mouseEnter;
            this.Container.MouseLeave -= _mouseLeave;
        }

        public void UpdateShiftPosition()
        {
            if (this.Container == null)
            {
                return;
            }
            var transform = new TransformGroup();
            // With ActualHeight 40 and the Border shift type, Y is -10. Any other shift type gives
            // 0. Before layout ActualHeight is 0, so there is no shift yet.
            transform.Children.Add(new TranslateTransform() { Y = this.Model.ShiftType == SuffixShiftType.Border ? this.GetCurrentHeight() * -0.25 : 0});
            transform.Children.Add(new ScaleTransform() { ScaleX = 1, ScaleY = 1});
            NativeUI.SetTransform(this.Container, transform);
            this.Container.RenderTransformOrigin = new Point(0, 0);
        }

        private double GetCurrentHeight()
        {
            double height = this.Container.ActualHeight;
            
            return height;
        }

        public void OnSuffixIdChanged()
        {
            this.Ready();
        }

        private void _mouseEnter(object sender, MouseEventArgs args)
        {
            this.Model.OnMouseEnter();
        }

        private void _mouseLeave(object sender, MouseEventArgs args)
        {
            this.Model.OnMouseLeave();
        }

        /// <summary>
        /// Container must already be set. Each call adds another subscription, so attach and detach
        /// need to alternate.
        /// </summary>
        public void OnAttachedToUI()
        {
            this._attached = true;
            this.Container.MouseEnter += _mouseEnter;
            this.Container.MouseLeave += _mouseLeave;
        }

        public void OnDetachedFromUI()
        {
            this._attached = false;
            this.UnhookEvents();
        }


        public void AppendSubContent(object content)
        {
            // The content must be a UIElement, or this cast throws.
            this._subContentContainer.Children.Add((UIElement)content);
        }
    }
}
