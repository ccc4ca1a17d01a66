/*
 * Gives callback-based metadata access for a provider: the root and children of a data source,
 * parameters and their values, provider metadata, extra metadata for an account, and processing of
 * a cloud file. Each member returns a TaskHandle and sends its result to a handler or success
 * block. The factory creates a client for a given provider key.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public interface IMetadataProviderNativeClient
    {
        TaskHandle GetAdditionalMetadata(
            BaseDataSource dataSource,
            string parameter,
            AccountMetadata accountMetadata,
            ObjectBlock handler,
            ObjectBlock errorHandler);

        TaskHandle GetChildren(
            BaseDataSource dataSource,
            MetadataItem metadataItem,
            bool forceRefresh,
            ObjectBlock handler,
            ObjectBlock errorHandler);

        /// <summary>
        /// This GetChildren overload omits forceRefresh.
        /// </summary>
        TaskHandle GetChildren(
            BaseDataSource dataSource,
            MetadataItem metadataItem,
            ObjectBlock handler,
            ObjectBlock errorHandler);

        TaskHandle GetParameters(
            BaseDataSource dataSource,
            MetadataItem metadataItem,
            ObjectBlock handler,
            ObjectBlock errorHandler);

        /// <summary>
        /// parametersContext passes a CPList alongside the name of the parameter whose values are
        /// requested.
        /// </summary>
        TaskHandle GetParameterValues(
            BaseDataSource dataSource,
            BaseDataSourceItem dsItem,
            string parameterName,
            CPList parametersContext,
            ObjectBlock handler,
            ObjectBlock errorHandler);

        TaskHandle GetProviderMetadata(
            ObjectBlock handler,
            ObjectBlock errorHandler);

        /// <summary>
        /// GetRoot takes a DataLayerErrorBlock for errors, while the other members take an
        /// ObjectBlock.
        /// </summary>
        TaskHandle GetRoot(
            BaseDataSource dataSource,
            ObjectBlock success,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler);

        /// <summary>
        /// This member takes only a success block, so it has no error callback.
        /// </summary>
        TaskHandle ProcessCloudFileItem(
            BaseDataSource dataSource,
            CloudFile cloudFile,
            ObjectBlock success);
    }

    public interface IMetadataProviderNativeClientFactory
    {
        IMetadataProviderNativeClient CreateForProvider(string providerKey);
    }
}
