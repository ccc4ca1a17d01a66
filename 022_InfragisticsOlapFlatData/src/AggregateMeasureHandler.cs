namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represents the method that will handle the AggregateMeasure event of the FlatDataSource
	/// </summary>
	public delegate void AggregateMeasureHandler(object sender, AggregateMeasureEventArgs e);
}
