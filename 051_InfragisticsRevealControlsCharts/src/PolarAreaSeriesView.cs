using System.Collections.Generic;
using System.Windows.Shapes;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// A view for the polar area series.
    /// </summary>
    internal class PolarAreaSeriesView : PolarLineSeriesBaseView
    {
        #region Private Properties

        protected PolarAreaSeries PolarAreaModel { get; set; }

        #endregion Private Properties

        #region Private Members

        private Path _polyline = new Path();
        private Path _polygon = new Path();

        #endregion Private Members

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="PolarAreaSeriesView"/> class.
        /// </summary>
        /// <param name="model">The model.</param>
        public PolarAreaSeriesView(PolarAreaSeries model)
            : base(model)
        {
            PolarAreaModel = model;
        }

        #endregion Constructor

        #region Public Properties

        /// <summary>
        /// Gets the polygon.
        /// </summary>
        /// <value>The polygon.</value>
        public Path Polygon
        {
            get { return _polygon; }
        }

        /// <summary>
        /// Gets the polyline.
        /// </summary>
        /// <value>The polyline.</value>
        public Path Polyline
        {
            get { return _polyline; }
        }

        #endregion Public Properties

        #region Public Methods

        /// <summary>
        /// Attaches the UI.
        /// </summary>
        /// <param name="rootCanvas">The root canvas.</param>
        public override void AttachUI(Canvas rootCanvas)
        {
            base.AttachUI(rootCanvas);

            // A WPF element can have only one parent, so the path is detached from any previous
            // canvas before it is added here. Adding it while it still has a parent would throw.
            _polygon.Detach();
            // The fill polygon is added before the outline polyline. A Canvas draws later children
            // on top, so the outline stays visible over the fill.
            rootCanvas.Children.Add(_polygon);
            // The fill is bound to the model's ActualBrush, so a brush change repaints the area
            // without calling RenderPolarArea again.
            _polygon.SetBinding(Shape.FillProperty, new Binding("ActualBrush") { Source = this.Model });

            _polyline.Detach();
            rootCanvas.Children.Add(_polyline);

            // Thumbnail views skip the immediate render on attach.
            if(!IsThumbnailView)
            {
                Model.RenderSeries(false);
            }
        }

        #endregion Public Methods

        #region Internal Methods

        /// <summary>
        /// Clears the polar area.
        /// </summary>
        internal void ClearPolarArea()
        {
            // Both paths stay in the canvas with no geometry, so a later RenderPolarArea can reuse
            // them without attaching them again.
            _polygon.Data = null;
            _polyline.Data = null;
        }

        /// <summary>
        /// Renders the polar area.
        /// </summary>
        /// <param name="points">The points.</param>
        /// <param name="Resolution">The resolution.</param>
        internal void RenderPolarArea(IList<Point> points, double Resolution)
        {
            // The outline and the fill get the same points and resolution, so their edges line up.
            PolarAreaModel.CurrentRenderer.Render(this._polyline, points, Resolution);
            PolarAreaModel.CurrentRenderer.Render(this._polygon, points, Resolution);
        }

        protected internal override void ExportViewShapes(object svd)
        {
            base.ExportViewShapes(svd);

            // The names "polarShape"/"Main" and "fillShape"/"Fill" identify the shapes in the
            // exported data. Renaming them changes what the export contains.
            this.Model.SeriesVisualDataManager.ExportPathData(svd, this._polyline, "polarShape", new string[] { "Main" });
            this.Model.SeriesVisualDataManager.ExportPathData(svd, this._polygon, "fillShape", new string[] { "Fill" });
        }

        #endregion Internal Methods
    }
}
