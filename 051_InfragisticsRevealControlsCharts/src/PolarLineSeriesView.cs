using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Shapes;
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// A view for the polar line series.
    /// </summary>
    internal class PolarLineSeriesView : PolarLineSeriesBaseView
    {
        #region Private Properties

        protected PolarLineSeries PolarLineModel { get; set; }

        #endregion

        #region Internal Members

        /// <summary>
        /// The field is internal rather than private, so other types in the assembly can reach the
        /// path directly.
        /// </summary>
        internal Path polyline = new Path();

        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="PolarLineSeriesView"/> class.
        /// </summary>
        /// <param name="model">The model.</param>
        public PolarLineSeriesView(PolarLineSeries model)
            : base(model)
        {
            PolarLineModel = model;
        }

        #endregion Constructor

        #region Public Methods

        /// <summary>
        /// Attaches the UI.
        /// </summary>
        /// <param name="rootCanvas">The root canvas.</param>
        public override void AttachUI(Canvas rootCanvas)
        {
            base.AttachUI(rootCanvas);

            // The path is detached first because a WPF element can have only one parent. This lets
            // AttachUI move it to a new canvas.
            polyline.Detach();
            rootCanvas.Children.Add(polyline);
            // The polyline is flagged as the series' main geometry visual.
            VisualInformationManager.SetIsMainGeometryVisual(this.polyline, true);

            if (!IsThumbnailView)
            {
                // Thumbnail views skip the immediate render on attach.
                Model.RenderSeries(false);
            }
        }

        #endregion Public Methods

        #region Internal Methods

        /// <summary>
        /// Clears the polar line.
        /// </summary>
        internal void ClearPolarLine()
        {
            // The path stays in the canvas with empty geometry, ready for the next
            // RenderPolarLine.
            polyline.Data = null;
        }

        /// <summary>
        /// Renders the polar line.
        /// </summary>
        /// <param name="points">The points.</param>
        /// <param name="resolution">The resolution.</param>
        internal void RenderPolarLine(List<Point> points, double resolution)
        {
            PolarLineModel.CurrentRenderer.Render(this.polyline, points, resolution);
        }

        protected internal override void ExportViewShapes(object svd)
        {
            base.ExportViewShapes(svd);

            // This uses the same "polarShape"/"Main" keys as the polar area outline, so both
            // series export their line under one name.
            this.Model.SeriesVisualDataManager.ExportPathData(svd, this.polyline, "polarShape", new string[] { "Main" });
        }

        #endregion Internal Methods
    }
}
