/*
 * Hosts a series' ring controls on the series' root canvas, taken from the model once its template
 * is applied. After that it asks the chart to render. Until then IsReady is false, AddRing does
 * nothing and ClearView leaves the canvas alone.
 */
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
    internal class RingSeriesBaseView
    {
        protected RingSeriesBase Model { get; set; }

        public RingSeriesBaseView(RingSeriesBase model)
        {
            Model = model;
        }

        protected internal Canvas RootCanvas { get; set; }

        public virtual void OnInit()
        {
        }

        protected internal virtual void OnTemplateProvided()
        {
            RootCanvas = Model.RootCanvas;
            Model.Chart.RenderChart();
        }

        /// <summary>
        /// Adds the ring only when the canvas exists and does not already hold it, so duplicate
        /// adds are ignored.
        /// </summary>
        internal void AddRing(RingControl ringControl)
        {
            if (RootCanvas != null && !RootCanvas.Children.Contains(ringControl))
            {
                RootCanvas.Children.Add(ringControl);
            }
        }

        public bool IsReady()
        {
            return RootCanvas != null;
        }

        internal void ClearView()
        {
            if (IsReady())
            {
                RootCanvas.Children.Clear();
            }
        }

        /// <summary>
        /// Sets the canvas coordinates and also records the same point on the model's Location.
        /// </summary>
        internal void PositionSeries(double x, double y)
        {
            Canvas.SetLeft(Model, x);
            Canvas.SetTop(Model, y);
            Model.Location = new System.Windows.Point(x, y);
        }

        internal void OnSizeChanged()
        { 
        }
    }
}
