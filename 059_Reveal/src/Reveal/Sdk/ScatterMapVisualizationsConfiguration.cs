/*
 * Carries the map imagery settings for scatter maps, and the values are fixed at construction. The
 * OpenStreetMap factory passes no token and sets the tile URL through the private setter.
 */
namespace Reveal.Sdk
{
    public class ScatterMapVisualizationsConfiguration
    {
        public RVMapImageryType MapImageryType { get; private set; }

        public string MapImageryProviderToken { get; private set; }

        public string MapImageryUrl { get; private set; }

        public ScatterMapVisualizationsConfiguration(RVMapImageryType mapImageryType, string token)
        {
            MapImageryType = mapImageryType;
            MapImageryProviderToken = token;
        }

        public static ScatterMapVisualizationsConfiguration CreateOpenStreetMapConfiguration(string url)
        {
            return new ScatterMapVisualizationsConfiguration(RVMapImageryType.OpenStreetMap, null)
            {
                MapImageryUrl = url,
            };
        }
    }
}
