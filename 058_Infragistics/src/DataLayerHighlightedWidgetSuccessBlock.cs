using System; using Infragistics;using Infragistics.ReportPlus.DataLayer;namespace Infragistics {
	
	/// <summary>
	/// Results of a highlighted selection request.
	/// A table result is also returned with the main data to show as well as a table result with the data to be highlighted.
	/// </summary>
	[DontTranslate]
	public delegate void DataLayerHighlightedWidgetSuccessBlock(IDataTableResult data, IDataTableResult highlightedData);

}
