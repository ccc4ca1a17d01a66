/*
 * Turns error objects into short user-facing text and offers small per-context UI lookups: the
 * top-most view, default formatting specs by data type, icon images, a scope-upgrade check and
 * watermark labels. GetErrorMessage picks a message by error type and code. When the result is
 * blank it falls back to the error's string form, and it trims anything longer than 300 characters
 * with an ellipsis. The context-based helpers reach per-context managers through the context id.
 */
using System;
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.DataModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class RPUIUtility
    {
        private static readonly int ALERT_TEXT_MAX_LENGTH = 300;

        /// <summary>
        /// Passes no provider, so an unsupported-provider error falls through to the error's own
        /// message.
        /// </summary>
        public static string GetErrorMessage(string contextId, object error)
        {
            return GetErrorMessage(contextId, error, null);
        }

        public static string GetErrorMessage(string contextId, object error, string provider)
        {
            string errorMessage = "";
            // CloudError is tested before ReportPlusError, so an object matching both takes this
            // branch; a blank message falls back to the native error's text.
            if (error is CloudError)
            {
                CloudError cloudError = (CloudError)error;
                errorMessage = cloudError.ErrorMessage;
                if(CPStringUtility.IsBlank(errorMessage) && cloudError.NativeError != null)
                {
                    errorMessage = NativeStringUtility.NativeErrorMessage(cloudError.NativeError);
                }
                
            }
            else if (error is ReportPlusError)
            {
                ReportPlusError dashboardError = (ReportPlusError)error;
                ReportPlusErrorCode errorCode = dashboardError.ErrorCode;
                // With a null provider this case is skipped and the chain continues past the
                // cloud-file and not-found checks to the generic branch, which uses the error's
                // own message.
                if ((int)errorCode == (int)ReportPlusErrorCode.UNSUPPORTED_PROVIDER && provider != null)
                {
                    DatasourceUIMetadata rpds = DatasourceUIMetadataRegistry.Instance(contextId).GetMetadataForProvider(provider);
                    // Prefixes the provider's display name, or the localized dashboard word when
                    // no metadata is registered for the provider.
                    errorMessage = GetProviderName(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Dashboard), rpds) + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DatasourceNotInWeb);
                }
                else if ((int)errorCode == (int)ReportPlusErrorCode.CLOUD_FILE_ERROR)
                {
                    // Puts the cloud file name from the error's additional info in place of the %@
                    // placeholder in the localized text.
                    errorMessage = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SharedFileAccessFailed), "%@", dashboardError.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_FILE_NAME));
                }
                else if ((int)errorCode == (int)ReportPlusErrorCode.FILE_NOT_FOUND)
                {
                    errorMessage = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FileNotFound);
                }
                else
                {
                    errorMessage = dashboardError.ErrorMessage;
                    if (CPStringUtility.IsBlank(errorMessage) && dashboardError.NativeError != null)
                    {
                        errorMessage = NativeStringUtility.NativeErrorMessage(dashboardError.NativeError);
                    }
                }
            }
            else if (error is string)
            {
                errorMessage = (string)error;
            }
            // Catches unknown error types and blank results from every branch by using the error's
            // string form.
            if(CPStringUtility.IsBlank(errorMessage))
            {
                errorMessage = NativeStringUtility.ToString(error);
            }
            // Null or empty text skips truncation, since TruncateMessage reads Length.
            if (!CPStringUtility.IsNullOrEmpty(errorMessage))
            {
                return TruncateMessage(errorMessage, ALERT_TEXT_MAX_LENGTH);
            }
            return errorMessage;
        }

        private static string GetProviderName(string defautValue, DatasourceUIMetadata rpds)
        {
            string name = defautValue;
            if (rpds != null)
            {
                name = DatasourceUIMetadata.GetProviderName(rpds.ProviderKey);
            }
            return name;
        }

        public static string TruncateMessageForAlert(string str)
        {
            return TruncateMessage(str, RPUIUtility.ALERT_TEXT_MAX_LENGTH);
        }

        /// <summary>
        /// Keeps length - 3 characters and adds "...", so the result is exactly length long; with
        /// 300, a 350-character message becomes its first 297 characters plus the ellipsis. str
        /// must not be null.
        /// </summary>
        private static string TruncateMessage(string str, int length)
        {
            if (str.Length > length)
            {
                return NativeStringUtility.Substring(str, 0, length - 3) + "...";
            }
            else
            {
                return str;
            }
        }

        /// <summary>
        /// Uses the top view controller known to the popup manager, or the context's root view when
        /// that controller is null.
        /// </summary>
        public static CPViewBase GetTopMostView(string contextId)
        {
            ViewControllerBase vc = (ViewControllerBase)CPPopupManager.Manager(contextId).GetTopMostViewController().TopViewController;
            if (vc != null)
            {
                return vc.View;

            }
            else
            {
                return RVUtility.RootView(contextId);
            }
        }

        /// <summary>
        /// useAppInstance selects the application-wide defaults; otherwise the user formatting
        /// settings resolved for the context are used.
        /// </summary>
        public static DateFormattingSpec GetDefaultDateAggregationFormattingSpec(string contextId, string fieldName, DashboardDataType dataType, DashboardDateAggregationType dateAggregationType, bool useAppInstance)
        {
            if (useAppInstance)
            {
                return FormattingDefaultSettings.AppInstance().GetDefaultDateAggregationFormattingSpec(dataType, dateAggregationType);
            }
            return RVUtility.Utility(contextId).ResolveUserFormattingSettings().GetDefaultDateAggregationFormattingSpec(dataType, dateAggregationType);
        }

        public static FormattingSpec GetDefaultFormattingSpec(string contextId, string fieldName, DashboardDataType dataType)
        {
            return RVUtility.Utility(contextId).ResolveUserFormattingSettings().GetDefaultFormattingSpec(dataType);
        }

        public static DateFormattingSpec GetDefaultDateAggregationFormattingSpecForStandardHierarchy(string contextId, string fieldName, DashboardDataType dataType, DashboardDateAggregationType dateAggregationType)
        {
            return RVUtility.Utility(contextId).ResolveUserFormattingSettings().GetDefaultDateAggregationFormattingSpecForStandardHierarchy(dataType, dateAggregationType);
        }

        public static CPImage GetImageFromIcon(SdkImageIcon icon)
        {
            // Source is cast to BitmapSource, so an icon whose source is another image type throws
            // InvalidCastException.
            return CPImage.CreateWithImage((System.Windows.Media.Imaging.BitmapSource)icon.Source);
        }

        public static bool ShouldShowIncrementScopes(ReportPlusError error, string contextId)
        {
            if (error == null)
            {
                return false;
            }
            string providerId = error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_ID);
            // True only for a cloud API permission error that carries a provider id which the
            // context recognizes as a login provider.
            return error.ErrorCode == ReportPlusErrorCode.CLOUD_API_PERMISSION_ISSUE
                && providerId != null
                && RVUtility.Utility(contextId).IsLoginProviderIdentifier(providerId);
        }

        public static string GetWatermarkLabel(DashboardWatermarkType watermarkType)
        {
            switch (watermarkType)
            {
                case DashboardWatermarkType.Trial:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Trial);
                case DashboardWatermarkType.GracePeriod:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Unlicensed);
            }
            // Any watermark type other than the two handled yields null.
            return null;
        }
    }
}
