/*
 * Builds the doughnut chart's visual root: a Canvas holding a centre ContentControl plus one child
 * per ring series. That Canvas is handed to the model's ContentPresenter. OnInit must run first,
 * because it creates Root and CenterPresenter, which every other member uses. OnTemplateProvided
 * binds the centre presenter to the model's CenterData and CenterDataTemplate and then renders.
 * Each resize of Root refreshes Viewport before notifying the model. ExportViewShapes copies the
 * chart's series, rings, arcs and slices, with their geometry, state and label, into a
 * DoughnutChartVisualData tree.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using Infragistics.Reveal.Controls.Charts.VisualData;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
    internal class XamDoughnutChartView
    {
        protected XamDoughnutChart Model { get; set; }

        internal Canvas Root { get; set; }
        internal ContentControl CenterPresenter { get; set; }

        public XamDoughnutChartView(XamDoughnutChart model)
        {
            // Viewport stays empty until Root first reports a size change.
            Viewport = Rect.Empty;
            Model = model;
        }

        public virtual void OnInit()
        {
           Root = new Canvas();
            Root.SizeChanged += (o, e) => { SizeUpdated(); };

            // create and initialize the center presenter.
            CenterPresenter = new ContentControl();
            // Stretching lets the centre content fill whatever size SetCenterPresenterSize gives
            // the presenter.
            CenterPresenter.VerticalContentAlignment = VerticalAlignment.Stretch;
            CenterPresenter.HorizontalContentAlignment = HorizontalAlignment.Stretch;

            Root.Children.Add(CenterPresenter);
        }

        internal void OnContentPresenterProvided()
        {
            Model.ContentPresenter.Content = Root;
        }

        internal void OnTemplateProvided()
        {
            CenterPresenter.SetBinding(ContentControl.ContentProperty, new Binding("CenterData") { Source = Model });
            CenterPresenter.SetBinding(ContentControl.ContentTemplateProperty, new Binding("CenterDataTemplate") { Source = Model });

            Model.RenderChart();
        }

        internal void ProvideContainer(object container)
        {
        }

        internal void UpdateView()
        {
        }

        internal void PositonCenterPresenter(double x, double y)
        {
            Canvas.SetLeft(CenterPresenter, x);
            Canvas.SetTop(CenterPresenter, y);
        }

        internal void AddSeries(RingSeriesBase series)
        {
            if (!Root.Children.Contains(series))
            {
                Root.Children.Add(series);
            }
        }

        /// <summary>
        /// The series redraws its legend items whether or not it was a child of Root.
        /// </summary>
        internal void RemoveSeries(RingSeriesBase series)
        {
            if (Root.Children.Contains(series))
            {
                Root.Children.Remove(series);
            }

            series.RenderLegendItems();
        }

        /// <summary>
        /// Series stay on Root; each one only clears its own canvas. Children that are not series,
        /// such as the centre presenter, are left untouched.
        /// </summary>
        internal void ClearSeries()
        {
            foreach (object o in Root.Children)
            {
                if (o is RingSeriesBase)
                {
                    ((RingSeriesBase)o).ClearView();
                }
            }
        }

        public Rect Viewport { get; set; }

        private void SizeUpdated()
        {
            Viewport = new Rect { X = 0, Y = 0, Width = Root.RenderSize.Width, Height = Root.RenderSize.Height };
            Model.OnSizeUpdated();
        }

        /// <summary>
        /// Puts the centre presenter back on Root if it is missing.
        /// </summary>
        internal void EnsureCenterPresenter()
        {
            if (!Root.Children.Contains(CenterPresenter))
            {
                Root.Children.Add(CenterPresenter);
            }
        }

        internal void SetCenterPresenterSize(double width, double height)
        {
            CenterPresenter.Width = width;
            CenterPresenter.Height = height;
        }

        /// <summary>
        /// At least one series is required, since the hole radius reads the first series'
        /// RadiusFactor. The radius is half the height, scaled by InnerExtent as a percentage and
        /// then by RadiusFactor. For example, height 400, InnerExtent 40 and factor 0.9 give 200 *
        /// 0.4 * 0.9 = 72.
        /// </summary>
        protected internal virtual void ExportViewShapes(DoughnutChartVisualData doughnutChart)
        {
            doughnutChart.Width = Model.ActualWidth;
            doughnutChart.Height = Model.ActualHeight;
            doughnutChart.HoleRadius = Model.ActualHeight / 2 * Model.InnerExtent / 100 * Model.Series[0].RadiusFactor; ;

            for (int i = 0; i < Model.Series.Count; i++)
            {
                doughnutChart.Series.Add(new RingSeriesVisualData());
                doughnutChart.Series[i].Rings = new RingVisualDataList();
                doughnutChart.Series[i].Name = Model.Series[i].Name;
                doughnutChart.Series[i].LabelExtent = Model.Series[i].LabelExtent;
                doughnutChart.Series[i].LeaderLineMargin = Model.Series[i].LeaderLineMargin;
                doughnutChart.Series[i].LeaderLineVisibility = Model.Series[i].LeaderLineVisibility == Visibility.Visible;
                doughnutChart.Series[i].LeaderLineType = Model.Series[i].LeaderLineType.ToString();
                doughnutChart.Series[i].LabelsPosition = Model.Series[i].LabelsPosition.ToString();

                for (int j = 0; j < Model.Series[i].AnalyzeRings().Count; j++)
                {
                    doughnutChart.Series[i].Rings.Add(new RingVisualData());
                    doughnutChart.Series[i].Rings[j].Arcs = new ArcVisualDataList();

                    for (int k = 0; k < Model.Series[i].AnalyzeRings()[j].ArcItems.Count; k++)
                    {
                        doughnutChart.Series[i].Rings[j].Arcs.Add(new ArcVisualData());
                        doughnutChart.Series[i].Rings[j].Arcs[k].Slices = new SliceVisualDataList();
                        
                        for (int l = 0; l < Model.Series[i].AnalyzeRings()[j].ArcItems[k].SliceItems.Count; l++)
                        {
                            // Slice items without a Slice produce no entry, so an arc's exported
                            // slices can be fewer than its slice items.
                            if (Model.Series[i].AnalyzeRings()[j].ArcItems[k].SliceItems[l].Slice != null)
                            {
                                // An empty entry is appended first, then replaced at the last
                                // index by the filled svd.
                                doughnutChart.Series[i].Rings[j].Arcs[k].Slices.Add(new SliceVisualData());

                                SliceVisualData svd = new SliceVisualData();
                                Slice slice = Model.Series[i].AnalyzeRings()[j].ArcItems[k].SliceItems[l].Slice;
                                svd.Visibility = slice.Visibility == System.Windows.Visibility.Visible;
                                svd.EndAngle = slice.EndAngle;
                                svd.StartAngle = slice.StartAngle;
                                svd.Radius = slice.Radius;
                                svd.Origin = PointData.FromPoint(slice.Origin);
                                svd.ExplodedOrigin = PointData.FromPoint(slice.ExplodedOrigin);
                                svd.Index = slice.Index;
                                svd.IsExploded = slice.IsExploded;
                                svd.IsSelected = slice.IsSelected;
                                svd.Outline = AppearanceHelper.FromBrushExtended(slice.BorderBrush);
                                svd.BackgroundPath = new PathVisualData("slicePath", slice.View.GetSlicePath()); 
                                doughnutChart.Series[i].Rings[j].Arcs[k].Slices[doughnutChart.Series[i].Rings[j].Arcs[k].Slices.Count - 1] = svd;

                                //Slice label
                                PieLabel label = slice.Label;

                                if (label != null)
                                {

                                    // The label's Label must be a TextBlock, whose Text becomes
                                    // the exported value.
                                    svd.LabelVisualData = new DoughnutChartLabelVisualData()
                                    {
                                        LabelSize = SizeData.FromSize(RectUtil.Size(label.Bounds)),
                                        LabelValue = ((TextBlock)label.Label).Text
                                    };

                                    // A position is exported only when both Left and Top are
                                    // numbers; otherwise LabelPosition stays unset.
                                    if (!double.IsNaN(label.Bounds.Left))
                                    {
                                        if (!double.IsNaN(label.Bounds.Top))
                                        {
                                            svd.LabelVisualData.LabelPosition = new PointData(label.Bounds.Left, label.Bounds.Top);
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        public void OnDetachedFromUI()
        {

        }

        public void OnAttachedToUI()
        {

        }
    }
}
