namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represents a method that will handle the InitializeHierarchyDescriptor event of the FlatDataSource.
	/// </summary>
	public delegate void InitializeHierarchyDescriptorHandler(object sender, InitializeHierarchyDescriptorEventArgs e);
}
