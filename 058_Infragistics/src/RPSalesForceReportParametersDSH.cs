/*
 * Specializes RPParametersDSH for Salesforce reports by overriding only the description and
 * preview texts, each read from a Salesforce-specific localization key.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal.Api.Dialogs.Helpers;
using Reveal.UI.Core.UI.Grids.Columns;

namespace Infragistics
{
    public class RPSalesForceReportParametersDSH : RPParametersDSH
    {
        /// <summary>
        /// Adds no state of its own, so every argument passes unchanged to the base constructor.
        /// </summary>
        public RPSalesForceReportParametersDSH(MetadataItem metadataItem, CPGridViewColumnDefinition columnDefinition, ExecutionBlock parameterChanged, ExecutionBlock previewDataClicked) :
            base(metadataItem, columnDefinition, parameterChanged, previewDataClicked)
        {
        }

        public override string GetDescriptionText()
            => NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SalesForceParamsMessage);

        public override string GetPreviewText()
            => NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SalesForceReportPreview);
    }
}
