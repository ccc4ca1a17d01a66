/*
 * Three multiplicity cases for OData relationships: zero-or-one, exactly one, many.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	public enum ODataMultiplicity
	{
		ODataMultiplicityZeroOne = 0,
		ODataMultiplicityOne = 1,
		ODataMultiplicityMany = 2
	}
}
