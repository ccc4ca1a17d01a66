/*
 * Adapts the SQL Server provider for Azure SQL. It keeps the inherited query behavior, reports the
 * Azure SQL key as both its provider key and its id, and builds its metadata provider from that
 * key.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql
{
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Api.Contexts;
    using Infragistics.ReportPlus.DataLayer.Engine;
    using Infragistics.ReportPlus.DataLayer.Providers.MsSql.Api;
    using Microsoft.Data.SqlClient;

    public class AzureSqlProvider : MsSqlServerProvider
    {
        public AzureSqlProvider()
            : base()
        {
        }

        public override string ProviderKey => ProviderKeys.AzureSQLProviderKey;

        public override string GetProviderId()
        {
            return this.ProviderKey;
        }

        public override IMetadataProvider GetMetadataProvider()
        {
            return new MsSqlServerMetadataProvider(this.ProviderKey, false, true, true);
        }

        protected override bool SupportAnonymousAuthentication(DataLayer.IDataLayerContext context, DashboardModel.BaseDataSource ds)
        {
            // Returns false for every context and data source, so this provider never accepts
            // anonymous authentication.
            return false;
        }
    }
}
