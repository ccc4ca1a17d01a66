/*
 * Static wrapper that fetches service metadata from a swagger URL using the data layer context for
 * the given contextId. It forwards success and error results to the caller's blocks and returns
 * the task handle.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.ML;

namespace Infragistics
{
    public class RPMachineLearningService
    {
        public static TaskHandle GetAzureServiceMetadata(string contextId, string swaggerUrl, ObjectBlock successHandler,
            ObjectBlock errorHandler)
        {
            return AzureServiceMetadataClient.GetServiceMetadata(DataLayerContextManager.Context(contextId), swaggerUrl,
                delegate (object o)
            {
                successHandler(o);
            }, delegate (ReportPlusError e)
            {
                errorHandler(e);
            });
        }
    }
}
