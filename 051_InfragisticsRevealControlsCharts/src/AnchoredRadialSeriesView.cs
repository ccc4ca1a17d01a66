/*
 * Presents an anchored radial series on a canvas. The constructor pairs the view with its series,
 * a trend line manager and a bucket calculator built over this view. AttachUI runs the base canvas
 * setup and then adds the trend line polyline. ApplyClipping sets or removes the canvas clip, and
 * UpdateTrendlineBrush rebinds the series' actual trend line brush.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// View for the anchored radial series. 
    /// </summary>
    internal class AnchoredRadialSeriesView : RadialBaseView
    {
        #region Public Properties

        /// <summary>
        /// Gets or sets the model.
        /// </summary>
        /// <value>
        /// The model.
        /// </value>
        public AnchoredRadialSeries AnchoredRadialModel { get; set; }

        #endregion Public Properties

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="AnchoredRadialSeriesView"/> class.
        /// </summary>
        public AnchoredRadialSeriesView(AnchoredRadialSeries model)
            : base(model)
        {
            this.AnchoredRadialModel = model as AnchoredRadialSeries;
            TrendLineManager = new RadialTrendLineManager();
            BucketCalculator = new AnchoredRadialBucketCalculator(this);
        }

        #endregion Constructor

        #region Internal Properties

        internal RadialTrendLineManager TrendLineManager { get; set; }

        #endregion Internal Properties

        #region Public Methods

        public override void AttachUI(Canvas rootCanvas)
        {
            base.AttachUI(rootCanvas);

            // Runs after base.AttachUI, so the trend line polyline joins the canvas once the base
            // view has finished its own setup of it.
            TrendLineManager.AttachPolyLine(rootCanvas, this.Model);
        }

        #endregion Public Methods

        #region Internal Methods

        internal void ApplyClipping(Rect viewportRect, Rect windowRect, Rect effectiveViewportRect, Rect contentViewport)
        {
            // When clipping is on, the value axis fills a new geometry group with its clip region
            // from the four rectangles, and that group replaces any earlier clip.
            if (AnchoredRadialModel.ClipSeriesToBounds)
            {
                GeometryGroup clipGroup = new GeometryGroup();
                AnchoredRadialModel.ValueAxis.DefineClipRegion(clipGroup, 
                    viewportRect, windowRect, effectiveViewportRect, contentViewport);
                this.RootCanvas.Clip = clipGroup;
            }
            else
            {
                // When clipping is off, a clip left by an earlier call is removed by clearing the
                // local value.
                if (this.RootCanvas.Clip != null)
                {
                    this.RootCanvas.ClearValue(UIElement.ClipProperty);
                }
            }
        }

        internal void UpdateTrendlineBrush()
        {
            // Clearing first drops the earlier binding. The actual brush then follows
            // TrendLineBrush when that is set and otherwise the series' ActualBrush, and this
            // choice holds until the method runs again.
            AnchoredRadialModel.ClearValue(AnchoredRadialSeries.ActualTrendLineBrushProperty);

            if (AnchoredRadialModel.TrendLineBrush != null)
            {
                AnchoredRadialModel.SetBinding(AnchoredRadialSeries.ActualTrendLineBrushProperty, new Binding("TrendLineBrush") { Source = AnchoredRadialModel });
            }
            else
            {
                AnchoredRadialModel.SetBinding(AnchoredRadialSeries.ActualTrendLineBrushProperty, new Binding("ActualBrush") { Source = AnchoredRadialModel });
            }
        }

        #endregion Internal Methods
    }
}
