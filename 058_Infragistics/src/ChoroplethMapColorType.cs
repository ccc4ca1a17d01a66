/*
 * Two choropleth color choices, Highest and Lowest, valued zero and one.
 */
namespace Infragistics {
	
	public enum ChoroplethMapColorType {
		Highest,
		Lowest
	}
}
