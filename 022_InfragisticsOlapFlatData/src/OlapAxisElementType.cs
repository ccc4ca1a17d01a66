namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represents the type of an olap axis element.
	/// </summary>
	public enum OlapAxisElementType
	{
		/// <summary>
		/// Unknown element type.
		/// </summary>
		None,

		/// <summary>
		/// The element is a hierarchy.
		/// </summary>
		Hierarchy,

		/// <summary>
		/// The element is the special measures dimension.
		/// </summary>
		Measure
	}
}
