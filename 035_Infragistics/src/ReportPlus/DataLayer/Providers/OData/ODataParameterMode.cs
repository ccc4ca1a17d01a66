/*
 * Direction of an OData parameter: input only, output only, or both.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	public enum ODataParameterMode
	{
		ODataParameterModeIn = 0,
		ODataParameterModeOut = 1,
		ODataParameterModeInOut = 2
	}
}
