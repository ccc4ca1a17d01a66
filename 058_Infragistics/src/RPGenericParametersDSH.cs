/*
 * A parameters grid source that shows the description text it is given and offers no preview text.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPGenericParametersDSH : RPParametersDSH
    {
        /// <summary>
        /// Text for the description cell in section 0; it can be null.
        /// </summary>
        private readonly String descriptionText;

        public override String GetDescriptionText()
        {
            return descriptionText;
        }

        public override String GetPreviewText()
        {
            return null;
        }

        public RPGenericParametersDSH(MetadataItem metadataItem, CPGridViewColumnDefinition columnDefinition, ExecutionBlock parameterChanged, ExecutionBlock previewDataClicked, String descriptionText)
         : base(metadataItem, columnDefinition, parameterChanged, previewDataClicked)
        {
            this.descriptionText = descriptionText;
        }
    }
}
