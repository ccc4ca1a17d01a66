namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represents a method that will handle the InitializeOlapAxisElementDescriptor event of the FlatDataSource.
	/// </summary>
	public delegate void InitializeOlapAxisElementDescriptorHandler(object sender, InitializeOlapAxisElementDescriptorEventArgs e);
}
