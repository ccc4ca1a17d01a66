namespace Infragistics
{
	/// <summary>
	/// Represents a collection of RVToolCommandArgument objects
	/// </summary>
	public class RVToolCommandArgumentCollection : BaseCollection<RVToolCommandArgument>
	{
		public RVToolCommandArgumentCollection(object parent, string propertyName)
			: base(parent, propertyName)
		{

		}
	}
}
