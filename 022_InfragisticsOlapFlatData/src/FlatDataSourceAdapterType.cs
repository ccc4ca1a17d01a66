namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represents the type of the internal adapter used to connect to the data source and retrieve the data.
	/// </summary>
	public enum FlatDataSourceAdapterType
	{
		/// <summary>
		/// The SQL adapter will be used.
		/// </summary>
		Sql,
		
		/// <summary>
		/// The OleDb adapter will be used.
		/// </summary>
		OleDb
	}
}
