namespace Infragistics
{
    /// <summary>
    /// Odata function dynamic source view
    /// </summary>
    public class RPOdataFunctionDSH : RPParametersDSH
    {
    /// <summary>
    /// Initializes a new instance of the <see cref="RPOdataFunctionDSH"/> class.
    /// </summary>
    /// <param name="metadataItem">The metadata item.</param>
    /// <param name="columnDefinition">The column definition.</param>
    /// <param name="parameterChanged">The parameter changed.</param>
    /// <param name="previewDataClicked">The preview data clicked.</param>
        public RPOdataFunctionDSH(Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, CPGridViewColumnDefinition columnDefinition, ExecutionBlock parameterChanged, ExecutionBlock previewDataClicked) : base(metadataItem, columnDefinition, parameterChanged, previewDataClicked)
        {
        }

        #region implement abstract methods in base class

        /// <summary>
        /// Gets the description text.
        /// </summary>
        /// <returns></returns>
        public override string GetDescriptionText()
        {
            // Resolved through the localization key on every call rather than cached in a field,
            // so this view keeps no text of its own and the base view receives whatever the key
            // currently maps to.
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ODataParamsMessage);
        }

        /// <summary>
        /// Gets the preview text.
        /// </summary>
        /// <returns></returns>
        public override string GetPreviewText()
        {
            // This key is the only preview-specific part of this view; the previewDataClicked
            // callback passed to the base constructor is left to the base view.
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ODataFunctionPreview);
        }

        #endregion
    }
}
