/*
 * Two classes work together here. RVDataChartLegend wraps a library Legend: it gives the Legend a
 * control template built in code and a default layout, and it adds, removes and measures the
 * Legend inside a BaseVisualization. That template holds an RVDataChartLegendWrap panel. The panel
 * finds its Legend by walking up the visual tree, clones each legend child into its own Children,
 * and keeps those clones in step with the legend's Children collection changes. The panel lays the
 * clones out in rows, left to right, wrapping when a row is full and hiding items that would go
 * past the available height.
 */
using Infragistics.Reveal.Controls.Charts;
using System;
using System.Collections.Specialized;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;

namespace Infragistics
{
    public class RVDataChartLegend : IRVDataVisualizationVisualElement, IRVDataVisualizationNativeElement
    {
        #region Memebers
        private Legend _legend;
        /// <summary>
        /// Records whether the legend is currently in the visualization, so that adding twice, or
        /// removing without a prior add, does nothing.
        /// </summary>
        private bool _currentlyAddedToView;
        #endregion //Members
        #region Constructor
        public RVDataChartLegend()
        {
            _legend = new Legend();
            this.SetupNativeElement(_legend);
        }
        #endregion //Constructor
        #region Override Methods
        public void AddElementToView(BaseVisualization visualization)
        {
            if (_currentlyAddedToView)
                return;
            _currentlyAddedToView = true;
            visualization.AddSubview(_legend);
        }
        public void RemoveElementFromView(BaseVisualization visualization)
        {
            if (_currentlyAddedToView == false)
                return;
            _currentlyAddedToView = false;
            visualization.RemoveSubview(_legend);
        }
        public object GetNativeElement()
        {
            return _legend;
        }
        /// <summary>
        /// The argument is ignored. The method installs the template and the defaults: horizontal
        /// orientation, left and top alignment, and zero margin.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            _legend.Template = GetLegendTemplate();
            this.SetOrientation(RVDataChartLegendOrientation.Horizontal);
            this.SetHorizontalAlignment(RVDataChartHorizontalAlignment.Left);
            this.SetVerticalAlignment(RVDataChartVerticalAlignment.Top);
            this.SetMargin(0, 0, 0, 0);
        }
        public double GetHeight()
        {
            return _legend.ActualHeight;
        }
        /// <summary>
        /// The tree is an outer Grid that follows the legend's HorizontalAlignment, then a Border
        /// bound to its thickness, brush and background, then an inner Grid holding a collapsed
        /// ContentPresenter and the wrap panel. The wrap panel gets no binding to the legend; it
        /// finds the legend itself through the visual tree.
        /// </summary>
        private ControlTemplate GetLegendTemplate()
        {
            ControlTemplate template = new ControlTemplate(typeof(Legend));

            FrameworkElementFactory grid = new FrameworkElementFactory(typeof(Grid));
            template.VisualTree = grid;
            grid.SetBinding(FrameworkElement.HorizontalAlignmentProperty, new Binding()
            {
                Path = new PropertyPath("HorizontalAlignment"),
                RelativeSource = new RelativeSource() { Mode = RelativeSourceMode.TemplatedParent }
            });

            FrameworkElementFactory border = new FrameworkElementFactory(typeof(Border));
            grid.AppendChild(border);
            border.SetBinding(Border.BorderThicknessProperty, new Binding()
            {
                Path = new PropertyPath("BorderThickness"),
                RelativeSource = new RelativeSource() { Mode = RelativeSourceMode.TemplatedParent }
            });
            border.SetBinding(Border.BorderBrushProperty, new Binding()
            {
                Path = new PropertyPath("BorderBrush"),
                RelativeSource = new RelativeSource() { Mode = RelativeSourceMode.TemplatedParent }
            });
            border.SetBinding(Border.BackgroundProperty, new Binding()
            {
                Path = new PropertyPath("Background"),
                RelativeSource = new RelativeSource() { Mode = RelativeSourceMode.TemplatedParent }
            });


            FrameworkElementFactory grid2 = new FrameworkElementFactory(typeof(Grid));
            border.AppendChild(grid2);

            // The legend's Padding becomes the inner grid's Margin, which insets the content
            // inside the border.
            grid2.SetBinding(FrameworkElement.MarginProperty, new Binding()
            {
                Path = new PropertyPath("Padding"),
                RelativeSource = new RelativeSource { Mode = RelativeSourceMode.TemplatedParent}
            });
          

            FrameworkElementFactory cp = new FrameworkElementFactory(typeof(ContentPresenter));
            cp.Name = "ContentPresenter";
            // Collapsed, so the presenter takes up no space in the inner grid.
            cp.SetValue(ContentPresenter.VisibilityProperty, Visibility.Collapsed);
            grid2.AppendChild(cp);

            FrameworkElementFactory wrapPanel = new FrameworkElementFactory(typeof(RVDataChartLegendWrap));
            grid2.AppendChild(wrapPanel);
            return template;
        }
        /// <summary>
        /// Setting Width and Height to NaN clears any fixed size, so the measurement reflects the
        /// current content. The result always uses the full available width but only the desired
        /// height. For example, availableWidth 400 with a desired height of 36 gives 400x36, and
        /// the view is measured at (x, y) with those same values.
        /// </summary>
        public NativeSize Measure(BaseVisualization visualization, double x, double y, double availableWidth, double availableHeight)
        {
            _legend.Height = double.NaN;
            _legend.Width = double.NaN;
            _legend.Measure(new Size(availableWidth, availableHeight));
            visualization.MeasureView(_legend, x, y, availableWidth, _legend.DesiredSize.Height);
            return new NativeSize((float)availableWidth, (float)_legend.DesiredSize.Height);
        }
        public void SetFont(FontFamily fontFamily, int fontSize)
        {
            _legend.ItemsFontFamily = fontFamily;
            _legend.ItemsFontSize = fontSize;
        }
        public void SetForeground(int color)
        {
            _legend.ItemsForeground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));        
        }
        public void SetHorizontalAlignment(RVDataChartHorizontalAlignment horizontalAlignment)
        {        
            // Each dashboard value maps to the WPF value of the same name. A value without a case
            // leaves the alignment unchanged.
            switch (horizontalAlignment)
            {
                case RVDataChartHorizontalAlignment.Center:
                    _legend.HorizontalAlignment = HorizontalAlignment.Center;
                    break;
                case RVDataChartHorizontalAlignment.Left:
                    _legend.HorizontalAlignment = HorizontalAlignment.Left;
                    break;
                case RVDataChartHorizontalAlignment.Right:
                    _legend.HorizontalAlignment = HorizontalAlignment.Right;
                    break;
            }       
        }
        public void SetMargin(double left, double top, double right, double bottom)
        {
            _legend.Margin = new Thickness(left, top, right, bottom);        
        }
        public void SetOrientation(RVDataChartLegendOrientation orientation)
        {
            switch (orientation)
            {
                case RVDataChartLegendOrientation.Horizontal:
                    _legend.Orientation = Orientation.Horizontal;
                    break;
                case RVDataChartLegendOrientation.Vertical:
                    _legend.Orientation = Orientation.Vertical;
                    break;
            }
        }
        public void SetVerticalAlignment(RVDataChartVerticalAlignment verticalAlignment)
        {
            switch (verticalAlignment)
            {
                case RVDataChartVerticalAlignment.Bottom:
                    _legend.VerticalAlignment = VerticalAlignment.Bottom;
                    break;
                case RVDataChartVerticalAlignment.Center:
                    _legend.VerticalAlignment = VerticalAlignment.Center;
                    break;
                case RVDataChartVerticalAlignment.Top:
                    _legend.VerticalAlignment = VerticalAlignment.Top;
                    break;
            }
        }
        #endregion //Override Methods
    }
    /// <summary>
    /// A WrapPanel whose measure and arrange steps are replaced by its own row layout over cloned
    /// legend items.
    /// </summary>
    public class RVDataChartLegendWrap : WrapPanel
    {
        #region Properties
        /// <summary>
        /// Identifies the Legend dependency property. 
        /// </summary>
        public static readonly DependencyProperty LegendProperty = DependencyProperty.Register(
        LegendPropertyName, typeof(Legend), typeof(RVDataChartLegendWrap), new PropertyMetadata(null, (sender, e) =>
        {
            ((RVDataChartLegendWrap)sender).RaisePropertyChanged(LegendPropertyName, e.OldValue, e.NewValue);
        }));
        /// <summary>
        /// The same name registers the dependency property and filters change notices in
        /// PropertyUpdatedOverride, so the two must stay identical.
        /// </summary>
        internal const string LegendPropertyName = "Legend";
        /// <summary>
        /// Gets the <see cref="Legend"/> which the <see cref="RVDataChartLegendWrap"/> is presenting.
        /// </summary>
        public Legend Legend
        {
            get
            {
                return (Legend)GetValue(LegendProperty);
            }
            set
            {
                SetValue(LegendProperty, value);
            }
        }
        #endregion //Properties
        #region Members
        /// <summary>
        /// Becomes true once the legend's existing children have been cloned, which stops later
        /// calls from cloning them again. Nothing clears it afterwards, including when the Legend
        /// property changes.
        /// </summary>
        private bool _hasInitialContent;
        #endregion //Members
        #region Constructor
        public RVDataChartLegendWrap()
        {
        }
        #endregion //Constructor
        #region Private Methods
        private void RaisePropertyChanged(string legendPropertyName, object oldValue, object newValue)
        {
            PropertyUpdatedOverride(legendPropertyName, oldValue, newValue);
        }
        /// <summary>
        /// Moves the CollectionChanged subscription from the old legend to the new one, so only one
        /// legend's changes are mirrored. It then triggers the initial clone.
        /// </summary>
        private void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            if (propertyName == LegendPropertyName)
            {
                if (oldValue != null)
                {
                    (oldValue as Legend).Children.CollectionChanged -= new NotifyCollectionChangedEventHandler(Legend_ChildrenChanged);
                }
                if (newValue != null)
                {
                    (newValue as Legend).Children.CollectionChanged += new NotifyCollectionChangedEventHandler(Legend_ChildrenChanged);
                    this.EnsureInitialContent();
                }
            }
        }
        /// <summary>
        /// When no Legend is set, takes the nearest Legend ancestor. Setting the property runs the
        /// change callback, which subscribes to that legend and clones its children straight away.
        /// </summary>
        private void EnsureLegend()
        {
            if (Legend == null)
            {
                var parent = VisualTreeHelper.GetParent(this);
                // Walks up until a Legend is found or the root is reached. If none is found,
                // Legend stays null, nothing is cloned, and the search runs again on the next
                // measure.
                while (parent != null)
                {
                    if(parent is Legend)
                    {
                        this.Legend = parent as Legend;
                        break;
                    }
                    parent = VisualTreeHelper.GetParent(parent);
                }
            }
        }
        /// <summary>
        /// Makes sure the clones exist, measures every child against the full constraint, then runs
        /// the row layout and unions the placed rectangles. Hidden items add nothing. For example,
        /// with width 100 and items of 50x20 and 60x20, the second item wraps to (0,20) and the
        /// desired size is 60x40.
        /// </summary>
        protected override Size MeasureOverride(Size constraint)
        {
            this.EnsureInitialContent();
            foreach (UIElement child in this.Children)
            {
                child.Measure(constraint);
            }

            Rect desired = new Rect(0, 0, 0, 0);
            this.ProcessBoundsForWidth(constraint.Width, constraint.Height, (r, i) =>
                {
                    if (!r.IsEmpty)
                        desired = Rect.Union(desired, r);
                });
            return desired.Size;
        }
        /// <summary>
        /// Returns true only when this call did the cloning itself. When the Legend is first found
        /// by EnsureLegend, the property callback re-enters, clones the children and sets the flag.
        /// The outer call then sees the flag and returns false.
        /// </summary>
        private bool EnsureInitialContent()
        {
            this.EnsureLegend();
            if (!this._hasInitialContent && this.Legend != null)
            {
                this._hasInitialContent = true;
                foreach (UIElement child in this.Legend.Children)
                {
                    // Every legend child must be a ContentControl for this cast to work. The copy
                    // shares the original's template and content, so the original element stays in
                    // the legend.
                    ContentControl clone = this.CloneItem((ContentControl)child);
                    this.Children.Add(clone);
                }
                return true;
            }
            return false;
        }
        private void Legend_ChildrenChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // If this call has just done the initial clone, the clones already reflect the change,
            // so the event is not applied again.
            if (this.EnsureInitialContent())
                return;

            switch (e.Action)
            {
                case NotifyCollectionChangedAction.Add:
                    if (e.NewItems != null)
                    {
                        for (int i = 0; i < e.NewItems.Count; i++)
                        {
                            ContentControl clone = this.CloneItem((ContentControl)e.NewItems[i]);
                            // Inserts at NewStartingIndex plus the offset, which keeps the clones
                            // in the same order as Legend.Children.
                            this.Children.Insert(i + e.NewStartingIndex, clone);
                        }
                    }
                    break;

                case NotifyCollectionChangedAction.Remove:
                    if (e.OldItems != null)
                    {
                        for (int i = 0; i < e.OldItems.Count; i++)
                        {
                            // Removing at one fixed index drops consecutive items, because each
                            // removal shifts the next item down. Removing 2 items from index 3
                            // takes out the items that were at 3 and 4.
                            this.Children.RemoveAt(e.OldStartingIndex);
                        }
                    }
                    break;

                // A Replace removes the old clones first, then inserts the new ones at
                // NewStartingIndex.
                case NotifyCollectionChangedAction.Replace:
                    if (e.OldItems != null)
                    {
                        for (int i = 0; i < e.OldItems.Count; i++)
                        {
                            this.Children.RemoveAt(e.OldStartingIndex);
                        }
                    }
                    if (e.NewItems != null)
                    {
                        for (int i = 0; i < e.NewItems.Count; i++)
                        {
                            ContentControl clone = this.CloneItem((ContentControl)e.NewItems[i]);
                            this.Children.Insert(i + e.NewStartingIndex, clone);
                        }
                    }
                    break;

                // A Reset rebuilds every clone from the legend's current children. Actions without
                // a case, such as Move, leave the clones as they are.
                case NotifyCollectionChangedAction.Reset:
                    this.Children.Clear();

                    foreach (UIElement child in this.Legend.Children)
                    {
                        ContentControl clone = this.CloneItem((ContentControl)child);
                        this.Children.Add(clone);
                    }
                    break;
            }
        }
        private ContentControl CloneItem(ContentControl contentControl)
        {
            return new ContentControl() { ContentTemplate = contentControl.ContentTemplate, Content = contentControl.Content };
        }
        /// <summary>
        /// Uses the same row layout as measuring, but with the final size. A visible child is
        /// arranged at its rectangle. A hidden child is arranged into a zero rect, so it takes up
        /// no space.
        /// </summary>
        protected override Size ArrangeOverride(Size finalSize)
        {
            Rect actual = new Rect(0, 0, 0, 0);
            this.ProcessBoundsForWidth(finalSize.Width, finalSize.Height, (r, i) =>
                {
                    if (!r.IsEmpty)
                    {
                        this.Children[i].Arrange(r);
                        actual = Rect.Union(actual, r);
                    }
                    else
                        this.Children[i].Arrange(new Rect(0, 0, 0, 0));
                });
            return actual.Size;
        }
        /// <summary>
        /// Places children left to right. A row breaks when the next child overflows the width and
        /// at least one item has already been placed, so an oversized item is still placed. Rows
        /// advance by the tallest item in the row. A hidden child does not move spotX. Trace with
        /// width 100, maxHeight 30, items 40x20, 70x20, 30x10: the first goes at (0,0); the second
        /// wraps to y 20, but 20+20&gt;30, so it is hidden; the third fits at (0,20), since
        /// 10+20=30.
        /// </summary>
        private void ProcessBoundsForWidth(double width, double maxHeight, Action<Rect, int> action)
        {
            double spotX = 0, spotY = 0;
            int lineItemCount = 0;
            double lineHeight = 0;
            for (int i = 0; i < this.Children.Count; i++)
            {
                bool invisibleChild = false;
                Rect desiredForChild = new Rect(this.Children[i].DesiredSize);
                if (spotX + desiredForChild.Width > width && lineItemCount > 0)
                {
                    spotY += lineHeight;
                    lineHeight = 0;
                    spotX = 0;
                }
                // When the height is infinite, as in an unbounded measure, no child is hidden.
                if (maxHeight >= 0 && (desiredForChild.Height + spotY) > maxHeight)
                {
                    invisibleChild = true;
                    desiredForChild = Rect.Empty;
                }
                if (!invisibleChild)
                {
                    lineItemCount++;
                    Rect bounds = new Rect(spotX, spotY, desiredForChild.Width, desiredForChild.Height);
                    spotX += desiredForChild.Width;
                    lineHeight = desiredForChild.Height > lineHeight ? desiredForChild.Height : lineHeight;
                    action(bounds, i);
                }
                else
                {
                    action(desiredForChild, i);
                }
            }
        }
        #endregion //Private Methods
    }  
}
