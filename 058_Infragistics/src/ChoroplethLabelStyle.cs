/*
 * Four label styles for choropleth maps, from abbreviations to map colors.
 */
namespace Infragistics {
	
	public enum ChoroplethLabelStyle {
		Abbreviation,
		FullName,
		Values,
		MapColors
	}
}
