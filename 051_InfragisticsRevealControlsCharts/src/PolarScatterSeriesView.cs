using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// A view for the polar scatter series.
    /// </summary>
    internal class PolarScatterSeriesView : PolarBaseView
    {
        #region Private Properties

        protected PolarScatterSeries PolarScatterModel { get; set; }

        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="PolarScatterSeriesView"/> class.
        /// </summary>
        /// <param name="model">The model.</param>
        public PolarScatterSeriesView(PolarScatterSeries model)
            : base(model)
        {
            PolarScatterModel = model;
        }

        #endregion Constructor

        #region Public Methods

        /// <summary>
        /// Attaches the UI.
        /// </summary>
        /// <param name="rootCanvas">The root canvas.</param>
        public override void AttachUI(Canvas rootCanvas)
        {
            // This view adds no shapes of its own. Attaching only sets up the base view and,
            // outside thumbnails, triggers a render.
            base.AttachUI(rootCanvas);

            if(!IsThumbnailView)
            {
                Model.RenderSeries(false);
            }
        }

        #endregion Public Methods
    }
}
