/*
 * Builds and manages the WPF visual tree of a bullet graph and shows its hover tooltips. The
 * constructor creates a drawing canvas whose child order fixes the layering, plus separate
 * containers for scale labels and tick marks, ranges and titles; OnTemplateProvided later attaches
 * these to the template's root canvas. The caller owns each label, title, tick and range element
 * through Create, Activate, Deactivate and Destroy methods and places them with the Position
 * methods. Tooltips go through a delay timer (ShowTooltip, then UpdateTooltip), which opens a
 * popup and starts a hide timer. ExportViewShapes snapshots every path and label into visual data,
 * using the range order stored by SetRangeRenderOrder.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Effects;
using System.Windows.Shapes;
using System.Windows.Threading;

using Reveal = Infragistics.Reveal;

using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Gauges.VisualData;

namespace Infragistics.Reveal.Controls.Gauges
{
    /// <summary>
    /// Holds no layout logic of its own: the graph computes geometry and drives these elements
    /// through the methods below.
    /// </summary>
    public class XamBulletGraphView
    {
        #region Members
        /// <summary>
        /// Never assigned in the shown code; the graph is reached through BulletGraph instead.
        /// </summary>
        XamBulletGraph _graph;
        /// <summary>
        /// The shared paths are created once per view and reused for every layout pass, so callers
        /// change their data and styling rather than replacing them.
        /// </summary>
        Path _valuePath = new Path();
        Path _highlightValuePath = new Path();
        Path _targetValuePath = new Path();
        Path _scalePath = new Path();
        Path _backingPath = new Path();
        Path _overlayPath = new Path();
        Path _underlayPath = new Path();
        /// <summary>
        /// Drawn first inside DrawingCanvas (see PrepareLayout), so it sits beneath the ranges and
        /// every other element.
        /// </summary>
        Path _scaleBackgroundPath = new Path();

        #region UI resources to render bullet graph
        /// <summary>
        /// Holds only range paths, so their relative Z-order can be set without affecting tick
        /// marks or labels.
        /// </summary>
        private Canvas   RangeCanvas   { get; set; }
        /// <summary>
        /// Holds scale labels and tick-mark paths; ExportViewShapes reads both kinds back from
        /// here.
        /// </summary>
        private Canvas   PathCanvas   { get; set; }
        /// <summary>
        /// Positioned as a whole by PositionDrawingCanvas, so PointToClient positions are measured
        /// against its offset origin.
        /// </summary>
        internal Canvas   DrawingCanvas { get; set; }
        #endregion UI resources to render bullet graph

        #endregion Members

        /// <summary>
        /// The canvases must exist before PrepareLayout adds them as children. BulletGraph is
        /// assigned last, and OnInit and the tooltip code depend on it.
        /// </summary>
        public XamBulletGraphView(XamBulletGraph bulletGraph)
        {
            //create our custom visual tree
            this.DrawingCanvas = new Canvas();
            // Two auto-height rows, each sized to its content, for the title text blocks created
            // by TitleCreate.
            this.TitlesPanel = new Grid();
            this.TitlesPanel.RowDefinitions.Add(new RowDefinition() { Height = GridLength.Auto });
            this.TitlesPanel.RowDefinitions.Add(new RowDefinition() { Height = GridLength.Auto });
            this.PathCanvas = new Canvas();
            this.RangeCanvas = new Canvas();
            // Everything except the backing path and TitlesPanel is wired here; those two are
            // attached directly to the template root in OnTemplateProvided.
            this.PrepareLayout();

            //setup tooltip layout
            this.ToolTipPopup = new Popup()
            {
                DataContext = new LinearGraphTooltipDataContext(),
                Child = new ContentControl() { IsHitTestVisible = false }
            };

            // Every tooltip method and GetLabelSize read from this graph, so the view is unusable
            // without it.
            this.BulletGraph = bulletGraph;
        }

        /// <summary>
        /// Intentionally empty lifecycle hooks; attaching does not require rebuilding the visual
        /// tree.
        /// </summary>
        public void OnAttachedToUI() { }
        public void OnDetachedFromUI() { }

        #region Private/Internal members
        #region Visual Elements
        #region Layout-Elements
        /// <summary>
        /// Falls back to RootCanvas when the template has no element named "Root".
        /// </summary>
        internal UIElement LayoutRoot { get; set; }

        internal Canvas RootCanvas { get; set; }
        internal Grid TitlesPanel { get; set; }
        #endregion
        #endregion
        #endregion

        #region Private/Internal Members

        #region Properties
        #region Style tracking
        /// <summary>
        /// is called from the optimized binding to pass attribute change information to "view"
        /// </summary>
        /// <param name="propertyName"></param>
        /// <param name="oldValue"></param>
        /// <param name="newValue"></param>
        internal void OnBrushChanged(string propertyName, object oldValue, object newValue)
        {
        }

        /// <summary>
        /// The brush-change notifications have empty bodies: brushes are applied when the graph
        /// redraws, not pushed through this view.
        /// </summary>
        internal void OnRangeBrushesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }
        internal void OnRangeOutlinesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }
        internal void OnActualValueBrushesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }
        internal void OnActualValueOutlinesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }
        #endregion
        #endregion Properties
        #endregion Private/Internal members

        #region Controls
        #region Base Class Overrides
        #region Base Class Overrides

        /// <summary>
        /// layout the control children for a label
        /// </summary>
        /// <param name="tb">TextBlock object</param>
        public void LabelActivate(TextBlock tb)
        {
            // The Activate and Deactivate pairs only toggle Visibility and keep the element in its
            // container, so a collapsed element can be reused later without being recreated.
            tb.Visibility = System.Windows.Visibility.Visible;
        }

        /// <summary>
        /// deactivate the control children for a label
        /// </summary>
        /// <param name="tb">TextBlock object</param>
        public void LabelDeactivate(TextBlock tb)
        {
            // Collapsed rather than Hidden, so the label takes no layout space while inactive.
            tb.Visibility = System.Windows.Visibility.Collapsed;
        }

        /// <summary>
        /// Destroy the control children for a label
        /// </summary>
        /// <param name="tb">TextBlock object</param>
        public void LabelDestroy(TextBlock tb)
        {
            // Destroy is the only step that detaches the element; after this, the caller must not
            // reuse the text block.
            this.PathCanvas.Children.Remove(tb);
        }

        /// <summary>
        /// Create a custom control for the label shapes
        /// </summary>
        public TextBlock LabelCreate()
        {
            // The new label is added to PathCanvas at once, so it is drawn, and later exported,
            // even before it is positioned or activated.
            TextBlock tb = new TextBlock();
            this.PathCanvas.Children.Add(tb);

            return tb;
        }

        /// <summary>
        /// layout the control children for a title
        /// </summary>
        /// <param name="tb">TextBlock object</param>
        public void TitleActivate(TextBlock tb)
        {
            tb.Visibility = System.Windows.Visibility.Visible;
        }

        /// <summary>
        /// deactivate the control children for a title
        /// </summary>
        /// <param name="tb">TextBlock object</param>
        public void TitleDeactivate(TextBlock tb)
        {
            tb.Visibility = System.Windows.Visibility.Collapsed;
        }

        /// <summary>
        /// Destroy the control children for a title
        /// </summary>
        /// <param name="tb">TextBlock object</param>
        public void TitleDestroy(TextBlock tb)
        {
            // Titles live in TitlesPanel, not PathCanvas, so they must be destroyed through this
            // method rather than LabelDestroy.
            this.TitlesPanel.Children.Remove(tb);
        }

        /// <summary>
        /// Create a custom control for the title shapes
        /// </summary>
        public TextBlock TitleCreate()
        {
            TextBlock tb = new TextBlock();
            // Added as a Grid child, so the title's row is whatever the caller sets; without that,
            // it defaults to row 0.
            this.TitlesPanel.Children.Add(tb);

            return tb;
        }

        /// <summary>
        /// layout the control children for a tick mark
        /// </summary>
        /// <param name="p">Path object</param>
        public void PathActivate(Path p)
        {
            p.Visibility = System.Windows.Visibility.Visible;
        }

        /// <summary>
        /// deactivate the control children for a tick mark
        /// </summary>
        /// <param name="p">Path object</param>
        public void PathDeactivate(Path p)
        {
            p.Visibility = System.Windows.Visibility.Collapsed;
        }

        /// <summary>
        /// Destroy the control children for a tick mark
        /// </summary>
        /// <param name="p">Path object</param>
        public void PathDestroy(Path p)
        {
            // Tick-mark paths share PathCanvas with labels; removing one does not affect the
            // others.
            this.PathCanvas.Children.Remove(p);
        }

        /// <summary>
        /// Create a custom control for the tick mark shapes
        /// </summary>
        public Path PathCreate()
        {
            Path p = new Path();
            // Each tick-mark path is appended after existing children, so later paths draw over
            // earlier ones unless a Z-index is set.
            this.PathCanvas.Children.Add(p);

            return p;
        }

        /// <summary>
        /// layout the control children for a range path
        /// </summary>
        /// <param name="p">Path object</param>
        public void RangePathActivate(Path p)
        {
            p.Visibility = System.Windows.Visibility.Visible;
        }

        /// <summary>
        /// deactivate the control children for a range path
        /// </summary>
        /// <param name="p">Path object</param>
        public void RangePathDeactivate(Path p)
        {
            p.Visibility = System.Windows.Visibility.Collapsed;
        }

        /// <summary>
        /// Destroy the control children for a range path
        /// </summary>
        /// <param name="p">Path object</param>
        public void RangePathDestroy(Path p)
        {
            // Range paths live in RangeCanvas, so only RangePathDestroy can remove them.
            this.RangeCanvas.Children.Remove(p);
        }

        /// <summary>
        /// Create a custom control for the range path
        /// </summary>
        public Path RangePathCreate()
        {
            Path p = new Path();
            // Newly created range paths have no Z-index until SetRangeRenderOrder is called.
            this.RangeCanvas.Children.Add(p);

            return p;
        }
        #endregion Base Class Overrides

        /// <summary>
        /// Child order is the drawing order from bottom to top: scale background, ranges, underlay,
        /// tick marks and labels, value, highlight value, target value, overlay. Changing the order
        /// changes which shapes cover others.
        /// </summary>
        private void PrepareLayout()
        {
            this.DrawingCanvas.Children.Add(this._scaleBackgroundPath);
            this.DrawingCanvas.Children.Add(this.RangeCanvas);
            this.DrawingCanvas.Children.Add(this._underlayPath);
            this.DrawingCanvas.Children.Add(this.PathCanvas);
            this.DrawingCanvas.Children.Add(this._valuePath);
            this.DrawingCanvas.Children.Add(this._highlightValuePath);
            this.DrawingCanvas.Children.Add(this._targetValuePath);
            this.DrawingCanvas.Children.Add(this._overlayPath);
        }

        /// <summary>
        /// Detaches every element from the previous template's canvas. A WPF element can have only
        /// one visual parent, so adding them to a new canvas while they are still in the old one
        /// would throw.
        /// </summary>
        private void ClearRootChildren()
        {
            this.LayoutRoot = null;

            if (this.RootCanvas != null)
            {
                this.RootCanvas.Children.Clear();
                this.RootCanvas = null;
            }
        }
        public virtual void OnTemplateProvided(Func<string, DependencyObject> getTemplateChild)
        {
            // Clearing first makes it safe to call this again when the control template is
            // reapplied.
            this.ClearRootChildren();

            // Both lookups may return null if the template lacks the named parts. In that case no
            // elements are attached and Ready stays false.
            this.RootCanvas = getTemplateChild("RootCanvas") as Canvas;
            this.LayoutRoot = getTemplateChild("Root") as UIElement;

            if (this.LayoutRoot == null)
            {
                this.LayoutRoot = this.RootCanvas;
            }

            if (this.RootCanvas != null)
            {
                // The backing path is added before DrawingCanvas and TitlesPanel, so it lies
                // beneath the whole graph.
                this.RootCanvas.Children.Add(this._backingPath);
                this.RootCanvas.Children.Add(this.DrawingCanvas);
                this.RootCanvas.Children.Add(this.TitlesPanel);
            }
        }
        #endregion Base Class Overrides
        #endregion Controls

        #region IXamLinearGraphView Members
        #region Element Rendering
        /// <summary>
        /// The Graph
        /// </summary>
        protected XamBulletGraph BulletGraph { get; set; }
        #endregion Element Rendering
        #region Tooltip
        /// <summary>
        /// The popup object used to display tooltips over the items.
        /// </summary>
        private Popup ToolTipPopup { get; set; }

        /// <summary>
        /// the data context of the last tooltip.  Null if a tooltip isn't visible
        /// </summary>
        protected LinearGraphTooltipDataContext ToolTipContext { get; set; }

        /// <summary>
        /// Set when a tooltip is being actively displayed but not yet hidden
        /// </summary>
        protected bool ToolTipVisible { get; set; }

        /// <summary>
        /// True if a tooltip show action is pending
        /// </summary>
        protected bool ToolTipShowPending { get; set; }

        /// <summary>
        /// Tooltip state kept between calls: the hovered type and point, the current show delay in
        /// milliseconds, and the two timers with their handlers, which are stored so they can be
        /// unsubscribed.
        /// </summary>
        string _tooltipType;
        Point _tooltipPoint;
        /// <summary>
        /// Set to the full ShowToolTipTimeout by OnInit and HideTooltip, and halved by ResetTooltip
        /// when a visible tooltip is replaced.
        /// </summary>
        int _showTooltipTimeout;
        EventHandler _showTooltipCallback;
        EventHandler _hideTooltipCallback;
        DispatcherTimer _showTooltipTimer;
        DispatcherTimer _hideTooltipTimer;
        // the index of the original data item for the current tooltip.
        int _tooltipIndex = -1;
        // the index of the item we will show the tooltip for.
        int _itemIndex = -1;

       
        /// <summary>
        /// Delays showing until the mouse has rested. Each call cancels any pending or visible
        /// tooltip through ResetTooltip and starts a new timer, so rapid calls while the mouse
        /// moves postpone the popup. The data argument must be a MouseEventArgs, because
        /// UpdateTooltip casts it to that type.
        /// </summary>
        internal void ShowTooltip(Point p, object data, int index, string type)
        {
            // Captured by the timer closure, so the values in effect when the timer fires are
            // those from this call.
            object[] state = new object[] { p, data, index, type };

            this.ResetTooltip();

            // start a timer that will suspend showing tooltips
            // while the mouse is moving (to reduce unnecessary performance overhead)
            _showTooltipTimer = new DispatcherTimer();
            // Fires once: the handler stops its own timer before showing the tooltip.
            _showTooltipCallback = (s, args) =>
            {
                _showTooltipTimer.Stop();
                this.UpdateTooltip(state);
            };
            _showTooltipTimer.Tick += _showTooltipCallback;
            // Uses the current delay, for example 250 ms right after a visible tooltip was
            // replaced when ShowToolTipTimeout is 500.
            _showTooltipTimer.Interval = TimeSpan.FromMilliseconds(_showTooltipTimeout);
            _showTooltipTimer.Start();
            this.ToolTipShowPending = true;
        }

        /// <summary>
        /// Cancels a pending show and closes a visible popup, then restores the full show delay so
        /// the next tooltip waits the normal time.
        /// </summary>
        internal void HideTooltip()
        {
            if (this.ToolTipShowPending && _showTooltipTimer != null)
            {
                _showTooltipTimer.Stop();
                _showTooltipTimer.Tick -= _showTooltipCallback;
                _showTooltipCallback = null;
                _showTooltipTimer = null;
            }

            if (this.ToolTipVisible)
            {
                // ToolTipVisible is only set by UpdateTooltip, which also creates
                // _hideTooltipTimer, so the timer exists whenever this branch runs.
                _hideTooltipTimer.Stop();
                _hideTooltipTimer.Tick -= _hideTooltipCallback;
                _hideTooltipCallback = null;

                _hideTooltipTimer = null;
                _tooltipType = null;
                _itemIndex = -1;
                this.ToolTipContext = null;
                this.ToolTipPopup.IsOpen = false;

                this.ToolTipVisible = false;
            }

            // Runs whether or not anything was cleared, so a later ShowTooltip always starts from
            // the configured delay.
            _showTooltipTimeout = this.BulletGraph.ShowToolTipTimeout;
        }

        /// <summary>
        /// Like HideTooltip, but when a tooltip was visible the next one appears after half the
        /// delay. For example, with ShowToolTipTimeout 500, moving from one item to another shows
        /// the new tooltip after 250 ms.
        /// </summary>
        private void ResetTooltip()
        {
            if (this.ToolTipShowPending && _showTooltipTimer != null)
            {
                _showTooltipTimer.Stop();
                _showTooltipTimer.Tick -= _showTooltipCallback;
                _showTooltipTimer = null;
            }

            if (this.ToolTipVisible)
            {
                _hideTooltipTimer.Stop();
                _hideTooltipTimer.Tick -= _hideTooltipCallback;
                _hideTooltipCallback = null;

                _hideTooltipTimer = null;
                _tooltipType = null;
                _itemIndex = -1;
                this.ToolTipContext = null;
                this.ToolTipPopup.IsOpen = false;

                this.ToolTipVisible = false;

                // Integer division: a timeout of 5 becomes 2.
                _showTooltipTimeout = this.BulletGraph.ShowToolTipTimeout / 2;
            }
        }

        // when the show timer expires, attempt to show the tooltip
        private void UpdateTooltip(object state)
        {
            // Unpacks the array built by ShowTooltip in the order point, data, index, type.
            object[] stateArray = (object[])state;
            _tooltipPoint = (Point)stateArray[0];
            object eventArgs = stateArray[1];
            // _tooltipIndex records the index for GetToolTipInfo, while _itemIndex tracks the item
            // whose content is currently shown.
            int index = _tooltipIndex = (int)stateArray[2];
            string type = _tooltipType = (string)stateArray[3];

            bool tooltipIndexChanged = false;
            // when we focus on the selected tooltip, update the index tracked
            if (type != _tooltipType || _itemIndex != index)
            {
                _tooltipType = type;
                _itemIndex = index;
                tooltipIndexChanged = true;
            }

            // Throws InvalidCastException if ShowTooltip received anything other than
            // MouseEventArgs.
            var mouseEventArgs = (MouseEventArgs)eventArgs;
            UIElement relativeElement = mouseEventArgs.Source as UIElement;

            //Set the Custom Placement starting position.  Relative to this render target
            this.ToolTipPopup.PlacementTarget = mouseEventArgs.Source as UIElement;

            //Specify the placement type
            this.ToolTipPopup.Placement = System.Windows.Controls.Primitives.PlacementMode.Custom;

            //Specify our custom placement callback that the Popup will use to find out where the popup should be positioned.
            this.ToolTipPopup.CustomPopupPlacementCallback += this.placePopup;

            this.ToolTipPopup.AllowsTransparency = true;

            // A closed popup always counts as a change, so its content is rebuilt when it reopens.
            bool contextChanged = !this.ToolTipPopup.IsOpen;

            var toolTipObject = this.ResolveTooltip(type);
            // A fresh context is built on every call even when the content is not rebuilt;
            // GetToolTipInfo returns it.
            this.ToolTipContext = this.ResolveTooltipContext(type, index);

            ContentControl toolTipControl = (ContentControl)this.ToolTipPopup.Child;

            // Unknown types produce a null template and a context whose Item is null, so nothing
            // opens.
            bool open = toolTipObject != null && this.ToolTipContext.Item != null;
            // Content is rebuilt when there is something to show and the popup opens or the hovered
            // item or type has changed. Otherwise only the position below is updated.
            if ((contextChanged || tooltipIndexChanged) && open)
            {
                this.ToolTipPopup.DataContext = this.ToolTipContext;
                // Content is set before UpdateLayout and opening, so the popup lays out the new
                // content, not the previous tooltip's.
                this.UpdateToolTipContent(toolTipControl, this.ToolTipContext, type);

                this.ToolTipPopup.UpdateLayout();

                this.ToolTipPopup.IsOpen = true;

                // Measuring with unlimited space fills DesiredSize, which the edge checks below
                // use.
                this.EnsureTooltipMeasured(toolTipControl);
            }

            Point mousePoint = mouseEventArgs.GetPosition(relativeElement);

            // The tooltip is offset 15 pixels right of and below the cursor. For example, a cursor
            // at (100, 5) gives x = 115 and y = 20.
            double x = mousePoint.X + 15;
            double y = mousePoint.Y + 15;

            double adjustX, adjustY;
            try
            {
                Application application = Application.Current;
                // Uses the window that contains the source element, or the application's main
                // window if there is none. A missing Application or window throws, and the catch
                // below falls back to offsets without clamping.
                Window window = Window.GetWindow(mouseEventArgs.Source as DependencyObject) ?? application.MainWindow;
                Size windowSize = window.RenderSize;

                // Near the top-right corner, where the tooltip is taller than the cursor's Y and
                // would reach past the right edge, it moves only 10 pixels down instead of 15. For
                // example, with the cursor at (100, 5), a 320 by 40 tooltip and a 400-wide window,
                // y becomes 15.
                if (mousePoint.Y < toolTipControl.DesiredSize.Height)
                {
                    if (mousePoint.X > windowSize.Width - toolTipControl.DesiredSize.Width)
                    {
                        y = mousePoint.Y + 10;
                    }
                }

                // This is how far the tooltip would pass the right edge. In the example, max(0,
                // 115 + 320 - 400) = 35, so HorizontalOffset becomes 80 and the tooltip ends flush
                // with the window.
                adjustX = Math.Max(0, x + toolTipControl.DesiredSize.Width - windowSize.Width);
                // Only clamps negative values to 0; the bottom edge is not checked.
                adjustY = Math.Max(0, y);
            }
            catch
            {
                adjustX = 0;
                adjustY = y;
            }

            this.ToolTipPopup.HorizontalOffset = x - adjustX;
            this.ToolTipPopup.VerticalOffset = adjustY;

            // Marking the tooltip visible tells ResetTooltip and HideTooltip that a hide timer
            // exists to stop.
            this.ToolTipVisible = true;

            _hideTooltipCallback = (s, args) =>
            {
                _hideTooltipTimer.Stop();
                this.HideTooltip();
            };
            _hideTooltipTimer = new System.Windows.Threading.DispatcherTimer();
            // A visible tooltip closes by itself after ten times the show delay, for example 5000
            // ms when ShowToolTipTimeout is 500.
            _hideTooltipTimer.Interval = TimeSpan.FromMilliseconds(this.BulletGraph.ShowToolTipTimeout * 10);
            _hideTooltipTimer.Tick += _hideTooltipCallback;
            _hideTooltipTimer.Start();
        }

        /// <summary>
        /// Custom placement callback: one candidate placed at the target's origin on the horizontal
        /// axis, so HorizontalOffset and VerticalOffset alone decide where the tooltip goes
        /// relative to the source element.
        /// </summary>
        private System.Windows.Controls.Primitives.CustomPopupPlacement[] placePopup(System.Windows.Size popupSize, System.Windows.Size targetSize, System.Windows.Point p)
        {
            return new System.Windows.Controls.Primitives.CustomPopupPlacement[] {
                    new System.Windows.Controls.Primitives.CustomPopupPlacement(
                                        new System.Windows.Point(0, 0),
                                        System.Windows.Controls.Primitives.PopupPrimaryAxis.Horizontal)};
        }

        /// <summary>
        /// Infinite constraints let the content take its natural size; the popup's actual size is
        /// not changed.
        /// </summary>
        private void EnsureTooltipMeasured(ContentControl toolTipControl)
        {

            // Create constraint sizes for measuring the tool tip.
            Size constraint = new Size(Double.PositiveInfinity, Double.PositiveInfinity);

            // Measure the tool tip.
            toolTipControl.Measure(constraint);

        }

        /// <summary>
        /// Returns coordinates in DrawingCanvas space, which differs from the control's space by
        /// the offset set in PositionDrawingCanvas.
        /// </summary>
        internal Point PointToClient(MouseEventArgs args)
        {
            return args.GetPosition(this.DrawingCanvas);
        }
       
        // Update tooltip template custom bindings
        private void UpdateToolTipContent(ContentControl toolTipControl, LinearGraphTooltipDataContext dc, string tooltipType)
        {
            // The tooltip setting may be an element, a DataTemplate or a format string. Any other
            // kind leaves the existing content unchanged.
            object templateObject = this.ResolveTooltip(tooltipType);

            if (templateObject is UIElement || templateObject is DataTemplate)
            {
                // A DataTemplate never equals the loaded content, so template-based tooltips are
                // reloaded on every rebuild, while a fixed UIElement is assigned only once.
                if (toolTipControl.Content != templateObject)
                {
                    // create a new element for each use of the template
                    DataTemplate template = templateObject as DataTemplate;
                    if (template != null)
                    {
                        // LoadContent creates a new element tree, so one template can serve
                        // repeated tooltips without sharing a parent.
                        templateObject = template.LoadContent();
                    }
                    // A DataTemplate whose root is not a UIElement leaves Content null.
                    toolTipControl.Content = templateObject as UIElement;
                }
            }
            else if (templateObject is string)
            {
                // Formatters exist only after OnInit; before that, string tooltips show nothing.
                var formatter = this.ResolveTooltipFormatter(tooltipType);
                if (formatter != null && dc.Item != null)
                {
                    // The shared formatter is reconfigured with this type's format string before
                    // each use.
                    formatter.FormatString = (string)templateObject;
                    toolTipControl.Content = formatter.Format(dc);
                }
            }
        }

        /// <summary>
        /// The accepted type keys are "range", "value" and "targetvalue"; any other string,
        /// including null, yields null.
        /// </summary>
        private object ResolveTooltip(string tooltipType)
        {
            switch (tooltipType)
            {
                case "range": return this.BulletGraph.RangeToolTip;
                case "value": return this.BulletGraph.ValueToolTip;
                case "targetvalue": return this.BulletGraph.TargetValueToolTip;
            }

            return null;
        }

        private Infragistics.Reveal.StringFormatter ResolveTooltipFormatter(string tooltipType)
        {
            switch (tooltipType)
            {
                case "range": return this.BulletGraph.RangeToolTipFormatter;
                case "value": return this.BulletGraph.ValueToolTipFormatter;
                case "targetvalue": return this.BulletGraph.TargetValueToolTipFormatter;
            }

            return null;
        }

        // create approriate tooltip data context depending on the item the mouse is over
        private LinearGraphTooltipDataContext ResolveTooltipContext(string tooltipType, int index)
        {
            // Built fresh on each hover, so values changed on the graph since the last hover are
            // picked up.
            LinearGraphTooltipDataContext dc = new LinearGraphTooltipDataContext();
            switch (tooltipType)
            {
                case "range":
                    // The index must be valid for Ranges, or the indexer throws.
                    var range = this.BulletGraph.Ranges[index];
                    dc.Item = range;
                    dc.ItemName = range.Caption;
                    // For example, a range captioned "Low" from 0 to 30 is labeled "Low: 0-30".
                    dc.Label = range.Caption + ": " + range.StartValue.ToString() + "-" + range.EndValue.ToString();
                    dc.Outline = range.Outline;
                    dc.Thickness = range.StrokeThickness;
                    // A range without its own brush gets the graph's brush for its index from
                    // RangeBrushes, which matches the range's default coloring.
                    dc.Brush = range.Brush ?? this.BulletGraph.GetBrushByIndex(index, this.BulletGraph.RangeBrushes);
                    break;

                case "value":
                    dc.Item = this.BulletGraph.Value;
                    dc.ItemName = this.BulletGraph.ValueName;
                    // With no name, only the value is shown; for example, a value of 72 named
                    // "Revenue" gives "Revenue: 72", and without a name it gives "72".
                    dc.Label = this.BulletGraph.ValueName != null ? $"{this.BulletGraph.ValueName}: {this.BulletGraph.Value}"
                                                                  : this.BulletGraph.Value.ToString();
                    dc.Brush = this.BulletGraph.ValueBrush;
                    dc.Outline = this.BulletGraph.ValueOutline;
                    dc.Thickness = this.BulletGraph.ValueStrokeThickness;
                    break;

                case "targetvalue":
                    dc.Item = this.BulletGraph.TargetValue;
                    dc.ItemName = this.BulletGraph.TargetValueName;
                    dc.Label = this.BulletGraph.TargetValueName != null ? $"{this.BulletGraph.TargetValueName}: {this.BulletGraph.TargetValue}"
                                                                        : this.BulletGraph.TargetValue.ToString();
                    dc.Brush = this.BulletGraph.TargetValueBrush;
                    dc.Outline = this.BulletGraph.TargetValueOutline;
                    dc.Thickness = this.BulletGraph.TargetValueStrokeThickness;
                    break;

            }
            // Unknown types return a context with no Item, which UpdateTooltip treats as nothing
            // to show.
            return dc;
        }

        #endregion Tooltip
        #region View
        /// <summary>
        /// True only once a template has supplied a RootCanvas, that is, when the elements are
        /// actually in the control's tree.
        /// </summary>
        public bool Ready()
        {
            return this.RootCanvas != null;
        }
        // get the value Path
        public Path GetValuePath()
        {
            return this._valuePath;
        }
        // get the highlight value Path
        public Path GetHighlightValuePath()
        {
            return this._highlightValuePath;
        }
        // get the target value Path
        public Path GetTargetValuePath()
        {
            return this._targetValuePath;
        }
        // get the scale Path
        public Path GetScalePath()
        {
            return this._scalePath;
        }
        // get the scale background Path
        public Path GetScaleBackgroundPath()
        {
            return this._scaleBackgroundPath;
        }
        // returns the size needed to layout the given label
        public System.Windows.Size GetLabelSize(TextBlock tb, Size availableSize = new Size())
        {
            // The default Size() of 0 by 0 means unconstrained, so callers can omit the argument,
            // as ExportViewShapes does.
            if (availableSize.Width == 0 && availableSize.Height == 0)
            {
                availableSize = new Size(double.PositiveInfinity, double.PositiveInfinity);
            }

            // Duplicate the text block style to get the correct size estimation
            TextBlock p = new TextBlock() { Text = tb.Text, Style = tb.Style };

            // Without a style, the copy would use default fonts, so the graph's font settings are
            // applied to match how the label is rendered.
            if (p.Style == null)
            {
                p.FontFamily = this.BulletGraph.FontFamily;
                p.FontSize = this.BulletGraph.FontSize;
                p.FontStretch = this.BulletGraph.FontStretch;
                p.FontStyle = this.BulletGraph.FontStyle;
                p.FontWeight = this.BulletGraph.FontWeight;
            }

            // A standalone Grid is the layout parent, so Measure computes the text size in
            // isolation from the canvas.
            Grid grid = new Grid() { Children = { p } };

            // let the size be calculated based on layout engine, given the available size
            grid.Measure(availableSize);
            return grid.DesiredSize;
        }
        #endregion View
        #endregion IXamLinearGraphView Members
        #region IXamRenderer Members
        /// <summary>
        /// Must run before tooltips or string formatting are used: it creates the three formatters
        /// and sets the first show delay.
        /// </summary>
        public void OnInit()
        {
            this.BulletGraph.RangeToolTipFormatter = new StringFormatter();
            this.BulletGraph.ValueToolTipFormatter = new StringFormatter();
            this.BulletGraph.TargetValueToolTipFormatter = new StringFormatter();

            _showTooltipTimeout = this.BulletGraph.ShowToolTipTimeout;
            _showTooltipTimer = null;
            _hideTooltipTimer = null;
        }
        public void ScheduleArrange()
        {
            // Invalidating the graph's measure starts a new layout pass, in which positions are
            // recomputed.
            this.BulletGraph.InvalidateMeasure();
        }

        internal void PositionLabel(TextBlock tb, double x, double y)
        {
            // Coordinates are relative to the label's parent canvas, PathCanvas, which moves with
            // DrawingCanvas.
            Canvas.SetLeft(tb, x);
            Canvas.SetTop(tb, y);
        }

        internal void PositionDrawingCanvas(double x, double y)
        {
            Canvas.SetLeft(this.DrawingCanvas, x);
            Canvas.SetTop(this.DrawingCanvas, y);
        }

        internal void PositionTitlesCanvas(double x, double y)
        {
            // TitlesPanel sits directly in RootCanvas, so these coordinates are in the root
            // canvas's space, not the drawing canvas's.
            Canvas.SetLeft(this.TitlesPanel, x);
            Canvas.SetTop(this.TitlesPanel, y);
        }

        public void ArrangeComplete()
        {
        }
        #endregion
        #region IXamRenderer2 Members

        // correct Z-ordering of ranges in a performant manner
        public void SetRangeRenderOrder(List<System.Windows.Shapes.Path> ranges)
        {
            // Keeps the list for ExportViewShapes, which must run only after this has been called,
            // since it iterates the stored list.
            _rangesInOrder = ranges;

            for (int i = 0; i < ranges.Count; i++)
            {
                // The Z-index equals the list position, so the last range draws on top. Only the
                // paths in the list are renumbered.
                Panel.SetZIndex(ranges[i], i);
            }
        }
        public System.Windows.Shapes.Path GetBackingPath()
        {
            return _backingPath;
        }

        public System.Windows.Shapes.Path GetUnderlayPath()
        {
            return _underlayPath;
        }

        public System.Windows.Shapes.Path GetOverlayPath()
        {
            return _overlayPath;
        }
        #endregion IXamRenderer2 Members

        internal void SetTextBrush(TextBlock tb, Brush b)
        {
            // A null brush clears the local value, so the text falls back to its style or
            // inherited foreground instead of becoming invisible.
            if (b != null) 
            { 
                tb.Foreground = b; 
            } 
            else 
            { 
                tb.ClearValue(TextBlock.ForegroundProperty); 
            }
        }

        protected internal virtual void ExportViewShapes(BulletGraphVisualData bulletGraphVisualData)
        {

            // Each shared path is exported under a fixed name, which identifies it in the visual
            // data.
            bulletGraphVisualData.ScalePath = new PathVisualData("Scale", this._scalePath);
            bulletGraphVisualData.TargetValuePath = new PathVisualData("TargetValue", this._targetValuePath);
            bulletGraphVisualData.ValuePath = new PathVisualData("Value", this._valuePath);
            bulletGraphVisualData.HighlightValuePath = new PathVisualData("HighlightValue", this._highlightValuePath);
            bulletGraphVisualData.BackingPath = new PathVisualData("Backing", this._backingPath);
            bulletGraphVisualData.OverlayPath = new PathVisualData("Overlay", this._overlayPath);
            bulletGraphVisualData.UnderlayPath = new PathVisualData("Underlay", this._underlayPath);
            bulletGraphVisualData.ScaleBackgroundPath = new PathVisualData("ScaleBackground", this._scaleBackgroundPath);

            // Every text block in PathCanvas is exported, including collapsed ones, with its
            // canvas position and measured size.
            foreach (TextBlock tb in this.PathCanvas.Children.OfType<TextBlock>())
            {
                var info = FontUtil.GetFontInfo(tb, null);
                var labelVisualData = new LinearGraphScaleLabelVisualData();
                labelVisualData.LabelValue = tb.Text;
                labelVisualData.LabelPosition = new PointData(Canvas.GetLeft(tb), Canvas.GetTop(tb));
                // GetLabelSize is called without a size, so each label is measured without
                // constraints.
                labelVisualData.LabelSize = SizeData.FromSize(this.GetLabelSize(tb));
                labelVisualData.Appearance = AppearanceHelper.FromTextElement(tb, info);

                bulletGraphVisualData.ScaleLabels.Add(labelVisualData);
            }

            // All tick-mark paths are exported, whether visible or not, each under the name
            // "tickmarks".
            foreach (Path path in this.PathCanvas.Children.OfType<Path>())
            {
                var tickmarkVisualData = new LinearGraphScaleTickmarkVisualData();
                tickmarkVisualData.TickPath = new PathVisualData("tickmarks", path);
                bulletGraphVisualData.ScaleTickmarks.Add(tickmarkVisualData);
            }

            // Ranges are exported in render order, and only the visible ones, so deactivated range
            // paths are left out.
            foreach (var path in this._rangesInOrder)
            {
                if (path.Visibility == Visibility.Visible)
                {
                    var rangeVisualData = new LinearGraphRangeVisualData();
                    var rangePathVisualData = new PathVisualData($"range", path);
                    rangeVisualData.RangePath = rangePathVisualData;
                    bulletGraphVisualData.Ranges.Add(rangeVisualData);
                }
            }
        }

        /// <summary>
        /// Null until SetRangeRenderOrder is first called.
        /// </summary>
        private List<Path> _rangesInOrder;

        /// <summary>
        /// Returns null when no tooltip context has been resolved since the last hide; otherwise it
        /// returns a snapshot of the current tooltip's index, point, type and context.
        /// </summary>
        internal ToolTipInfo GetToolTipInfo()
        {
            if (this.ToolTipContext == null)
                return null;

            return new ToolTipInfo
            {
                Index = _tooltipIndex,
                Point = _tooltipPoint,
                Type = _tooltipType,
                DataContext = this.ToolTipContext
            };
        }

        internal void PixelScalingRatioChanged()
        {
            //nothing needed in this view
        }
    }
}
