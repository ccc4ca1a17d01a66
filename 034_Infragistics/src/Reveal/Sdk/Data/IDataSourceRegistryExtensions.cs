using Infragistics.ReportPlus.DataLayer.Providers.MsSql;
using Reveal.Sdk.Data.Microsoft.SqlServer;
using Reveal.Engine.Api;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// Contains extension methods to interact with the <see cref="IDataSourceRegistry"/>, a component for concrete connectors that add data
    /// sources (<see cref="IDataSourceRegistry.AddDataSource(Infragistics.ReportPlus.DataLayer.IProviderBase, IRVDataSourceFactory)"/>) to
    /// the Reveal SDK by registering the involved database driver and/or other components.
    /// </summary>
    public static class IDataSourceRegistryExtensions
    {
        /// <summary>
        /// Registers the Microsoft SQL Server and Azure SQL data sources in the Reveal SDK.
        /// </summary>
        /// <typeparam name="T">The type of RevealSdkContext builder that this method extends.</typeparam>
        /// <param name="b">The current RevealSdkContext builder.</param>
        /// <returns>A RevealSdkContext builder that can be used to further configure the Reveal SDK.</returns>
        public static T RegisterMicrosoftSqlServer<T>(this T b) where T : IDataSourceRegistry
        {
            // The provider and its factory are registered as a pair, so saved definitions with
            // this provider are turned back into RVSqlServerDataSource objects by this factory.
            b.AddDataSource(
                new MsSqlServerProvider(),
                new SqlServerDataSourceFactory());

            // Azure SQL gets its own provider and factory, so its definitions come back as the
            // Azure types rather than the plain SQL Server ones.
            b.AddDataSource(
                new AzureSqlProvider(),
                new AzureSqlDataSourceFactory());

            return b;
        }
    }
}
