namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// This is the shared base for the polar line and polar area views. It only keeps the model
    /// typed as PolarLineSeriesBase.
    /// </summary>
    internal class PolarLineSeriesBaseView : PolarBaseView
    {
        #region Private Properties
        private PolarLineSeriesBase PolarLineBaseModel { get; set; }
        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="PolarLineSeriesBaseView"/> class.
        /// </summary>
        /// <param name="model">The model.</param>
        public PolarLineSeriesBaseView(PolarLineSeriesBase model)
            : base(model)
        {
            PolarLineBaseModel = model;
        }
        #endregion
    }
}
