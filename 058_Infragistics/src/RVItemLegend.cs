/*
 * Wraps an ItemLegend control so that visualization code can place, style and size it using plain
 * enums, ints and doubles. The constructor creates the legend and then applies a template built in
 * code, along with defaults: horizontal orientation, left and top alignment, and zero margin. The
 * template nests a Grid, a Border and an inner Grid, each bound to the legend's own alignment,
 * border, background and padding. Inside, a collapsed ContentPresenter sits beside an
 * RVItemLegendWrap panel, which shows the items. A flag pairs the add and remove calls so the
 * legend is added to a panel or taken out of it at most once per change of state.
 */
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Charts;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;

namespace Infragistics
{
    public class RVItemLegend : IRVDataVisualizationVisualElement, IRVDataVisualizationNativeElement
    {
        /// <summary>
        /// True while the legend is a subview. The flag is not tied to any one visualization, so
        /// while it is set, a call to add the legend to a second visualization does nothing.
        /// </summary>
        private bool _currentlyAddedToView;
        private ItemLegend _legend;

        public RVItemLegend()
        {
            _legend = new ItemLegend();
            // SetupNativeElement works on the _legend field and never reads its argument.
            SetupNativeElement(_legend);
        }

        /// <summary>
        /// The visualization must be a NativePanel, or the cast throws.
        /// </summary>
        public void AddElementToView(BaseVisualization visualization)
        {
            if (_currentlyAddedToView)
            {
                return;
            }
            _currentlyAddedToView = true;
            ((NativePanel)visualization).AddSubview(_legend);
        }

        public void RemoveElementFromView(BaseVisualization visualization)
        {
            if (!_currentlyAddedToView)
            {
                return;
            }
            _currentlyAddedToView = false;
            ((NativePanel)visualization).RemoveSubview(_legend);
        }

        public object GetNativeElement()
        {
            return _legend;
        }

        /// <summary>
        /// Replaces the control template and resets orientation, alignment and margin. Calling it
        /// again after changing those settings discards the changes.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            ((System.Windows.Controls.Control)_legend).Template = GetLegendTemplate();
            SetOrientation(RVDataChartLegendOrientation.Horizontal);
            SetHorizontalAlignment(RVDataChartHorizontalAlignment.Left);
            SetVerticalAlignment(RVDataChartVerticalAlignment.Top);
            SetMargin(0.0, 0.0, 0.0, 0.0);
        }

        /// <summary>
        /// ActualHeight stays 0 until the legend has been through a layout pass.
        /// </summary>
        public double GetHeight()
        {
            return _legend.ActualHeight;
        }

        private ControlTemplate GetLegendTemplate()
        {
            ControlTemplate legendTemplate = new ControlTemplate(typeof(ItemLegend));
            FrameworkElementFactory rootFactory = new FrameworkElementFactory(typeof(Grid));
            
            legendTemplate.VisualTree = rootFactory;

            // The root grid takes the legend's HorizontalAlignment, so the items block lines up
            // where the legend is aligned.
            rootFactory.SetBinding(FrameworkElement.HorizontalAlignmentProperty, new Binding()
            {
                Path = new PropertyPath("HorizontalAlignment"),
                RelativeSource = new RelativeSource(RelativeSourceMode.TemplatedParent)
            });

            FrameworkElementFactory borderFactory = new FrameworkElementFactory(typeof(Border));
            rootFactory.AppendChild(borderFactory);

            borderFactory.SetBinding(Border.BorderThicknessProperty, new Binding()
            {
                Path = new PropertyPath("BorderThickness"),
                RelativeSource = new RelativeSource(RelativeSourceMode.TemplatedParent)
            });
            borderFactory.SetBinding(Border.BorderBrushProperty, new Binding()
            {
                Path = new PropertyPath("BorderBrush"),
                RelativeSource = new RelativeSource(RelativeSourceMode.TemplatedParent)
            });
            borderFactory.SetBinding(Border.BackgroundProperty, new Binding()
            {
                Path = new PropertyPath("Background"),
                RelativeSource = new RelativeSource(RelativeSourceMode.TemplatedParent)
            });

            FrameworkElementFactory panelFactory = new FrameworkElementFactory(typeof(Grid));
            borderFactory.AppendChild(panelFactory);

            // The legend's Padding becomes the inner grid's Margin, which insets the items from
            // the border.
            panelFactory.SetBinding(FrameworkElement.MarginProperty, new Binding()
            {
                Path = new PropertyPath("Padding"),
                RelativeSource = new RelativeSource(RelativeSourceMode.TemplatedParent)
            });

            FrameworkElementFactory contentPresenterFactory = new FrameworkElementFactory(typeof(ContentPresenter));
            contentPresenterFactory.Name = "ContentPresenter";
            // The presenter stays in the tree under this name but is collapsed, so it takes no
            // space. The visible items come from the wrap panel below.
            contentPresenterFactory.SetValue(UIElement.VisibilityProperty, Visibility.Collapsed);
            panelFactory.AppendChild(contentPresenterFactory);

            // No Legend binding is set here. The wrap panel finds its ItemLegend by walking up the
            // visual tree.
            FrameworkElementFactory wrapFactory = new FrameworkElementFactory(typeof(RVItemLegendWrap));
            panelFactory.AppendChild(wrapFactory);

            return legendTemplate;
        }

        public NativeSize Measure(BaseVisualization visualization, double x, double y, double availableWidth, double availableHeight)
        {
            // Clearing any explicit Width and Height lets Measure report the content's natural
            // size rather than a size fixed earlier.
            _legend.Height = Double.NaN;
            _legend.Width = Double.NaN;
            _legend.Measure(new Size(availableWidth, availableHeight));
            // The height never drops below 30. For example, a desired height of 18 gives 30, and
            // 45 gives 45. The returned width is always the full available width, whatever the
            // legend wants.
            double desiredHeight = Math.Max(30, _legend.DesiredSize.Height);
            ((CPViewCore)visualization).MeasureView(_legend, x, y, availableWidth, desiredHeight);
            return new NativeSize((float)availableWidth, (float)desiredHeight);
        }

        /// <summary>
        /// The int font size is widened to a double for ItemsFontSize.
        /// </summary>
        public void SetFont(System.Windows.Media.FontFamily fontFamily, int fontSize)
        {
            ((LegendBase)_legend).ItemsFontFamily = fontFamily;
            ((LegendBase)_legend).ItemsFontSize = fontSize;
        }

        public void SetForeground(int color)
        {
            ((LegendBase)_legend).ItemsForeground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        /// <summary>
        /// Values outside these three cases leave the current alignment unchanged. The same holds
        /// for the other two setters.
        /// </summary>
        public void SetHorizontalAlignment(RVDataChartHorizontalAlignment horizontalAlignment)
        {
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
                    _legend.Orientation = System.Windows.Controls.Orientation.Horizontal;
                    break;
                case RVDataChartLegendOrientation.Vertical:
                    _legend.Orientation = System.Windows.Controls.Orientation.Vertical;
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
    }
}
