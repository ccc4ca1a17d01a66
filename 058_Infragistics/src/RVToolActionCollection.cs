/*
 * Typed collection of tool actions, built with its owning object and property name.
 */
namespace Infragistics
{
	public class RVToolActionCollection: BaseCollection<RVToolAction>
	{
		public RVToolActionCollection(object parent, string propertyName) : base(parent, propertyName)
		{

		}
	}
}
