namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represents the method that will handle the InitializeMeasureDescriptor event of the FlatDataSource.
	/// </summary>
	public delegate void InitializeMeasureDescriptorHandler(object sender, InitializeMeasureDescriptorEventArgs e);
}
