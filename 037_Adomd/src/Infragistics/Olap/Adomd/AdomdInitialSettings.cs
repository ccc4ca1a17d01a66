/*
 * Public settings that store an AdomdDataSourceOptions in the inherited Options slot and expose
 * its connection string, so edits made here reach the same options object the data source
 * receives.
 */
using Infragistics.Olap.Xmla;
using Infragistics.Olap.Core;
using Infragistics.Olap.Mdx;
using System.Xml.Serialization;

namespace Infragistics.Olap.Adomd
{
	public class AdomdInitialSettings : MdxInitialSettings
	{
		public AdomdInitialSettings()
			: this(string.Empty)
		{
		}

		public AdomdInitialSettings(string connectionString)
		{
			this.Options = new AdomdDataSourceOptions(connectionString);
		}

		internal AdomdDataSourceOptions AdomdOptions
		{
			get
			{
				// Uses "as", so this returns null instead of throwing when Options holds another
				// type.
				return this.Options as AdomdDataSourceOptions;
			}
		}

		public string ConnectionString
		{
			get { return this.AdomdOptions.ConnectionString; }
			set { this.AdomdOptions.ConnectionString = value; }
		}


	}
}
