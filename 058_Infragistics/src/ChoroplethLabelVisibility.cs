/*
 * Which choropleth labels appear: none, only those with values, or all.
 */
namespace Infragistics {
	
	public enum ChoroplethLabelVisibility {
		None,
		HasValues,
		All
	}
}
