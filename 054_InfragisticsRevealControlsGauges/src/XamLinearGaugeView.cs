/*
 * Builds and runs the visual tree behind a linear gauge control, and runs its tooltip popup. The
 * constructor sets up a fixed stack of canvases and paths. OnTemplateProvided puts that stack into
 * the template's root canvas. The gauge's layout code then asks for TextBlocks and Paths through
 * Create/Activate/Deactivate/Destroy methods and places them with the Position methods. For
 * tooltips, ShowTooltip starts a delay timer whose tick calls UpdateTooltip, which opens and
 * places a Popup and starts a longer hide timer that ends in HideTooltip. ExportViewShapes reads
 * back the same paths and text blocks to build visual data.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Collections.Generic;
using System.Windows.Threading;
using Infragistics.Reveal.Controls.Gauges.VisualData;
using Infragistics.Reveal;
namespace Infragistics.Reveal.Controls.Gauges
{
    /// <summary>
    /// Every member that reads gauge settings goes through LinearGauge, which the constructor sets
    /// as its last step.
    /// </summary>
    public class XamLinearGaugeView
    {
        #region Tooltip Private Members
        /// <summary>
        /// Identifies which tooltip we will show.
        /// </summary>
        private string _tooltipType = null;
        /// <summary>
        /// Anchor point, item index and tooltip type of the last shown tooltip, set in
        /// UpdateTooltip and reported by GetToolTipInfo.
        /// </summary>
        private Point _tooltipPoint = new Point();
        private int _tooltipIndex = -1;
        /// <summary>
        /// Index of the item whose tooltip is open, or -1 when none is; reset to -1 by HideTooltip
        /// and ResetTooltip.
        /// </summary>
        private int _itemIndex = -1;

        /// <summary>
        /// Delay in milliseconds before a scheduled tooltip appears. It is 0 until OnInit copies
        /// the gauge's timeout. ResetTooltip halves it when a visible tooltip is replaced, and
        /// HideTooltip restores the full value.
        /// </summary>
        private int _showTooltipTimeout = 0;
        
        /// <summary>
        /// The handlers are kept in fields so they can be detached from the timers' Tick events
        /// later.
        /// </summary>
        private EventHandler _showTooltipCallback;
        private EventHandler _hideTooltipCallback;
        /// <summary>
        /// A new timer is created for each show and each visible period; null means no timer is
        /// active.
        /// </summary>
        private DispatcherTimer _showTooltipTimer;
        private DispatcherTimer _hideTooltipTimer;

        #endregion Tooltip Private Members

		public XamLinearGaugeView(XamLinearGauge linearGauge)
            : base()
		{
            // The containers must exist before PrepareLayout, which adds RangeCanvas and
            // PathCanvas into DrawingCanvas.
            this.DrawingCanvas = new Canvas();
            this.TitlesPanel = new Grid();
            // Two auto-height rows for titles; TitleCreate does not set Grid.Row, so choosing a
            // row is left to the caller.
            TitlesPanel.RowDefinitions.Add(new RowDefinition { Height = GridLength.Auto });
            TitlesPanel.RowDefinitions.Add(new RowDefinition { Height = GridLength.Auto });

			this.PathCanvas = new Canvas();

            this.RangeCanvas = new Canvas();

            this.PrepareLayout();

            // The Popup is built once and reused; UpdateTooltip swaps its DataContext and content
            // for each item.
            this.ToolTipPopup = new Popup()
            {
                DataContext = new LinearGraphTooltipDataContext(),

                // do not hit test the Popup because we don't want hovering
                // over the Popup to dismiss it
                Child = new ContentControl() { IsHitTestVisible = false },
            };

            // hook new gauge
			this.LinearGauge = linearGauge;
		}

        /// <summary>
        /// Called on attachment to the UI tree
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// This is an opportunity to perform initialization that is
        /// only required when the control is attached to a UI tree.
        /// This initialization should occur after the template has
        /// been applied and any static resources have been resolved.
        /// </para>
        /// </remarks>
        public void OnAttachedToUI()
        {
        }

        /// <summary>
        /// Called on removal from the UI tree
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// This is an opportunity to perform cleanup that is necessary
        /// to revert any state changes that were performed in 
        /// <see cref="OnAttachedToUI"/>.
        /// </para>
        /// </remarks>
        public void OnDetachedFromUI()
        {
        }

		/// <summary>
		/// The template's "Root" element, or RootCanvas when the template has no such part.
		/// </summary>
		internal UIElement   LayoutRoot { get; set; }

		/// <summary>
		/// Null until a template supplies a canvas named "RootCanvas"; Ready reports on this.
		/// </summary>
		internal Canvas      RootCanvas { get; set; }
        internal Grid TitlesPanel { get; set; }
        /// <summary>
        /// Holds only range paths, whose stacking is set by SetRangeRenderOrder.
        /// </summary>
        private Canvas RangeCanvas { get; set; }
		/// <summary>
		/// Holds scale labels and tick paths; ExportViewShapes treats every Path in it as a
		/// tickmark and every TextBlock as a scale label.
		/// </summary>
		private Canvas      PathCanvas { get; set; }
        internal Canvas DrawingCanvas { get; set; }
        protected XamLinearGauge LinearGauge { get; set; }

        /// <summary>
        /// Showing and hiding only toggle Visibility, so a label stays in its canvas and can be
        /// reused without being added again.
        /// </summary>
        public void LabelActivate(TextBlock tb)
        {
            tb.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// Collapsed rather than Hidden, so the label takes no layout space while inactive.
        /// </summary>
        public void LabelDeactivate(TextBlock tb)
        {
            tb.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Removes the label from PathCanvas; it should be one made by LabelCreate.
        /// </summary>
        public void LabelDestroy(TextBlock tb)
        {
            this.PathCanvas.Children.Remove(tb);
        }

        /// <summary>
        /// The new TextBlock is added to PathCanvas at once and is visible by default;
        /// PositionLabel sets where it sits.
        /// </summary>
        public TextBlock LabelCreate()
        {
            TextBlock labelBlock = new TextBlock();
            this.PathCanvas.Children.Add(labelBlock);

            return labelBlock;
        }

        public void TitleActivate(TextBlock tb)
        {
            tb.Visibility = Visibility.Visible;
        }

        public void TitleDeactivate(TextBlock tb)
        {
            tb.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Removes a title made by TitleCreate from TitlesPanel.
        /// </summary>
        public void TitleDestroy(TextBlock tb)
        {
            this.TitlesPanel.Children.Remove(tb);
        }

        /// <summary>
        /// Adds an empty TextBlock to TitlesPanel; its row and text are set by the caller.
        /// </summary>
        public TextBlock TitleCreate()
        {
            TextBlock labelBlock = new TextBlock();
            this.TitlesPanel.Children.Add(labelBlock);

            return labelBlock;
        }

        public void PathActivate(Path p)
        {
            p.Visibility = Visibility.Visible;
        }

        public void PathDeactivate(Path p)
        {
            p.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Paths from PathCreate live in PathCanvas beside the labels and are exported as
        /// tickmarks.
        /// </summary>
        public void PathDestroy(Path p)
        {
            this.PathCanvas.Children.Remove(p);
        }

        /// <summary>
        /// New paths are added on top of PathCanvas's existing children.
        /// </summary>
        public Path PathCreate()
        {
            Path path = new Path();
            this.PathCanvas.Children.Add(path);

            return path;
        }
        
        public void RangePathActivate(Path p)
        {
            p.Visibility = Visibility.Visible;
        }

        public void RangePathDeactivate(Path p)
        {
            p.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Removes a range path from RangeCanvas; if it is still in the list given to
        /// SetRangeRenderOrder, export still reads it.
        /// </summary>
        public void RangePathDestroy(Path p)
        {
            this.RangeCanvas.Children.Remove(p);
        }

        /// <summary>
        /// Range paths go into RangeCanvas, which sits under the underlay, labels and needles.
        /// </summary>
        public Path RangePathCreate()
        {
            Path path = new Path();
            this.RangeCanvas.Children.Add(path);

            return path;
        }

        #region ProvideLayoutTemplate
        
        /// <summary>
        /// These paths are created once and kept for the view's lifetime; the Get methods hand out
        /// these same instances.
        /// </summary>
        Path _needlePath = new Path();
        Path _highlightNeedlePath = new Path();
        Path _scalePath = new Path();
        Path _backingPath = new Path();
        Path _overlayPath = new Path();
        Path _underlayPath = new Path();
        /// <summary>
        /// Null until SetRangeRenderOrder is called; ExportViewShapes walks this list to export
        /// ranges.
        /// </summary>
        List<Path> _rangesInOrder;

        /// <summary>
        /// The add order is the paint order. The scale path is at the back, then ranges, the
        /// underlay, labels and ticks, the needle, the highlight needle, and the overlay on top.
        /// The backing path is not here; OnTemplateProvided puts it in RootCanvas before
        /// DrawingCanvas so it paints beneath everything.
        /// </summary>
        private void PrepareLayout()
        {
            this.DrawingCanvas.Children.Add(this._scalePath);
            this.DrawingCanvas.Children.Add(this.RangeCanvas);
            this.DrawingCanvas.Children.Add(this._underlayPath);
            this.DrawingCanvas.Children.Add(this.PathCanvas);
            this.DrawingCanvas.Children.Add(this._needlePath);
            this.DrawingCanvas.Children.Add(this._highlightNeedlePath);
            this.DrawingCanvas.Children.Add(this._overlayPath);

            // Round joins give the needle outlines rounded corners instead of mitred spikes.
            _needlePath.StrokeLineJoin = PenLineJoin.Round;
            _highlightNeedlePath.StrokeLineJoin = PenLineJoin.Round;
        }

        private void ClearRootChildren()
        {
            // When we change templates (OnTemplateChanged), if we had already provided default canvases, we'll want to clear them
            // so we don't consider them children of the new templates.
            this.LayoutRoot = null;

            if (null != this.RootCanvas)
            {
                // Clearing detaches the backing path, DrawingCanvas and TitlesPanel. A WPF element
                // can belong to only one panel, so they must leave the old root before
                // OnTemplateProvided adds them to a new one.
                this.RootCanvas.Children.Clear();
                this.RootCanvas = null;
            }
        }


        /// <summary>
        /// Can be called again on each template change; ClearRootChildren first releases the shared
        /// elements from any earlier root.
        /// </summary>
        public virtual void OnTemplateProvided( Func<string, DependencyObject> getTemplateChild )
        {
			this.ClearRootChildren();

			// If no canvas is found, nothing is attached and Ready returns false.
			this.RootCanvas = getTemplateChild("RootCanvas") as Canvas;

			this.LayoutRoot = getTemplateChild("Root") as UIElement;
			if(this.LayoutRoot == null)
				this.LayoutRoot = this.RootCanvas;

			// Initialize the RootCanvas with the real content of the control.
            if (null != this.RootCanvas )
            {
                // Backing is added first so it paints under the drawing canvas and titles.
                this.RootCanvas.Children.Add(_backingPath);
                this.RootCanvas.Children.Add(this.DrawingCanvas);
                this.RootCanvas.Children.Add(this.TitlesPanel);
            }
        }
        #endregion //ProvideLayoutTemplate

        /// <summary>
        /// Its child is a ContentControl that UpdateToolTipContent fills; the constructor disables
        /// hit testing on it.
        /// </summary>
        private Popup ToolTipPopup { get; set; }

        /// <summary>
        /// Gets the associated data context for the active tooltip
        /// </summary>
        protected LinearGraphTooltipDataContext ToolTipContext { get; set; }

        /// <summary>
        /// Gets whether the ToolTip is currently visible.
        /// </summary>
        protected bool ToolTipVisible { get; set; }

        /// <summary>
        /// Gets whether the ToolTip is waiting to be displayed.
        /// </summary>
        protected bool ToolTipShowPending { get; set; }

        /// <summary>
        /// Packs the request into an array that the timer closure carries to UpdateTooltip. For
        /// example, with a gauge timeout of 400, a first hover waits 400 ms. Moving to another item
        /// while a tooltip is open waits 200 ms, because ResetTooltip halved the delay.
        /// </summary>
        internal void ShowTooltip(Point p, object data, int index, string type)
        {
            // UpdateTooltip casts data to MouseEventArgs, so callers must pass the mouse event
            // here.
            object[] tooltipState = new object[] { p, data, index, type };

            // reset any existing tooltip state
            this.ResetTooltip();

            // schedule the tooltip to be displayed
            _showTooltipTimer = new DispatcherTimer();
            _showTooltipCallback = (s, args) =>
            {
                // Stopping inside the tick makes the show run only once per ShowTooltip call.
                _showTooltipTimer.Stop();
                UpdateTooltip(tooltipState);
            };
            _showTooltipTimer.Tick += _showTooltipCallback;
            _showTooltipTimer.Interval = TimeSpan.FromMilliseconds(_showTooltipTimeout);
            _showTooltipTimer.Start();

            this.ToolTipShowPending = true;
        }

        /// <summary>
        /// Cancels a pending show, closes a visible tooltip and clears its identity; runs when the
        /// hide timer fires.
        /// </summary>
        internal void HideTooltip()
        {
            // stop the show timer and reset its state
            if (this.ToolTipShowPending)
            {
                if (_showTooltipTimer != null)
                {
                    _showTooltipTimer.Stop();
                    _showTooltipTimer.Tick -= _showTooltipCallback;
                    _showTooltipCallback = null;
                    _showTooltipTimer = null;
                }

                this.ToolTipShowPending = false;
            }

            // hide the tooltip if we're currently showing it
            if (this.ToolTipVisible)
            {
                // A visible tooltip always has a hide timer, because UpdateTooltip creates one
                // whenever it marks the tooltip visible.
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

            // reset the tooltip timeout in case it was adjusted above
            _showTooltipTimeout = this.LinearGauge.ShowToolTipTimeout;
        }

        /// <summary>
        /// Works like HideTooltip, but when a visible tooltip is closed it sets the next delay to
        /// half the gauge timeout. With integer division, 500 becomes 250 and 301 becomes 150.
        /// </summary>
        private void ResetTooltip()
        {
            // stop the show timer and reset its state
            if (this.ToolTipShowPending)
            {
                if (_showTooltipTimer != null)
                {
                    _showTooltipTimer.Stop();
                    _showTooltipTimer.Tick -= _showTooltipCallback;
                    _showTooltipTimer = null;
                }

                this.ToolTipShowPending = false;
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

                // set a shorter hover timeout if we had to move to a different item
                _showTooltipTimeout = this.LinearGauge.ShowToolTipTimeout / 2;
            }
        }

        /// <summary>
        /// Runs on the show timer's tick. It sets placement, builds the item's data context, fills
        /// and opens the Popup when there is content, positions it near the pointer, and then
        /// starts the hide timer.
        /// </summary>
        private void UpdateTooltip(object state)
        {
            // unpack state
            object[] tooltipState = (object[])state;
            _tooltipPoint = (Point)tooltipState[0];
            object data = tooltipState[1];
            _tooltipIndex = (int)tooltipState[2];
            _tooltipType = (string)tooltipState[3];

            // initialize our dataContext state first
            bool needsOpen = false;

            if (_tooltipType != _tooltipType || _itemIndex != _tooltipIndex)
            {
                _tooltipType = _tooltipType;
                _itemIndex = _tooltipIndex;
                needsOpen = true;
            }

            // Throws if the data passed to ShowTooltip was not MouseEventArgs.
            MouseEventArgs eventArgs = (MouseEventArgs)data;
            var source = eventArgs.Source as UIElement;
            // Custom placement with placePopup anchors the Popup at the target's origin, so the
            // offsets set below control where it appears.
            this.ToolTipPopup.PlacementTarget = eventArgs.Source as UIElement;
            this.ToolTipPopup.Placement = PlacementMode.Custom;
            
            ToolTipPopup.CustomPopupPlacementCallback += placePopup;

            this.ToolTipPopup.AllowsTransparency = true;

            // only set the DataContext when the Popup is closed, otherwise
            // the Popup will resize until the next layout pass
            bool needsDataContext = !ToolTipPopup.IsOpen;

            // obtain the ContentControl we're using to host the tooltip content
            object content = this.ResolveTooltip(_tooltipType);

            // For "range" this indexes the gauge's Ranges, so the index passed to ShowTooltip must
            // be valid there.
            this.ToolTipContext = this.ResolveTooltipContext(_tooltipType, _tooltipIndex);

            ContentControl toolTipControl = (ContentControl)this.ToolTipPopup.Child;

            // Nothing is pushed when the type has no tooltip setting or the context has no item;
            // the Popup then stays as it is.
            bool updateContent = content != null && this.ToolTipContext.Item != null;

            // Content and DataContext are pushed only when there is something to show and the
            // Popup is closed or the item changed. This avoids the resize loop described above.
            if ((needsDataContext || needsOpen) && updateContent)
            {
                this.ToolTipPopup.DataContext = this.ToolTipContext;
                this.UpdateToolTipContent(toolTipControl, this.ToolTipContext, _tooltipType);
                this.ToolTipPopup.UpdateLayout();

                // open the Popup
                this.ToolTipPopup.IsOpen = true;

                // update tooltip Desired size
                this.EnsureTooltipMeasured(toolTipControl);
            }

            // calculate where we want the Popup to be positioned
            var position = eventArgs.GetPosition(source);
            // Places the tooltip 15 pixels right of and below the pointer, measured in the source
            // element's coordinates.
            double left = position.X + 15;
            double top = position.Y + 15;

            double overscanWidth;
            double vertOffset;

            // Any failure while finding the window or its size falls back to no clamping.
            try
            {
                //  Get the window this control lives in so we can use its size as the target bounds
                Window w = Window.GetWindow(eventArgs.Source as DependencyObject) ?? Application.Current.MainWindow;
                Size targetBounds = w.RenderSize;

                // Near the top-right corner the vertical gap shrinks to 10. For example, with an
                // 80x40 tooltip, a 600-wide window and the pointer at (570, 20): 20 < 40 and 570 >
                // 520, so top becomes 30.
                if (position.Y < toolTipControl.DesiredSize.Height)
                {
                    if (position.X > targetBounds.Width - toolTipControl.DesiredSize.Width)
                    {
                        top = position.Y + 10;
                    }
                }

                // Are we going to overrun the right side of the screen?
                overscanWidth = Math.Max(0, left + toolTipControl.DesiredSize.Width - targetBounds.Width);
                // Negative offsets are clamped to 0.
                vertOffset = Math.Max(0, top);
            }
            catch
            {
                overscanWidth = 0.0;
                vertOffset = top;
            }

            // Shifts left by the overrun so the right edge meets the window. With left 585, width
            // 80 and window 600, the overrun is 65 and the offset becomes 520.
            this.ToolTipPopup.HorizontalOffset = left - overscanWidth;
            this.ToolTipPopup.VerticalOffset = vertOffset;

            // Marked visible even when nothing was opened, so a later Hide or Reset runs its close
            // branch and stops the hide timer.
            this.ToolTipVisible = true;
            this.ToolTipShowPending = false;

            _hideTooltipCallback = (s, hideArgs) =>
            {
                _hideTooltipTimer.Stop();
                HideTooltip();
            };

            _hideTooltipTimer = new DispatcherTimer();
            // The hide delay is ten times the gauge timeout, for example 400 gives 4000 ms. It
            // uses the gauge's value, not the halved show delay.
            _hideTooltipTimer.Interval = TimeSpan.FromMilliseconds(10 * this.LinearGauge.ShowToolTipTimeout);

            _hideTooltipTimer.Tick += _hideTooltipCallback;
            _hideTooltipTimer.Start();
        }

        /// <summary>
        /// Gives one placement at the target's origin with no shift of its own.
        /// </summary>
        CustomPopupPlacement[] placePopup(Size popupSize, Size targetSize, Point offset)
        {
            return new CustomPopupPlacement[]{new CustomPopupPlacement(new Point(0,0),PopupPrimaryAxis.Horizontal)};
        }

        /// <summary>
        /// Measuring with infinite space gives the content's natural size in DesiredSize, which the
        /// positioning code reads right after.
        /// </summary>
        private void EnsureTooltipMeasured(ContentControl toolTipControl)
        {
            var desiredSize	= new Size(double.PositiveInfinity,double.PositiveInfinity);
            toolTipControl.Measure(desiredSize);
        }

        /// <summary>
        /// The pointer position in DrawingCanvas coordinates, which differ from RootCanvas by
        /// whatever PositionDrawingCanvas set.
        /// </summary>
        internal Point PointToClient(MouseEventArgs args)
        {
            return args.GetPosition(this.DrawingCanvas);
        }

        /// <summary>
        /// A UIElement setting is shown as is, and a DataTemplate is instantiated with LoadContent.
        /// A string setting is used as the format string and applied to the data context.
        /// </summary>
        private void UpdateToolTipContent(ContentControl toolTipControl, LinearGraphTooltipDataContext dc, string tooltipType)
        {
            object content = this.ResolveTooltip(tooltipType);

            if (content is UIElement || content is DataTemplate)
            {
                // update the ContentControl's Content if it's custom tooltip
                if (toolTipControl.Content != content)
                {
                    DataTemplate template = content as DataTemplate;
                    if (template != null)
                        content = template.LoadContent();

                    toolTipControl.Content = content as UIElement;
                }
            }
            else if (content is string)
            {
                // Each type shares one formatter, so its FormatString is overwritten with the
                // current setting before every format.
                StringFormatter formatter = this.ResolveTooltipFormatter(tooltipType);

                if (formatter != null && dc.Item != null)
                {
                    formatter.FormatString = (string)content;
                    toolTipControl.Content = formatter.Format(dc);
                }
            }
        }

        /// <summary>
        /// Only "range" and "needle" have tooltip settings; any other type gives null, so nothing
        /// is shown.
        /// </summary>
        private object ResolveTooltip(string tooltipType)
        {
            switch (tooltipType)
            {
            case "range":
                return this.LinearGauge.RangeToolTip;

            case "needle":
                return this.LinearGauge.NeedleToolTip;

            default:
                return null;
            }
        }

        /// <summary>
        /// Uses the same type names as ResolveTooltip; the formatters come from OnInit unless
        /// replaced on the gauge.
        /// </summary>
        private StringFormatter ResolveTooltipFormatter(string tooltipType)
        {
            // resolve the tooltip template
            switch (tooltipType)
            {
            case "range":
                return this.LinearGauge.RangeToolTipFormatter;

            case "needle":
                return this.LinearGauge.NeedleToolTipFormatter;

            default:
                return null;
            }
        }

        /// <summary>
        /// For a range, the label is "Caption: start-end", for example "Low: 0-30", and the brush
        /// falls back to RangeBrushes by index when the range has none. For the needle, the label
        /// is the value alone when there is no name, otherwise something like "Speed: 42". An
        /// unknown type gives a context with a null Item.
        /// </summary>
        private LinearGraphTooltipDataContext ResolveTooltipContext(string tooltipType, int index)
        {
            LinearGraphTooltipDataContext dc = new LinearGraphTooltipDataContext();

            // initialize the data context properties
            switch (tooltipType)
            {
            case "range":
                var range = this.LinearGauge.Ranges[index];
                dc.Item = range;
                dc.ItemName = range.Caption;
                dc.Label = range.Caption+": "+range.StartValue.ToString()+"-"+range.EndValue.ToString();
                dc.Outline = range.Outline;
                dc.Thickness = range.StrokeThickness;

                var resolvedBrush = range.Brush;
                dc.Brush = resolvedBrush != null ? resolvedBrush : this.LinearGauge.GetBrushByIndex(index, this.LinearGauge.RangeBrushes);
                break;

            case "needle":
                dc.Item = this.LinearGauge.Value; // data is the value of needle
                dc.ItemName = this.LinearGauge.NeedleName;
                dc.Label = this.LinearGauge.NeedleName == null ? 
                    this.LinearGauge.Value.ToString() :
                    String.Format("{0}: {1}",this.LinearGauge.NeedleName, this.LinearGauge.Value);
                dc.Brush = this.LinearGauge.NeedleBrush;
                dc.Outline = this.LinearGauge.NeedleOutline;
                dc.Thickness = this.LinearGauge.NeedleStrokeThickness;
                break;
            }

            return dc;
        }

        /// <summary>
        /// True once a template has supplied RootCanvas.
        /// </summary>
        public bool Ready()
		{
			return (null != this.RootCanvas);
		}

        /// <summary>
        /// These return the shared path instances that live in DrawingCanvas, so changes to their
        /// data or style show directly.
        /// </summary>
        public Path GetNeedlePath()
        {
            return _needlePath;
        }

        public Path GetHighlightNeedlePath()
        {
            return _highlightNeedlePath;
        }

        public Path GetScalePath()
        {
            return _scalePath;
        }

        /// <summary>
        /// A default 0x0 size means unconstrained. A detached copy holding the label's text and
        /// style is measured, so the on-screen label is not re-measured.
        /// </summary>
        public Size GetLabelSize(TextBlock tb,Size availableSize = new Size())
		{
			if (availableSize.Width == 0 && availableSize.Height == 0)
			{
				availableSize = new Size(
					Double.PositiveInfinity,
					Double.PositiveInfinity
				);
			}

            // Only Text and Style are copied; with no style, the gauge's font settings stand in
            // for any fonts set directly on the label.
            TextBlock text = new TextBlock() { Text = tb.Text, Style = tb.Style };

            if (text.Style == null)
            {
                text.FontFamily = this.LinearGauge.FontFamily;
                text.FontSize = this.LinearGauge.FontSize;
                text.FontStretch = this.LinearGauge.FontStretch;
                text.FontStyle = this.LinearGauge.FontStyle;
                text.FontWeight = this.LinearGauge.FontWeight;
            }

            Grid grid = new Grid { Children = { text } };

            grid.Measure(availableSize);

            return grid.DesiredSize;
        }

        /// <summary>
        /// Creates fresh tooltip formatters on the gauge, seeds the show delay and clears both
        /// timers.
        /// </summary>
        public void OnInit()
        {     
            this.LinearGauge.RangeToolTipFormatter  = new StringFormatter();
            this.LinearGauge.NeedleToolTipFormatter = new StringFormatter();
            _showTooltipTimeout = this.LinearGauge.ShowToolTipTimeout;

            this._showTooltipTimer	= null;
            this._hideTooltipTimer	= null;
        }

        /// <summary>
        /// Invalidating the gauge's measure makes WPF run a new measure and arrange pass.
        /// </summary>
        public void ScheduleArrange()
		{
            this.LinearGauge.InvalidateMeasure();
		}

        /// <summary>
        /// Coordinates are relative to PathCanvas.
        /// </summary>
        internal void PositionLabel(TextBlock tb, double x, double y)
        {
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
            Canvas.SetLeft(this.TitlesPanel, x);
            Canvas.SetTop(this.TitlesPanel, y);
        }

        public void ArrangeComplete()
		{
			//no op
		}

        /// <summary>
        /// ZIndex equals list position, so later ranges draw above earlier ones in RangeCanvas.
        /// With three ranges, the third is on top. The list is kept for export in the same order.
        /// </summary>
        public void SetRangeRenderOrder(List<Path> ranges)
        {
            _rangesInOrder = ranges;
            for (int i = 0; i < ranges.Count; i++)
            {
                Panel.SetZIndex(ranges[i], i);
            }
        }

        /// <summary>
        /// Same index-based stacking for needle paths, but this list is not kept.
        /// </summary>
        public void SetNeedlesRenderOrder(List<Path> needles)
        {
            for (int i = 0; i < needles.Count; i++)
            {
                Panel.SetZIndex(needles[i], i);
            }
        }
        #region Painting Helpers

        
		/// <summary>
		/// The backing path lives in RootCanvas, beneath DrawingCanvas.
		/// </summary>
		public Path GetBackingPath()
		{
			return _backingPath;
		}

		public Path GetUnderlayPath()
		{
			return _underlayPath;
		}

		public Path GetOverlayPath()
		{
			return _overlayPath;
		}

        /// <summary>
        /// A null brush clears the local value, so the text falls back to its style or inherited
        /// foreground.
        /// </summary>
        internal void SetTextBrush(TextBlock tb, Brush b)
        {
            if(b != null)
                tb.Foreground = b;
            else
                tb.ClearValue(TextBlock.ForegroundProperty);
        }
        #endregion //Painting Helpers

        #region ExportVisualDataOverride
        /// <summary>
        /// Exports the fixed paths, then every TextBlock in PathCanvas as a scale label, then every
        /// Path there as a tickmark. Last come the visible ranges in render order; collapsed ranges
        /// are skipped, but collapsed labels and ticks are still exported. _rangesInOrder must
        /// already be set.
        /// </summary>
        protected internal virtual void ExportViewShapes( LinearGaugeVisualData linearGaugeVisualData )
        {
            // export the XamLinearGauge geometry and appearance properties
			linearGaugeVisualData.ScalePath = new PathVisualData("Scale",_scalePath);

            linearGaugeVisualData.NeedlePath = new PathVisualData("Needle", this._needlePath);
			linearGaugeVisualData.HighlightNeedlePath = new PathVisualData("HighlightNeedle", this._highlightNeedlePath);
            linearGaugeVisualData.BackingPath = new PathVisualData("Backing",this._backingPath);
            linearGaugeVisualData.OverlayPath = new PathVisualData("Overlay",this._overlayPath);
            linearGaugeVisualData.UnderlayPath = new PathVisualData("Underlay",this._underlayPath);

            foreach(TextBlock tb in this.PathCanvas.Children.OfType<TextBlock>())
			{
				// Font details feed the label's exported appearance.
				FontInfo fInfo = tb.GetFontInfo();
				
				// Canvas.GetLeft and GetTop return NaN for a label that was never positioned; the
				// size comes from a fresh GetLabelSize measurement.
				var textVisualData = new LinearGraphScaleLabelVisualData()
				{                 
					LabelValue	= tb.Text,
					LabelPosition	= new PointData( Canvas.GetLeft(tb), Canvas.GetTop(tb) ),
					LabelSize		= SizeData.FromSize( this.GetLabelSize(tb) ),
                    Appearance	= AppearanceHelper.FromTextElement(tb, fInfo),
				};

                linearGaugeVisualData.ScaleLabels.Add( textVisualData );
			}

            // Export Scale Tickmark Paths
            foreach (Path path in this.PathCanvas.Children.OfType<Path>())
            {
                var tickMarkData = new LinearGraphScaleTickmarkVisualData()
                {
                    TickPath = new PathVisualData("tickmarks",path),
                };

                linearGaugeVisualData.ScaleTickmarks.Add( tickMarkData );
            }

            // Export Ranges Paths
            foreach(Path path in this._rangesInOrder)
            {
                if (path.Visibility == Visibility.Visible)
                {
                    var rangeVisualData = new LinearGraphRangeVisualData()
                    {
                        RangePath = new PathVisualData("range",path),
                    };

                    linearGaugeVisualData.Ranges.Add( rangeVisualData );
                }
            }
        }
        #endregion //ExportVisualDataOverride

        #region CachedPropertiesOverride
        /// <summary>
        /// These change hooks take no action here; brushes are applied where the paths are built.
        /// </summary>
        internal void OnBrushChanged(string propertyName, object oldValue, object newValue)
        {
        }

        internal void OnRangeBrushesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }

        internal void OnRangeOutlinesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }

        internal void OnNeedleBrushesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }

        internal void OnNeedleOutlinesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }
        #endregion //CachedPropertiesOverride

        #region GetToolTipInfoOverride
        /// <summary>
        /// Null when no tooltip context exists, which is before the first show and after any hide
        /// or reset.
        /// </summary>
        internal ToolTipInfo GetToolTipInfo()
        {
            if (this.ToolTipContext == null)
                return null;

            return new ToolTipInfo()
            {
                Index = _tooltipIndex,
                Point = _tooltipPoint,
                Type = _tooltipType,
                DataContext = this.ToolTipContext
            };
        }
        #endregion //GetToolTipInfoOverride

        #region Pixel Ratio Helpers

        /// <summary>
        /// Takes no action on pixel scaling changes.
        /// </summary>
        internal void PixelScalingRatioChanged()
        {
        }

        #endregion
    }
}
