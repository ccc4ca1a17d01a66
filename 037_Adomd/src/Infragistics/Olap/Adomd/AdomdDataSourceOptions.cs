/*
 * Options that add only a connection string to the MDX options; its internal setter lets the
 * settings object change it in place.
 */
using Infragistics.Olap.Xmla;
using Infragistics.Olap.Core;
using Infragistics.Olap.Mdx;

namespace Infragistics.Olap.Adomd
{
	internal class AdomdDataSourceOptions : MdxDataSourceOptions
	{
		public AdomdDataSourceOptions(string connectionString)
		{
			this.ConnectionString = connectionString;
		}

		public string ConnectionString { get; internal set; }
	}
}
