/*
 * WPF view for a ripple effect. It lays a canvas over a provided Grid, listens to mouse events on
 * a separate event-source element and draws the ellipses the model asks for. OnContainerProvided
 * must run first: it sets Container and ContentCanvas, which clicks, hover painting and ripple
 * creation all use, and then calls Model.OnViewReady. A click on the source is turned into
 * coordinates relative to the container and passed to Model.StartRipple. The model then drives the
 * visuals back through CreateRippleElement, CreateRippleEffect and RemoveRippleElement. Enter and
 * leave are forwarded as OnEnter and OnLeave.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    class RippleView : InputViewBase, IRippleView
    {
        FontInfo _font = null;
        /// <summary>
        /// The element whose events are currently subscribed. It is kept so the handlers can later
        /// be removed from that same instance.
        /// </summary>
        FrameworkElement _source = null;

        bool _attached = true;

        public RippleView() : base()
        { 
        }

        public Implementation.Ripple Model { get; set; }      

        public void OnInit()
        {
        }

        public bool Ready()
        {
            return true;
        }

        private Grid Container { get; set; }

        public Grid ContentGrid { get; private set; }

        /// <summary>
        /// Relies on ContentCanvas, so this may only be called after OnContainerProvided.
        /// </summary>
        public void OnSizeChanged(Size newSize)
        {
            ContentCanvas.Width = newSize.Width;
            ContentCanvas.Height = newSize.Height;
        }

        public Canvas ContentCanvas { get; private set; }

        public void OnContainerProvided(object container)
        {
            // The cast requires a Grid. ContentGrid and Container are the same object.
            this.Container = (Grid)container;

            this.ContentGrid = this.Container;
            // Switching off hit testing keeps the overlay and its ripples from taking mouse input.
            this.ContentGrid.IsHitTestVisible = false;
            this.ContentGrid.HorizontalAlignment = HorizontalAlignment.Stretch;
            this.ContentGrid.VerticalAlignment = VerticalAlignment.Stretch;
            
            this.ContentCanvas = new Canvas();
            // With clipping off, a ripple larger than the canvas can still be drawn past its
            // edges.
            this.ContentCanvas.ClipToBounds = false;
            this.ContentCanvas.HorizontalAlignment = HorizontalAlignment.Stretch;
            this.ContentCanvas.VerticalAlignment = VerticalAlignment.Stretch;
            this.ContentGrid.Children.Add(this.ContentCanvas);

            // Called last, so the model sees a fully built canvas when it reacts.
            this.Model.OnViewReady();
        }

        /// <summary>
        /// Handlers are attached only when the source changes, so calling this again with the same
        /// source does not subscribe twice. A null source unhooks the old one. Switching directly
        /// to a new source removes the old source's handlers first.
        /// </summary>
        public void OnEventSourceChanged()
        {
            if (this.Model.EventSource == null)
            {
                if (this._source != null)
                {
                    this._source.PreviewMouseUp -= EventSource_Clicked;
                    this._source.MouseEnter -= EventSource_MouseEnter;
                    this._source.MouseLeave -= EventSource_MouseLeave;
                    this._source = null;

                }
                return;
            }

            // A non-null event source must be a FrameworkElement, or this cast throws.
            FrameworkElement newSource = (FrameworkElement)this.Model.EventSource;
            if (this._source != newSource)
            {
                if (this._source != null)
                {
                    this._source.PreviewMouseUp -= EventSource_Clicked;
                    this._source.MouseEnter -= EventSource_MouseEnter;
                    this._source.MouseLeave -= EventSource_MouseLeave;
                }
                this._source = newSource;
                this._source.PreviewMouseUp += EventSource_Clicked;
                this._source.MouseEnter += EventSource_MouseEnter;
                this._source.MouseLeave += EventSource_MouseLeave;
            }
        }

        private void EventSource_MouseLeave(object sender, MouseEventArgs arg1)
        {
            this.Model.OnLeave();
        }

        private void EventSource_MouseEnter(object sender, MouseEventArgs arg1)
        {
            this.Model.OnEnter();
        }

        private void EventSource_Clicked(object sender, MouseButtonEventArgs arg1)
        {
            // Guards against a click event still arriving after the source was unhooked.
            if (this._source == null)
            {
                return;
            }
            // The position is relative to the container, not the source. For example, a click at
            // (40, 10) in a 200×30 container gives StartRipple(40, 10, 200, 30).
            Point position = arg1.GetPosition(Container);

            double x = position.X;
            double y = position.Y;



            this.Model.StartRipple(x, y, this.Container.ActualWidth, this.Container.ActualHeight);
        }

        public void UpdateHoverElement()
        {
            // Only paints while hovered; clearing the colour is left to RemoveHoverColor.
            if (this.Model.IsHovered)
            {
                NativeUI.SetBackgroundColor(this.Container, this.Model.ActualHoverColor);
            }
        }

        public void RemoveHoverColor()
        {
            this.Container.Background = new SolidColorBrush(Colors.Transparent);
        }

        public void SetHoverColor()
        {
            NativeUI.SetBackgroundColor(this.Container, this.Model.ActualHoverColor);
        }

        /// <summary>
        /// Draws an ellipse with diameter 2 × radius whose top-left corner is at (left, top) on the
        /// canvas; radius 20 gives a 40×40 ellipse. It starts at 30% scale around its centre and
        /// half opacity, so an animation of its RenderTransform can grow it.
        /// </summary>
        public object CreateRippleElement(double left, double top, double radius)
        {
            var ripple = new System.Windows.Shapes.Ellipse();
            ripple.ClipToBounds = false;
            ripple.Width = radius * 2;
            ripple.Height = radius * 2;
            Canvas.SetTop(ripple, top);
            Canvas.SetLeft(ripple, left);
            NativeUI.SetFill(ripple, this.Model.ActualRippleColor);
            ripple.IsHitTestVisible = false;
            ripple.Opacity = 0.5;

            var transform = new ScaleTransform();
            transform.ScaleX = 0.3;
            transform.ScaleY = 0.3;
            ripple.RenderTransform = transform;
            ripple.RenderTransformOrigin = new Point(0.5, 0.5);

            this.ContentCanvas.Children.Add(ripple);
            // The element is returned as object, to be handed back to CreateRippleEffect and
            // RemoveRippleElement.
            return ripple;
        }

        public void RemoveRippleElement(object ele)
        {
            // Expects an Ellipse whose parent is a Panel; it is removed from that parent,
            // whichever panel it is.
            var shape = (System.Windows.Shapes.Ellipse)ele;
            var container = (Panel)shape.Parent;
            container.Children.Remove(shape);
        }

        public void EnsureAnimationFactory()
        {
            // The dispatcher is static and shared, so only the first view to get here sets it;
            // later views keep that dispatcher.
            if (KeyFrameAnimationFactory.Dispatcher == null)
            {
                KeyFrameAnimationFactory.Dispatcher = this.Container.Dispatcher;
            }
        }

        public AnimationKeyFrameEffect CreateRippleEffect(object ele, AnimationKeyFrameEffectTiming timing)
        {
            // The effect animates the element's RenderTransform, which is the ScaleTransform set
            // up in CreateRippleElement.
            return new AnimationKeyFrameEffect(ele, AnimationKeyFrameEffectTargetType.RenderTransform, (IDependentRenderer)null, timing); ;
        }

        private void EventProxy_OnMouseEnter(Point point)
        {


        }

        /// <summary>
        /// Re-running OnEventSourceChanged after attach does not double-subscribe, because handlers
        /// are only added when the source differs from _source.
        /// </summary>
        public void OnAttachedToUI()
        {
            this._attached = true;
            this.OnEventSourceChanged();
        }

        /// <summary>
        /// Only records the detached state; subscriptions on the event source are left as they are.
        /// </summary>
        public void OnDetachedFromUI()
        {
            this._attached = false;
        }
    }
}
