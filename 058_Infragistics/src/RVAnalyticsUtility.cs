/*
 * Per-context analytics hook object whose logging methods all have empty bodies, so every call
 * does nothing unless a subclass overrides it. An instance is built with a context id and is found
 * through the context manager under ContextManagerKey.
 */
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RVAnalyticsUtility
    {
        
        /// <summary>
        /// Key under which the context manager must hold this context's instance for Instance to
        /// find it.
        /// </summary>
        public static readonly string ContextManagerKey = "RVAnalyticsUtility";

        private string _contextId;

        /// <summary>
        /// Exposed only to subclasses, which can use it to tie their logging to the context.
        /// </summary>
        protected string ContextId
        {
            get { return _contextId; }
        }

        /// <summary>
        /// Casts the object registered under ContextManagerKey, so it must be this type or a
        /// subclass or the cast throws InvalidCastException.
        /// </summary>
        public static RVAnalyticsUtility Instance(string contextId)
        {
           return (RVAnalyticsUtility)CPContextManager.ResolveManager(contextId, RVAnalyticsUtility.ContextManagerKey);
        }

        public RVAnalyticsUtility(string contextId)
        {
            _contextId = contextId;
        }

        virtual public void LogDashboardUndo()
        {
            
        }

        virtual public void LogDashboardRedo()
        {
    
        }

        /// <summary>
        /// The theme value reaches overrides only; the base ignores it.
        /// </summary>
        virtual public void LogDashboardChangedTheme(string newTheme)
        {
            
        }

        virtual public void LogDashboardChangedLayout()
        {
           
        }

        virtual public void LogDashboardRefreshed() {
        
        }

        virtual public void LogDashboardExportedToImage()
        {
            
        }

        /// <summary>
        /// The data source type text is passed through to overrides; the base ignores it.
        /// </summary>
        virtual public void LogUsedDataSource(string dsType)
        {
            
        }


        virtual public void LogCreatedWidget(string widgetType)
        {
            
        }

        virtual public void LogAddedWidget()
        {
           
        }

        virtual public void LogRemovedWidget()
        {
            
        }

        virtual public void LogDuplicatedWidget()
        {
            
        }

        virtual public void LogCopiedWidget()
        {
           
        }

        virtual public void LogPastedWidget()
        {
            
        }

        virtual public void LogMaximizedWidget() {
        
        }

        
        virtual public void LogStartedDataBlend()
        {
            
        }


        virtual public void LogAddedDataBlend()
        {
           
        }

        /// <summary>
        /// The expiration value is handed to overrides unchanged; the base does nothing with it.
        /// </summary>
        virtual public void LogUpdatedRefreshInterval(int expiration)
        {
           
        }

        virtual public void LogAddedDataSource()
        {

        }

        virtual public void LogUpdatedCalculatedField()
        {

        }

        /// <summary>
        /// The one-line members from here on keep the same empty-body pattern as those above.
        /// </summary>
        virtual public void LogAddedFilter() { }

        virtual public void LogChangedVisualizationType() { }

        virtual public void LogRefreshedWidgetEditor() { }

        virtual public void LogRemovedFilter() { }

        virtual public void LogChangedDataSource() { }

        virtual public void LogChangedGlobalFilter() { }

        virtual public void LogConnectedAzureML() { }

        virtual public void LogConnectedBigQueryML() { }

        virtual public void LogAnnotatedImage() { }

        virtual public void LogLinkedDashboard() { }

        virtual public void LogDrilledDown() { }

        virtual public void LogDrilledUp() { }

        virtual public void LogWidgetEditorUndo() { }

        virtual public void LogWidgetEditorRedo() { }

        virtual public void LogDisabledForecasting() { }

        virtual public void LogEnabledForecasting() { }

        virtual public void LogDisabledLinearRegression() { }

        virtual public void LogEnabledLinearRegression() { }

        virtual public void LogDisabledOutliers() { }

        virtual public void LogEnabledOutliers() { }

        virtual public void LogExportedDashboard() { }
        /// <summary>
        /// Carries the export format text, while LogExportedDashboard carries no detail.
        /// </summary>
        virtual public void LogExportedFormat(string exportFormat) { }
        virtual public void LogSavedDashboard() { }
        virtual public void LogSavedAsDashboard() { }
    }
}
