/*
 * Passes a complex type's namespace and name unchanged to its base type.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	public class ODataComplexType : ODataBaseType
	{

		public ODataComplexType (string theNamespace, string name )
			: base (theNamespace, name)
		{
		}
	}
}
