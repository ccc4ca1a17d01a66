/*
 * Exposes the dataset cache and general cache folders of the single SDK data-layer context. Each
 * setter writes the path into the context settings and then replaces the context's file system
 * service, so file access after that uses the new path.
 */
using Infragistics;
using Infragistics.ReportPlus.DataLayer.Engine.FileSystem;

namespace Reveal.Sdk {
    public class CachingConfiguration {
        internal CachingConfiguration() {
            
        }
        
        /// <summary>
        /// The getters and setters assume settings exist for the single SDK context.
        /// </summary>
        public string DataCachePath { 
            get {
                return DataLayerContextManager.Context(SdkUtility.SingleSdkContextId).Settings!.General.DatasetCachePath!;
            }
            set {
                var dlContext = DataLayerContextManager.Context(SdkUtility.SingleSdkContextId);
                dlContext.Settings!.General.DatasetCachePath = value;
                UpdateChacheSettings(dlContext);
            }
        }

        public string CachePath {
            get {
                return DataLayerContextManager.Context(SdkUtility.SingleSdkContextId).Settings!.General.CachePath!;
            }
            set {
                var dlContext = DataLayerContextManager.Context(SdkUtility.SingleSdkContextId);
                dlContext.Settings!.General.CachePath = value;
                UpdateChacheSettings(dlContext);
            }
        }

        /// <summary>
        /// Builds a new file system service from the context. The cast requires the concrete
        /// DataLayerContext type.
        /// </summary>
        void UpdateChacheSettings(Infragistics.ReportPlus.DataLayer.IDataLayerContext dlContext)
        {
            ((Infragistics.ReportPlus.DataLayer.Engine.DataLayerContext)dlContext).SetFileSystemService(new Infragistics.ReportPlus.DataLayer.Engine.FileSystemService(dlContext));
        }
    }
}
