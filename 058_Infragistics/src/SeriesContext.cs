/*
 * Names a map series and holds its type and data list, which the map uses for heat series.
 */
namespace Infragistics
{
	
	public class SeriesContext
	{
		public string Name;
		public MapSeriesType Type;
		public CPList DataSource;
		public int SeriesIndex;
		public bool IsHighlight;
		public SeriesContext(string seriesName, MapSeriesType seriesType)
		{
			this.Name = seriesName;
			this.Type = seriesType;
			this.DataSource = new CPList();
		}
	}
	
}
