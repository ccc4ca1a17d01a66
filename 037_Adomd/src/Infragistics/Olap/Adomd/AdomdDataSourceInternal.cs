/*
 * Provider-specific internal data source that keeps the ADOMD options it was built from and uses
 * their connection string to create its data provider factory.
 */
using Infragistics.Olap.Core;
using Infragistics.Olap.Xmla;

namespace Infragistics.Olap.Adomd
{
	internal class AdomdDataSourceInternal : MdxDataSourceInternal
	{
		public AdomdDataSourceInternal(AdomdDataSourceOptions options)
			: base(options)
		{
			this.AdomdSourceOptions = options;
		}

		public AdomdDataSourceOptions AdomdSourceOptions { get; private set; }

		protected override IOlapDataProviderFactory CreateOlapDataProviderFactory()
		{
			// The connection string is read when the factory is created, not in the constructor.
			return new DefaultAdomdDataProviderFactory(this.AdomdSourceOptions.ConnectionString);
		}
	}
}
