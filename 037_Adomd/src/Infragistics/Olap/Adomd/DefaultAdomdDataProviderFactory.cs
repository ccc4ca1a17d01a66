/*
 * Factory that returns a new provider on each call, each built from the same connection string.
 */
using Infragistics.Olap.Core;

namespace Infragistics.Olap.Adomd
{
	internal class DefaultAdomdDataProviderFactory : IOlapDataProviderFactory
    {
        /// <summary>
        /// Captured once at construction, so later edits to the options' ConnectionString are not
        /// seen here.
        /// </summary>
        string _connectionString;
        public DefaultAdomdDataProviderFactory(string connectionString)
		{
            _connectionString = connectionString;
		}

        public IOlapDiscoverDataProvider CreateDataProvider()
        {
            return new Core.AdomdDataProvider(_connectionString);
        }
    }
}
