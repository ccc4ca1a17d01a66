/*
 * Gives UI models a common way to report outcomes: each result is wrapped in a ModelResult whose
 * Status is success or error, then handed to an observer callback. The Create methods build
 * closures over the observer, so they can be passed as success or error callbacks to asynchronous
 * calls. ModelResult turns known ReportPlusError codes into user-facing text.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// Base model class for UI controller sessions
    /// </summary>
    public class ModelBase
    {
        /// <summary>
        /// Set only by the one-argument constructor; with the parameterless constructor, ContextId
        /// stays null.
        /// </summary>
        string _contextId;

        /// <summary>
        /// Read by the credential models when they pass the dashboard to account verification.
        /// </summary>
        public string DashboardId;
        public ModelBase()
        {

        }
        public ModelBase(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId
        {
            get { return _contextId; }
        }

        protected void ReportSuccess(ObjectBlock notifyObserver)
        {
            notifyObserver(CreateModelSuccess());
        }

        protected void ReportSuccess(ObjectBlock notifyObserver, object result)
        {
            notifyObserver(CreateModelSuccess(result));
        }

        protected void ReportError(ObjectBlock notifyObserver, object error)
        {
            notifyObserver(CreateModelError(error));
        }
        /// <summary>
        /// Returns a callback for APIs that signal success without a value; each call of it sends a
        /// new success result to the observer.
        /// </summary>
        protected ExecutionBlock CreateSuccessHandler(ObjectBlock notifyObserver)
        {
            return () =>
            {
                notifyObserver(CreateModelSuccess());
            };
        }

        protected ObjectBlock CreateErrorHandler(ObjectBlock notifyObserver)
        {
            return (object e) =>
            {
                notifyObserver(CreateModelError(e));
            };
        }

        /// <summary>
        /// Works like CreateErrorHandler but is typed for data layer calls, so the ReportPlusError
        /// ends up in Result, where GetMessageFromError can read it.
        /// </summary>
        protected Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock CreateDataLayerErrorHandler(ObjectBlock notifyObserver)
        {
            return (Infragistics.ReportPlus.DataLayer.ReportPlusError e) =>
            {
                notifyObserver(CreateModelError(e));
            };
        }

        protected ObjectBlock CreateErrorHandler()
        {
            return (object e) =>
            {
                CreateModelError(e);
            };
        }

        /// <summary>
        /// The result is captured when the handler is built, so every call of the handler reports
        /// that same object.
        /// </summary>
        protected ExecutionBlock CreateSuccessHandler(ObjectBlock notifyObserver, object result)
        {
            return () =>
            {
                notifyObserver(CreateModelSuccess(result));
            };
        }

        private ModelResult CreateModelSuccess(object result)
        {
            return new ModelResult(ModelResult.Success, result);
        }

        private ModelResult CreateModelSuccess()
        {
            return new ModelResult(ModelResult.Success);
        }

        private ModelResult CreateModelError(object error)
        {
            return new ModelResult(ModelResult.Error, error);
        }
    }

    #region ModelResult
    /// <summary>
    /// The result of a model callback
    /// </summary>
    public class ModelResult
    {
        /// <summary>
        /// Status strings that observers compare against; these two are the only values ModelBase
        /// assigns.
        /// </summary>
        public static String Success = "success";
        public static String Error = "error";

        public string Status { get; set; }

        public Object Result { get; set; }

        public ModelResult(string status, Object result) : this(status)
        {
            Result = result;
        }

        public ModelResult(string status)
        {
            Status = status;
        }

        /// <summary>
        /// Returns a user-friendly error message for ReportPlusError, or null in case of an
        /// error unsure for public consumption.
        /// </summary>
        public static String GetReportPlusErrorMessage(Infragistics.ReportPlus.DataLayer.ReportPlusError rpError)
        {
            // currently only for the subset of real errors we can deal with
            if (rpError.ErrorCode == Infragistics.ReportPlus.DataLayer.ReportPlusErrorCode.DigestAuthenticationFailed)
            {
                // Digest authentication failure and file-not-found get localized text. Any other
                // code falls back to the error's own message: a message such as "timeout" is
                // returned as is, and a blank message gives null.
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AuthenticationFailed);
            }
            else if (rpError.ErrorCode == Infragistics.ReportPlus.DataLayer.ReportPlusErrorCode.FileNotFound)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FileNotFound);
            }

            if (!CPStringUtility.IsBlank(rpError.ErrorMessage))
            {
                return rpError.ErrorMessage;
            }

            return null;
        }

        /// <summary>
        /// Returns a user-friendly error message for the error in this ModelResult, if error
        /// specific handling has been implemented for it.
        /// </summary>
        /// <returns></returns>
        public string GetMessageFromError()
        {
            // Only ReportPlusError results have message handling; any other Result, including
            // null, gives null.
            if (Result is Infragistics.ReportPlus.DataLayer.ReportPlusError)
            {
                return GetReportPlusErrorMessage((Infragistics.ReportPlus.DataLayer.ReportPlusError)Result);
            }

            return null;
        }
    }

    #endregion
}
