// Compile-only stand-in for the outside dashboard SDK's data-source classes (Reveal.Sdk.Data and
// Reveal.Sdk.Data.Microsoft.SqlServer: data sources and items, credentials, provider interfaces, in-memory data,
// the data-source registry and its SQL Server registration): the members 011, 010 and 002 set or call. 034's and
// 059's copies of these need the SDK's missing core, so they are not built here.
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Reveal.Sdk.Data
{
    public interface IRVAuthenticationProvider
    {
    }

    public interface IRVDataSourceProvider
    {
    }

    public interface IRVDataProvider
    {
    }

    public interface IRVInMemoryData
    {
    }

    public abstract class RVInMemoryData : IRVInMemoryData
    {
        public abstract IEnumerable<IEnumerable<object>> GetData();
        public abstract IEnumerable<RVSchemaColumn> GetSchema();
    }

    public enum RVSchemaColumnType { Text, Number, DateTime, Date, Time }

    public class RVSchemaColumn
    {
        public RVSchemaColumn(string name, string label, RVSchemaColumnType type)
        {
            Name = name;
            Label = label;
            Type = type;
        }

        public string Name { get; }
        public string Label { get; }
        public RVSchemaColumnType Type { get; }
    }

    public interface IRVDataSourceCredential
    {
    }

    public class RVUsernamePasswordDataSourceCredential : IRVDataSourceCredential
    {
        public RVUsernamePasswordDataSourceCredential(string userName, string password, string domain)
        {
            UserName = userName;
            Password = password;
            Domain = domain;
        }

        public string UserName { get; }
        public string Password { get; }
        public string Domain { get; }
    }

    public abstract class RVDashboardDataSource
    {
        public string Id { get; set; }
        public string Title { get; set; }
        public int DefaultRefreshRate { get; set; }
    }

    public abstract class RVDataSourceItem
    {
        protected RVDataSourceItem(RVDashboardDataSource dataSource) { DataSource = dataSource; }

        public RVDashboardDataSource DataSource { get; }
        public string Id { get; set; }
        public string Title { get; set; }
        public string Description { get; set; }
        public int DefaultRefreshRate { get; set; }
    }

    public class RVInMemoryDataSourceItem : RVDataSourceItem
    {
        public RVInMemoryDataSourceItem(RVDashboardDataSource dataSource) : base(dataSource) { }
    }

    public class RevealDataSources
    {
        public RevealDataSources(List<object> dataSources, List<object> dataSourceItems, bool useDataInDashboard)
        {
            DataSources = dataSources;
            DataSourceItems = dataSourceItems;
            UseDataInDashboard = useDataInDashboard;
        }

        public List<object> DataSources { get; }
        public List<object> DataSourceItems { get; }
        public bool UseDataInDashboard { get; }
    }

    public interface IDataSourceRegistry
    {
    }

    internal class DataSourceRegistry : IDataSourceRegistry
    {
    }

    public static class IDataSourceRegistryExtensions
    {
        public static T RegisterMicrosoftSqlServer<T>(this T registry) where T : IDataSourceRegistry => registry;
    }
}

namespace Reveal.Sdk.Data.Microsoft.SqlServer
{
    public class RVSqlServerDataSource : RVDashboardDataSource
    {
        public string Host { get; set; }
        public string Database { get; set; }
        public bool ProcessDataOnServerDefaultValue { get; set; }
        public bool ProcessDataOnServerReadOnly { get; set; }
    }

    public class RVSqlServerDataSourceItem : RVDataSourceItem
    {
        public RVSqlServerDataSourceItem(RVSqlServerDataSource dataSource) : base(dataSource) { }

        public string Table { get; set; }
        public string Schema { get; set; }
        public string CustomQuery { get; set; }
        public string Procedure { get; set; }
        public Dictionary<string, object> ProcedureParameters { get; set; }
    }
}
