/*
 * Typed collection of tool action event details, tied to its owning object and property name.
 */
namespace Infragistics
{
	public class RVToolActionEventDetailCollection: BaseCollection<RVToolActionEventDetail>
	{
		public RVToolActionEventDetailCollection(object parent, string propertyName) : base(parent, propertyName)
		{

		}
	}
}
