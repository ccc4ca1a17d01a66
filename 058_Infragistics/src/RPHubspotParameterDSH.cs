/*
 * Specializes the inherited parameters handler for HubSpot entities, supplying localized HubSpot
 * description and preview texts and letting callers turn the inherited preview-data button off and
 * on.
 */
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPHubspotParameterDSH : RPParametersDSH
    {
        public RPHubspotParameterDSH(MetadataItem metadataItem, CPGridViewColumnDefinition columnDefinition, ExecutionBlock parameterChanged, ExecutionBlock previewDataClicked)
            : base(metadataItem, columnDefinition, parameterChanged, previewDataClicked)
        {
        }

        /// <summary>
        /// Overrides the base description with the localized HubSpot entity-preview message.
        /// </summary>
        public override string GetDescriptionText()
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.HubspotEntityPreviewMessage);
        }

        public override string GetPreviewText()
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.HubspotEntityPreview);
        }

        /// <summary>
        /// Disables the inherited preview-data button; EnablePreview below undoes this.
        /// </summary>
        public virtual void DisablePreview()
        {
            _previewDataButton.Disable();
        }

        public virtual void EnablePreview()
        {
            _previewDataButton.Enable();
        }
    }
}
