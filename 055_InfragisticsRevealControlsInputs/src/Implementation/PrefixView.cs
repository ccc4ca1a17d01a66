/*
 * Hosts a prefix's WPF content inside a Grid supplied by the caller, and forwards mouse and layout
 * events to the Prefix model. OnContainerProvided must run after Model is set: it adds an inner
 * Grid holding a ContentPresenter bound to the model's external object, then calls
 * Model.OnViewReady. Each size change of the container reapplies the shift transform. Mouse enter
 * and leave reach the model only after OnAttachedToUI subscribes them, until OnDetachedFromUI or
 * teardown removes them.
 */
namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Data;
    using System.Windows.Input;
    using System.Windows.Media;
    using Infragistics.Reveal;
    internal class PrefixView : InputViewBase, IPrefixView
    {
        private FontInfo _font;
        public Prefix Model { get; set; }
        public System.Windows.Shapes.Path Path
        {
            get { return null; }
        }
        private bool _attached = true;
        public PrefixView()
        {
        }
        public void OnInit()
        {
        }
        public bool Ready()
        {
            return true;
        }
        private Grid Container { get; set; }
        public void OnContainerProvided(object container)
        {
            // A null container tears down the view, if one was provided before.
            if (container == null)
            {
                if (Container != null)
                {
                    UnhookEvents();
                    Container.SizeChanged -= _containerSizeChanged;
                }
                return;
            }
            // The cast throws InvalidCastException if the container is not a Grid.
            Container = (Grid)container;
            Container.SizeChanged += _containerSizeChanged;
            // Children.Add returns the new child's index, which is used to read the inner Grid
            // back.
            var c = Container.Children.Add(new Grid { Cursor = Cursors.Arrow });
            this._subContentContainer = (Grid)Container.Children[c];
            var contentPresenter = new ContentPresenter();
            // Model must already be set here; the presenter shows the Content property of
            // Model.ExternalObject.
            contentPresenter.SetBinding(ContentPresenter.ContentProperty, new Binding { Path = new PropertyPath("Content"), Source = Model.ExternalObject });
            _subContentContainer.Children.Add(contentPresenter);
            Model.OnViewReady();
        }
        private void UnhookEvents()
        {
            Container.MouseEnter -= _mouseEnter;
            Container.MouseLeave -= _mouseLeave;
            Container.SizeChanged -= _containerSizeChanged;
        }
        public void UpdateShiftPosition()
        {
            if (Container == null)
            {
                return;
            }
            var group = new TransformGroup();
            // With ShiftType Border, the container moves up by a quarter of its height: an
            // ActualHeight of 40 gives Y = -10. Any other type gives no shift.
            group.Children.Add(new TranslateTransform { Y = this.Model.ShiftType == PrefixShiftType.Border ? this.GetCurrentHeight() * -0.25 : 0.0 });
          group.Children.Add(new ScaleTransform { ScaleX = 1.0, ScaleY = 1.0 });
            NativeUI.SetTransform(Container, group);
            Container.RenderTransformOrigin = new Point(0, 0);
        }
        private double GetCurrentHeight()
        {
            return Container.ActualHeight;
        }
        public void OnPrefixIdChanged()
        {
            Ready();
        }
        void _mouseEnter(object sender, MouseEventArgs args)
        {
            this.Model.OnMouseEnter();
        }
        void _mouseLeave(object sender, MouseEventArgs args)
        {
            this.Model.OnMouseLeave();
        }
        Grid _subContentContainer;
        private void _containerSizeChanged(object sender, SizeChangedEventArgs e)
        {
            UpdateShiftPosition();
        }
        public void OnAttachedToUI()
        {
            _attached = true;
            // Container must have been provided first, or this throws on a null Container.
            Container.MouseEnter += _mouseEnter;
            Container.MouseLeave += _mouseLeave;
        }
        public void OnDetachedFromUI()
        {
            _attached = false;
            UnhookEvents();
        }
        public void AppendSubContent(object content)
        {
            // Needs OnContainerProvided to have created the inner Grid; content that is not a
            // UIElement makes the cast throw.
            _subContentContainer.Children.Add((UIElement)content);
        }
    }
}
