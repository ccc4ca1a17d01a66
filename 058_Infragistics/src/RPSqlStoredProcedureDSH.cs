/*
 * Supplies localized description and preview text for a parameter screen, using function wording
 * when the metadata item is in the functions group and stored-procedure wording otherwise.
 */
using System.Runtime.CompilerServices;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPSqlStoredProcedureDSH : RPParametersDSH
    {
        /// <summary>
        /// Adds no state of its own; every argument goes unchanged to the base class, which holds
        /// the metadata item read below.
        /// </summary>
        public RPSqlStoredProcedureDSH(Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, CPGridViewColumnDefinition columnDefinition, ExecutionBlock parameterChanged, ExecutionBlock previewDataClicked) : base(metadataItem, columnDefinition, parameterChanged, previewDataClicked)
        {

        }

        public override string GetDescriptionText()
        {
            // Any group other than functions, including unrecognized ones, falls through to the
            // stored-procedure message.
            if (this._metadataItem.GroupId == RPSqlMetadataBrowserViewController.FunctionsGroupId)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlFunctionParamsMessage);
            }
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlStoredProcParamsMessage);
        }

        public override string GetPreviewText()
        {
            // Uses the same group test as GetDescriptionText, so the description and preview texts
            // always agree.
            if (this._metadataItem.GroupId == RPSqlMetadataBrowserViewController.FunctionsGroupId)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlFunctionPreview);
            }
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlProcedurePreview);
        }

    }
}
