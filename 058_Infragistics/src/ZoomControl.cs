/*
 * Shows a single content element that the user can pan and zoom with the mouse wheel, left-button
 * drags and touch manipulation. WorldRect is the content's desired size, ViewportRect is the
 * control's on-screen area, and WindowRect is the part of the world currently shown, in world
 * units; ZoomLevel is not stored but derived from the viewport-to-window ratio. Every input path
 * ends by assigning WindowRect, whose coercion matches the viewport's aspect ratio, applies the
 * zoom limits and keeps the window inside the world, and whose change callback drives the
 * translate and scale transforms on the template border. A WindowRect or ZoomLevel set before the
 * first arrange gives a viewport is held as pending state and replayed once the viewport exists.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// Lets a child element written inside the control in XAML become the Content property.
    /// </summary>
    [System.Windows.Markup.ContentProperty("Content")]
    public class ZoomControl : Control
    {
        #region Constants
        /// <summary>
        /// Applied last in ClampZoomLevel so the zoom stays positive even when both limits are NaN;
        /// window sizes are computed as viewport size divided by zoom.
        /// </summary>
        private const double MinScale = 0.0001;
        #endregion // Constants

        #region Overrides

        /// <summary>
        /// Recomputes the world from the content's desired size, then sets the viewport from the
        /// border's actual size, or from the arranged size when no border was found; a changed
        /// viewport resizes the window through OnViewportRectChanged.
        /// </summary>
        protected override Size ArrangeOverride(Size arrangeBounds)
        {
            Size res = base.ArrangeOverride(arrangeBounds);

            // Runs before the viewport is assigned, so the viewport callback and the window
            // coercion measure against the current world size.
            UpdateWorldRect();

            this.ViewportRect = (this._mainBorder != null) ?
                new Rect(0.0, 0.0, this._mainBorder.ActualWidth, this._mainBorder.ActualHeight) :
                new Rect(0.0, 0.0, res.Width, res.Height);
            // Clips to the arranged bounds so scaled-up content does not draw outside the control.
            this.Clip = new RectangleGeometry(new Rect(res));
            return res;
        }

        #endregion //Overrides

        #region OnApplyTemplate

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            // Hosting the content and the later arrange both check this border for null.
            this._mainBorder = this.GetTemplateChild("MainContainer") as Border;
            UpdateContent();

            // The transforms sit on the border rather than on the content, so replacing Content
            // keeps the current pan and zoom.
            this.ApplyPanZoomTransform(this._mainBorder);
        }

        /// <summary>
        /// Builds the transform group only once and reuses it when the template is applied again,
        /// so the transforms that OnWindowRectChanged updates are the ones being rendered.
        /// </summary>
        private void ApplyPanZoomTransform(UIElement panel)
        {
            if (_panZoomTransformGroup == null)
            {
                _panZoomTransformGroup = new TransformGroup();

                _panTransform = new TranslateTransform();
                _zoomTransform = new ScaleTransform();
                // Translate comes before scale, so a world point p is drawn at (p -
                // WindowRect.TopLeft) * zoom, the same mapping WorldToViewport uses for a viewport
                // at the origin.
                _panZoomTransformGroup.Children.Add(_panTransform);
                _panZoomTransformGroup.Children.Add(_zoomTransform);
            }

            panel.RenderTransform = _panZoomTransformGroup;
        }


        private TransformGroup _panZoomTransformGroup;
        private ScaleTransform _zoomTransform;
        private TranslateTransform _panTransform;
        private Border _mainBorder;

        #endregion //OnApplyTemplate

        #region Fields

        /// <summary>
        /// A plain field rather than a dependency property; it stays Empty until the first arrange.
        /// </summary>
        Rect _viewportRect = Rect.Empty;

        /// <summary>
        /// NaN means no zoom is pending; otherwise it holds a ZoomLevel assigned before viewport
        /// and world were known, and the getter returns it until it is applied.
        /// </summary>
        double _initialZoomLevel = double.NaN;
        /// <summary>
        /// The last zoom computed with a non-zero viewport; OnViewportRectChanged divides the new
        /// viewport size by it so a resize keeps the zoom.
        /// </summary>
        double _lastValidZoomLevel = 1;

        /// <summary>
        /// A WindowRect assigned while the viewport was still empty, replayed by the first window
        /// change that happens after the viewport exists.
        /// </summary>
        Rect _initialWindowRect = Rect.Empty;

        #endregion Fields

        #region Constructors

        /// <summary>
        /// Makes the control look up its default style by its own type.
        /// </summary>
        static ZoomControl()
        {
            DefaultStyleKeyProperty.OverrideMetadata(typeof(ZoomControl), new FrameworkPropertyMetadata(typeof(ZoomControl)));
        }

        public ZoomControl()
        {
            // A minimum of 1 keeps the user from zooming out past one world unit per viewport
            // unit; IsManipulationEnabled is needed for the touch manipulation events below.
            this.MinimumZoomLevel = 1;
            this.IsManipulationEnabled = true;
        }
        #endregion // Constructors

        #region Event Handler

        /// <summary>
        /// Wheel zoom: zooming in is anchored at the world point under the pointer, zooming out at
        /// the world's center, and the turn is ignored when the zoom already equals the limit in
        /// that direction.
        /// </summary>
        protected override void OnMouseWheel(MouseWheelEventArgs e)
        {
            base.OnMouseWheel(e);

            if (this.ZoomLevel == this.MinimumZoomLevel && e.Delta < 0 ||
                this.ZoomLevel == this.MaximumZoomLevel && e.Delta > 0)
            {
                return;
            }

            Point center = e.Delta > 0 ?
                this.ViewportToWorld(e.GetPosition(this)) :
                new Point(this.WorldRect.X + this.WorldRect.Width / 2, this.WorldRect.Y + this.WorldRect.Height / 2);

            // The delta is capped to ±0.5, giving a factor between 0.5 and 1.5; a delta of 120
            // gives 1.1, and one of 1200 gives 1.5.
            double scale = 1 + Math.Min(0.5, Math.Max(-0.5, e.Delta / 1200.0));

            this.ZoomAt(center, scale);

            e.Handled = true;
        }

        /// <summary>
        /// Divides each edge's distance from the center by the scale so the center stays fixed; a
        /// window 0..100 zoomed by 2 at 50 becomes 25..75, showing the content twice as large,
        /// after which coercion may still adjust it.
        /// </summary>
        private void ZoomAt(Point center, double scale)
        {
            double left = (this.WindowRect.Left - center.X) / scale + center.X;
            double bottom = (this.WindowRect.Bottom - center.Y) / scale + center.Y;
            double right = (this.WindowRect.Right - center.X) / scale + center.X;
            double top = (this.WindowRect.Top - center.Y) / scale + center.Y;

            this.WindowRect = new Rect(left, top, right - left, bottom - top);
        }

        /// <summary>
        /// Records the press point and captures the mouse so the move and release events keep
        /// arriving while the pointer is outside the control.
        /// </summary>
        protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            this._draggingPoint = e.GetPosition(this);
            this._isPanning = true;
            Mouse.OverrideCursor = Cursors.Hand;
            this.CaptureMouse();
        }

        /// <summary>
        /// Drag panning: the pixel delta is divided by the zoom to get world units, and the window
        /// moves the opposite way so the content follows the pointer; dragging 20 pixels right at
        /// zoom 2 lowers WindowRect.X by 10.
        /// </summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (_isPanning)
            {
                Point newPosition = e.GetPosition(this);

                double deltaWidth = (newPosition.X - _draggingPoint.X) / this.ZoomLevel;
                double deltaHeight = (newPosition.Y - _draggingPoint.Y) / this.ZoomLevel;

                double panX = this.WindowRect.X - deltaWidth;
                double panY = this.WindowRect.Y - deltaHeight;

                this.WindowRect = new Rect(panX, panY, this.WindowRect.Width, this.WindowRect.Height);

                // Each move measures from the previous position rather than the press point, so
                // deltas are incremental.
                this._draggingPoint = newPosition;
            }
        }

        /// <summary>
        /// Ends panning and undoes the cursor override and mouse capture from the button press.
        /// </summary>
        protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonUp(e);

            this._isPanning = false;
            Mouse.OverrideCursor = null;
            this.ReleaseMouseCapture();
        }

        protected override void OnManipulationStarting(ManipulationStartingEventArgs e)
        {
            base.OnManipulationStarting(e);

            // Allows pan and pinch scaling but not rotation.
            e.Mode = ManipulationModes.TranslateX | ManipulationModes.TranslateY | ManipulationModes.Scale;
        }

        /// <summary>
        /// Sets the inertial translation deceleration before base processing, unless another
        /// handler already handled the event.
        /// </summary>
        protected override void OnManipulationInertiaStarting(ManipulationInertiaStartingEventArgs e)
        {
            if (e.Handled)
            {
                return;
            }

            e.TranslationBehavior.DesiredDeceleration = 0.00384;
            base.OnManipulationInertiaStarting(e);
        }

        /// <summary>
        /// Touch handling: a pinch zooms at the manipulation origin, then the translation pans the
        /// window; both steps assign WindowRect and each pass goes through coercion.
        /// </summary>
        protected override void OnManipulationDelta(ManipulationDeltaEventArgs e)
        {
            base.OnManipulationDelta(e);

            if (e.Handled)
            {
                return;
            }

            // Averages the two axis scale factors; 1.2 and 1.0 give 1.1, which shrinks the window
            // by 1/1.1.
            double deltaMag = (e.DeltaManipulation.Scale.X + e.DeltaManipulation.Scale.Y) / 2;

            // Scale deltas from inertia are ignored, so zooming stops when the fingers lift while
            // panning may continue to glide.
            if (!e.IsInertial && deltaMag != 1)
            {
                if (!(ZoomLevel == MinimumZoomLevel && deltaMag < 1 ||
                     ZoomLevel == MaximumZoomLevel && deltaMag > 1))
                {
                    Point center = deltaMag > 0 ?
                         this.ViewportToWorld(e.ManipulationOrigin) :
                         new Point(this.WorldRect.X + this.WorldRect.Width / 2, this.WorldRect.Y + this.WorldRect.Height / 2);

                    this.ZoomAt(center, deltaMag);
                }
            }

            {
                // Reads ZoomLevel after the zoom step, so the pixel translation is converted to
                // world units at the new zoom.
                double deltaWidth = e.DeltaManipulation.Translation.X / this.ZoomLevel;
                double deltaHeight = e.DeltaManipulation.Translation.Y / this.ZoomLevel;

                double panX = this.WindowRect.X - deltaWidth;
                double panY = this.WindowRect.Y - deltaHeight;

                this.WindowRect = new Rect(panX, panY, this.WindowRect.Width, this.WindowRect.Height);

            }

            e.Handled = true;
        }

        #endregion // Event Handler

        #region Public Methods

        /// <summary>
        /// Linear map from viewport to world coordinates; with viewport width 400, window X 100 and
        /// width 200, a point at x 200 maps to 100 + 200 * 200 / 400 = 200. NaN comes back when
        /// either rect is empty.
        /// </summary>
        public Point ViewportToWorld(Point point)
        {
            var viewport = this.ViewportRect;
            var window = this.WindowRect;
            if (viewport.IsEmpty || window.IsEmpty)
            {
                return new Point(double.NaN, double.NaN);
            }

            double x = window.Left + window.Width * (point.X - viewport.Left) / viewport.Width;
            double y = window.Top + window.Height * (point.Y - viewport.Top) / viewport.Height;

            return new Point(x, y);
        }

        /// <summary>
        /// Maps each edge of a world rect into the viewport, the inverse of ViewportToWorld; an
        /// empty input or an empty viewport or window gives Rect.Empty.
        /// </summary>
        public Rect WorldToViewport(Rect rect)
        {
            var viewport = this.ViewportRect;
            var window = this.WindowRect;
            if (viewport.IsEmpty || window.IsEmpty || rect.IsEmpty)
            {
                return Rect.Empty;
            }

            double left = viewport.Left + viewport.Width * (rect.Left - window.Left) / window.Width;
            double top = viewport.Top + viewport.Height * (rect.Top - window.Top) / window.Height;
            double right = viewport.Left + viewport.Width * (rect.Right - window.Left) / window.Width;
            double bottom = viewport.Top + viewport.Height * (rect.Bottom - window.Top) / window.Height;

            return new Rect(left, top, right - left, bottom - top);
        }

        /// <summary>
        /// Same mapping for one point, but an empty viewport or window yields (0, 0) rather than
        /// NaN.
        /// </summary>
        public Point WorldToViewport(Point point)
        {
            var viewport = this.ViewportRect;
            var window = this.WindowRect;
            if (viewport.IsEmpty || window.IsEmpty)
            {
                return new Point();
            }

            double x = viewport.Left + viewport.Width * (point.X - window.Left) / window.Width;
            double y = viewport.Top + viewport.Height * (point.Y - window.Top) / window.Height;

            return new Point(x, y);
        }

        #endregion //Public Methods

        #region Public Properties

        #region Content

        public FrameworkElement Content
        {
            get { return (FrameworkElement)GetValue(ContentProperty); }
            set { SetValue(ContentProperty, value); }
        }

        // Using a DependencyProperty as the backing store for Content.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty ContentProperty =
            DependencyProperty.Register("Content", typeof(FrameworkElement), typeof(ZoomControl), new PropertyMetadata(new PropertyChangedCallback(OnContentChanged)));


        /// <summary>
        /// Detaches the old content from the border and its size handler, then hooks the new
        /// content; UpdateContent does nothing before the template is applied, and OnApplyTemplate
        /// hosts it later.
        /// </summary>
        private static void OnContentChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ZoomControl control = (ZoomControl)d;

            if (e.OldValue != null)
            {
                if (control._mainBorder != null)
                {
                    control._mainBorder.Child = null;
                }

                ((FrameworkElement)e.OldValue).SizeChanged -= control.ContentSizeChanged;
            }

            if (e.NewValue != null)
            {
                // Content already returns the new value here, so the handler and hosting use
                // e.NewValue.
                control.Content.SizeChanged += control.ContentSizeChanged;

                control.UpdateContent();
            }
        }

        private void ContentSizeChanged(object sender, SizeChangedEventArgs e)
        {
            this.UpdateWorldRect();
        }

        /// <summary>
        /// The world is the content's desired size placed at the origin; reassigning ZoomLevel to
        /// itself re-fits the window to the new world and applies a pending zoom once viewport and
        /// world exist. Nothing happens until UpdateContent has run with a border.
        /// </summary>
        private void UpdateWorldRect()
        {
            if (this._contentContainer != null)
            {
                this.WorldRect = new Rect(0, 0, this._contentContainer.DesiredSize.Width, this._contentContainer.DesiredSize.Height);
                this.ZoomLevel = this.ZoomLevel;
            }
        }

        /// <summary>
        /// A CustomImage in Fill stretch mode is put on a Canvas, which arranges children at their
        /// own desired size, so the image is not stretched to the border; other content is the
        /// border's child directly.
        /// </summary>
        private void UpdateContent()
        {
            if (this._mainBorder != null)
            {
                CustomImage image = this.Content as CustomImage;
                if (image != null && image.StretchMode == CustomImage.ImageStretchMode.Fill)
                {
                    Canvas canvas = new Canvas();
                    canvas.Children.Add(image);
                    this._mainBorder.Child = canvas;
                }
                else
                {
                    this._mainBorder.Child = this.Content;
                }

                // Holds Content itself even when it sits in a Canvas, so the world size comes from
                // the content's desired size.
                this._contentContainer = this.Content;
            }
        }

        private FrameworkElement _contentContainer;

        #endregion // Content

        #region ViewportRect

        const string ViewportRectPropertyName = "ViewportRect";

        /// <summary>
        /// Set only from ArrangeOverride; the equality check keeps arrange passes with an unchanged
        /// size from re-running the window adjustment.
        /// </summary>
        public Rect ViewportRect
        {
            get { return _viewportRect; }
            private set
            {
                if (this.ViewportRect == value)
                {
                    return;
                }

                var oldValue = this.ViewportRect;
                this._viewportRect = value;
                this.OnViewportRectChanged(oldValue, this.ViewportRect);
            }
        }

        /// <summary>
        /// With no window yet, the window becomes the viewport, or, when a world exists, a
        /// viewport-sized window shifted by half the size difference; world 200x100 in viewport
        /// 400x300 gives (-100, -100, 400, 300), centering the world. An existing window is resized
        /// to viewport / _lastValidZoomLevel around its own center.
        /// </summary>
        protected virtual void OnViewportRectChanged(Rect oldValue, Rect newValue)
        {
            if (newValue.IsEmpty)
            {
                return;
            }

            var window = this.WindowRect;
            if (window.IsEmpty)
            {
                window = this.WorldRect;

                if (window.IsEmpty)
                {
                    this.WindowRect = newValue;
                    return;
                }

                double horizontalDeltaMax = Math.Abs((this.WorldRect.Width - newValue.Width) / 2);
                double verticalDeltaMax = Math.Abs((this.WorldRect.Height - newValue.Height) / 2);

                this.WindowRect = new Rect(-horizontalDeltaMax, -verticalDeltaMax, newValue.Width, newValue.Height);
            }
            else
            {
                var rect = this.WindowRect;
                rect.Width = newValue.Width / this._lastValidZoomLevel;
                rect.Height = newValue.Height / this._lastValidZoomLevel;
                // Subtracts half the growth, where WindowRect still holds the old size; window 200
                // wide at zoom 2 with viewport growing to 600 becomes 300 wide and X moves 50
                // left.
                rect.X -= (rect.Width - this.WindowRect.Width) / 2;
                rect.Y -= (rect.Height - this.WindowRect.Height) / 2;
                this.WindowRect = rect;
            }
        }

        #endregion // ViewportRect

        #region ZoomLevel

        const string ZoomLevelPropertyName = "ZoomLevel";

        /// <summary>
        /// Derived each read: the pending value if one exists, 1 when window or viewport is empty,
        /// otherwise the smaller viewport-to-window ratio; viewport 400x300 over window 200x200
        /// gives min(2, 1.5) = 1.5.
        /// </summary>
        [DefaultValue(1.0)]
        public double ZoomLevel
        {
            get
            {
                if (!double.IsNaN(this._initialZoomLevel))
                {
                    return this._initialZoomLevel;
                }

                if (WindowRect.IsEmpty || ViewportRect.IsEmpty)
                {
                    return 1;
                }

                // Coercion gives the window the viewport's aspect ratio, so both ratios usually
                // agree; Min picks the one that fits when they don't.
                var scale = Math.Min(ViewportRect.Width / WindowRect.Width, ViewportRect.Height / WindowRect.Height);

                if (double.IsNaN(scale) || double.IsInfinity(scale))
                {
                    scale = 1;
                }

                if (ViewportRect.Width != 0 && ViewportRect.Height != 0)
                {
                    this._lastValidZoomLevel = scale;
                }

                return scale;
            }
            // Before viewport and world exist the value is only stored as pending; otherwise it is
            // clamped and the window is scaled by old/new about the world point at the viewport
            // center, so going from 1 to 2 halves a window 400 wide to 200.
            set
            {
                if (this.ViewportRect.IsEmpty || this.WorldRect.IsEmpty)
                {
                    this._initialZoomLevel = value;
                    return;
                }

                // Cleared before reading ZoomLevel, otherwise the getter would return the pending
                // value as the old scale.
                this._initialZoomLevel = double.NaN;
                var oldScale = this.ZoomLevel;
                var newScale = this.ClampZoomLevel(value);
                var scale = oldScale / newScale;
                var center = this.ViewportToWorld(new Point(this.ViewportRect.Width / 2, this.ViewportRect.Height / 2));

                var left = scale * (this.WindowRect.Left - center.X) + center.X;
                var bottom = scale * (this.WindowRect.Bottom - center.Y) + center.Y;
                var right = scale * (this.WindowRect.Right - center.X) + center.X;
                var top = scale * (this.WindowRect.Top - center.Y) + center.Y;

                this.WindowRect = new Rect(left, top, right - left, bottom - top);
            }
        }

        #endregion // ZoomLevel

        #region WindowRect

        const string WindowRectPropertyName = "WindowRect";

        /// <summary>
        /// The world region shown; every assignment passes through CoerceWindowRect before
        /// OnWindowRectChanged sees it.
        /// </summary>
        public Rect WindowRect
        {
            get { return (Rect)GetValue(WindowRectProperty); }
            set { SetValue(WindowRectProperty, value); }
        }

        public static readonly DependencyProperty WindowRectProperty = DependencyProperty.Register(WindowRectPropertyName, typeof(Rect), typeof(ZoomControl), new PropertyMetadata(Rect.Empty, new PropertyChangedCallback(OnWindowRectChanged), new CoerceValueCallback(CoerceWindowRect)));

        private static object CoerceWindowRect(DependencyObject d, object baseValue)
        {
            return ((ZoomControl)d).CoerceWindowRect((Rect)baseValue);
        }

        /// <summary>
        /// Without a viewport the value passes through unchanged. Otherwise the aspect ratio and
        /// zoom limits are applied, then per axis a window narrower than the world slides inside it
        /// and a wider one is centered on it: world width 500 turns X -30 into 0, turns X 400 at
        /// width 200 into 300, and sets X -150 for width 800.
        /// </summary>
        private object CoerceWindowRect(Rect baseValue)
        {
            if (ViewportRect.IsEmpty)
            {
                return baseValue;
            }

            // Worst keeps the side that is relatively longer and enlarges the other; viewport
            // 400x200 and rect 100x100 give 200x100, which still contains the requested rect.
            Rect rect = this.Adjust(baseValue, AdjustmentPriority.Worst);

            if (WorldRect.IsEmpty)
            {
                return rect;
            }

            if (rect.Width < this.WorldRect.Width)
            {
                if (rect.X < 0)
                {
                    rect.Offset(-rect.X, 0.0);
                }

                if (rect.Right > WorldRect.Right)
                {
                    rect.Offset(this.WorldRect.Right - rect.Right, 0.0);
                }
            }
            else
            {
                double windowX = (this.WorldRect.Width - rect.Width) / 2;
                rect.X = windowX;
            }

            if (rect.Height < this.WorldRect.Height)
            {
                if (rect.Y < 0)
                {
                    rect.Offset(0.0, -rect.Y);
                }

                if (rect.Bottom > this.WorldRect.Bottom)
                {
                    rect.Offset(0.0, this.WorldRect.Bottom - rect.Bottom);
                }
            }
            else
            {
                double windowY = (this.WorldRect.Height - rect.Height) / 2;
                rect.Y = windowY;
            }

            return rect;
        }

        private static void OnWindowRectChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((ZoomControl)d).OnWindowRectChanged((Rect)e.OldValue, (Rect)e.NewValue);
        }

        /// <summary>
        /// An empty value is replaced by the viewport; a value before any viewport is stored as
        /// pending; a stored pending window is replayed and a pending zoom discarded; a pending
        /// zoom is applied; finally the transforms are updated.
        /// </summary>
        protected virtual void OnWindowRectChanged(Rect oldValue, Rect newValue)
        {
            if (newValue.IsEmpty)
            {
                if (!this.ViewportRect.IsEmpty)
                {
                    this.WindowRect = this.ViewportRect;
                }
                return;
            }

            if (this.ViewportRect.IsEmpty)
            {
                // This value was not coerced, since coercion passes values through while the
                // viewport is empty.
                this._initialWindowRect = newValue;
                return;
            }

            if (!this._initialWindowRect.IsEmpty)
            {
                var r = this._initialWindowRect;
                this._initialWindowRect = Rect.Empty;
                this._initialZoomLevel = double.NaN;
                // Re-entrant assignment: the nested callback runs the full path with the pending
                // window already cleared, and this call stops.
                this.WindowRect = r;
                return;
            }

            if (!double.IsNaN(_initialZoomLevel))
            {
                // Assigning ZoomLevel sets WindowRect again, so the nested callback also updates
                // the transforms.
                this.ZoomLevel = this._initialZoomLevel;
            }

            // Viewport width 400 over window width 200 gives scale 2; with window X 50 the content
            // shifts by -50 and is then doubled, so world x 50 lands at viewport x 0.
            double zoomScale = this.ViewportRect.Width / newValue.Width;
            this._zoomTransform.ScaleX = zoomScale;
            this._zoomTransform.ScaleY = zoomScale;
            // The offsets read the current WindowRect property, not newValue.
            this._panTransform.X = -this.WindowRect.X;
            this._panTransform.Y = -this.WindowRect.Y;
        }

        #endregion // WindowRect

        #region WorldRect

        const string WorldRectPropertyName = "WorldRect";

        /// <summary>
        /// Read-only to callers; only UpdateWorldRect sets it.
        /// </summary>
        private static readonly DependencyPropertyKey WorldRectPropertyKey = DependencyProperty.RegisterReadOnly(WorldRectPropertyName, typeof(Rect), typeof(ZoomControl), new PropertyMetadata(Rect.Empty, new PropertyChangedCallback(OnWorldRectChanged)));

        public static readonly DependencyProperty WorldRectProperty = WorldRectPropertyKey.DependencyProperty;

        public Rect WorldRect
        {
            get { return (Rect)GetValue(WorldRectProperty); }
            private set { SetValue(WorldRectPropertyKey, value); }
        }

        private static void OnWorldRectChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((ZoomControl)d).OnWorldRectChanged((Rect)e.OldValue, (Rect)e.NewValue);
        }

        /// <summary>
        /// Hook for derived classes; the base does nothing.
        /// </summary>
        protected virtual void OnWorldRectChanged(Rect oldValue, Rect newValue)
        {
        }

        #endregion // WorldRect

        #region Zoom levels

        /// <summary>
        /// NaN limits are skipped, and MinScale is applied last so it wins over a smaller maximum;
        /// with limits 1 and 8, 0.5 becomes 1 and 10 becomes 8.
        /// </summary>
        private double ClampZoomLevel(double scale)
        {
            if (!double.IsNaN(this.MinimumZoomLevel))
            {
                scale = Math.Max(this.MinimumZoomLevel, scale);
            }

            if (!double.IsNaN(this.MaximumZoomLevel))
            {
                scale = Math.Min(this.MaximumZoomLevel, scale);
            }

            scale = Math.Max(scale, MinScale);

            return scale;
        }

        #region MinimumZoomLevel

        const string MinimumZoomLevelPropertyName = "MinimumZoomLevel";

        /// <summary>
        /// Registered default is NaN (no limit), but the constructor sets it to 1.
        /// </summary>
        public double MinimumZoomLevel
        {
            get { return (double)GetValue(MinimumZoomLevelProperty); }
            set { SetValue(MinimumZoomLevelProperty, value); }
        }

        public static readonly DependencyProperty MinimumZoomLevelProperty =
            DependencyProperty.Register(MinimumZoomLevelPropertyName, typeof(double), typeof(ZoomControl), new PropertyMetadata(double.NaN, new PropertyChangedCallback(OnMinimumZoomLevelChanged)));

        private static void OnMinimumZoomLevelChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((ZoomControl)d).OnMinimumZoomLevelChanged((double)e.OldValue, (double)e.NewValue);
        }

        /// <summary>
        /// Reassigning ZoomLevel re-clamps the current zoom against the new limit and refits the
        /// window.
        /// </summary>
        protected virtual void OnMinimumZoomLevelChanged(double oldValue, double newValue)
        {
            this.ZoomLevel = this.ZoomLevel;
        }

        #endregion // MinimumZoomLevel

        #region MaximumZoomLevel

        const string MaximumZoomLevelPropertyName = "MaximumZoomLevel";

        /// <summary>
        /// NaN, the default, means no upper limit.
        /// </summary>
        public double MaximumZoomLevel
        {
            get { return (double)GetValue(MaximumZoomLevelProperty); }
            set { SetValue(MaximumZoomLevelProperty, value); }
        }

        public static readonly DependencyProperty MaximumZoomLevelProperty =
            DependencyProperty.Register(MaximumZoomLevelPropertyName, typeof(double), typeof(ZoomControl), new PropertyMetadata(double.NaN, new PropertyChangedCallback(OnMaximumZoomLevelChanged)));

        private static void OnMaximumZoomLevelChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((ZoomControl)d).OnMaximumZoomLevelChanged((double)e.OldValue, (double)e.NewValue);
        }

        /// <summary>
        /// Re-clamps the current zoom against the new maximum the same way.
        /// </summary>
        protected virtual void OnMaximumZoomLevelChanged(double oldValue, double newValue)
        {
            this.ZoomLevel = this.ZoomLevel;
        }

        #endregion // MaximumZoomLevel

        #endregion // Zoom levels

        #endregion Public Properties

        #region Content Sizing

        /// <summary>
        /// Reshapes rect to the viewport's aspect ratio about its own center, then clamps its
        /// implied zoom with FitRectInZoom. The four relative priorities resolve to Width or Height
        /// through a recursive call that returns the finished rect; Width keeps the width (viewport
        /// 400x200, width 300 gives height 150) and Height keeps the height.
        /// </summary>
        internal Rect Adjust(Rect rect, AdjustmentPriority adjustmentPriority)
        {
            var viewport = this.ViewportRect;
            if (!viewport.IsEmpty)
            {
                // Calculate the boundaries...
                double center_X = rect.Left + 0.5 * rect.Width;
                double center_Y = rect.Top + 0.5 * rect.Height;
                double w = rect.Width;
                double h = rect.Height;
                switch (adjustmentPriority)
                {
                    case AdjustmentPriority.Biggest:
                        // Biggest keeps the longer side of the rect, Smallest the shorter one.
                        return this.Adjust(rect, (rect.Width > rect.Height) ? AdjustmentPriority.Width : AdjustmentPriority.Height);

                    case AdjustmentPriority.Smallest:
                        return this.Adjust(rect, (rect.Width > rect.Height) ? AdjustmentPriority.Height : AdjustmentPriority.Width);

                    case AdjustmentPriority.Best:
                        // Best keeps the relatively shorter side, so the result fits inside the
                        // rect; Worst does the reverse and encloses it.
                        return this.Adjust(rect, (((((viewport.Width * h) / (viewport.Height * w)) > 1.0) ? AdjustmentPriority.Width : AdjustmentPriority.Height)));

                    case AdjustmentPriority.Worst:
                        return this.Adjust(rect, (((((viewport.Width * h) / (viewport.Height * w)) > 1.0) ? AdjustmentPriority.Height : AdjustmentPriority.Width)));

                    case AdjustmentPriority.Width:
                        h = (w * viewport.Height) / viewport.Width;
                        rect.Height = h;
                        break;

                    case AdjustmentPriority.Height:
                        w = (h * viewport.Width) / viewport.Height;
                        break;
                }

                // Rebuilds the rect from the computed size around the original center.
                rect = new Rect(center_X - 0.5 * w, center_Y - 0.5 * h, w, h);
            }

            return this.FitRectInZoom(rect);
        }

        /// <summary>
        /// The zoom a rect implies is viewport width / rect width; if clamping changes it, both
        /// sides are scaled by old/new about the center. Viewport 400 with rect width 800 implies
        /// 0.5, a minimum of 1 gives factor 0.5, and the rect becomes 400 wide with the same
        /// center.
        /// </summary>
        private Rect FitRectInZoom(Rect rect)
        {
            var viewport = this.ViewportRect;
            double viewportScale = viewport.Width / rect.Width;
            var clampedViewportScale = this.ClampZoomLevel(viewportScale);

            // An unclamped zoom returns the rect untouched.
            if (viewportScale == clampedViewportScale)
            {
                return rect;
            }

            double oldScale = viewportScale;
            double newScale = clampedViewportScale;
            var scale = oldScale / newScale;
            var center = new Point(rect.X + rect.Width / 2, rect.Y + rect.Height / 2);

            double left = scale * (rect.Left - center.X) + center.X;
            double bottom = scale * (rect.Bottom - center.Y) + center.Y;
            double right = scale * (rect.Right - center.X) + center.X;
            double top = scale * (rect.Top - center.Y) + center.Y;

            rect = new Rect(left, top, right - left, bottom - top);

            return rect;
        }

        #endregion //Content Sizing

        #region Private Properties

        /// <summary>
        /// Last pointer position during a mouse pan, in control coordinates; _isPanning is true
        /// between left-button press and release.
        /// </summary>
        private Point _draggingPoint;
        private bool _isPanning;

        #endregion Private Properties
    }
}
