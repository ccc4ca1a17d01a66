/*
 * Base for named metadata elements: it stores namespace and name and computes QualifiedName once,
 * e.g. "NS" and "Order" give "NS.Order", while a null or empty namespace gives "Order".
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	public class ODataQualifiedElement
	{
		public string Namespace { get; private set; }

		public string Name { get; private set; }

		public string QualifiedName { get; private set; }

		public ODataQualifiedElement(string theNamespace, string name)
		{
			this.Namespace = theNamespace;
			this.Name = name;

			if (this.Namespace == null || this.Namespace.Length == 0)
			{
				this.QualifiedName = this.Name;
			}
			else
			{
				this.QualifiedName = this.Namespace + "." + this.Name;
			}
		}
	}
}
