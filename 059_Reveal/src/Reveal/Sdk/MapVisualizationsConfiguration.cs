/*
 * Exposes where map shape files are cached and where the shapes metadata file is fetched from.
 * Both values are stored through SdkUtility, not in this object, so every instance reads and
 * writes the same settings.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.FileSystem;
using Reveal.Sdk.Core.Map;
using Reveal.Sdk.Core.Map.DataSource;
using Infragistics.ReportPlus.QueryEngine;
using Infragistics.ReportPlus.DashboardModel;

namespace Reveal.Sdk {
    public class MapVisualizationsConfiguration {
        internal MapVisualizationsConfiguration() {
            
        }

        public string ShapefilesCachePath {
            get {
                return SdkUtility.GetShapesCachePath();
            }
            set {
                SdkUtility.SetShapesCachePath(value);
            }
        }

        public string ShapesMetadataFileUrl {
            get {
                return SdkUtility.GetShapesMetadataFileUrl();
            }
            set {
                SdkUtility.SetShapesMetadataFileUrl(value);
            }
        }
    }
}
