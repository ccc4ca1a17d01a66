/*
 * Groups visualization settings. The map settings object is created once and cannot be replaced,
 * while ScatterMaps is null until it is assigned.
 */
namespace Reveal.Sdk
{
    public class VisualizationsConfiguration
    {
        private MapVisualizationsConfiguration _mapVisualizations = new MapVisualizationsConfiguration();

        internal VisualizationsConfiguration()
        {
        }

        public MapVisualizationsConfiguration Maps
        {
            get
            {
                return _mapVisualizations;
            }
        }

        public ScatterMapVisualizationsConfiguration ScatterMaps { get; set; }
    }
}
