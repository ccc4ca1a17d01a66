/*
 * Reads and writes files on the local file system, treating the file ID as the path itself.
 * Opening checks that the file exists, then wraps it in a streamable resource for the success
 * handler. Saving and clearing use the file system of the context given to the constructor.
 */
namespace Infragistics.ReportPlus.DataLayer.Engine
{
    /// <summary>
    /// Implements access to local files.
    /// 
    /// FileID is assumed to be the same as the path to the file, so resources will never even really access network here at all
    /// </summary>
    public class LocalFileStorage : IFileStorage
    {
        #region Members
        IDataLayerContext context;
        #endregion // Members

        #region Constructor
        public LocalFileStorage(IDataLayerContext ctx)
        {
            context = ctx;
        }
        #endregion // Constructor

        #region IFileStorage
        public void OpenFile(string fileId, DataLayerCachedResourceSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // A missing file is reported through errorHandler, and the success handler is not
            // called.
            if (!NativeFileUtility.FileExists(fileId))
            {
                errorHandler(new ReportPlusError("File not found: " + fileId));
                return;
            }

            NativeStreamableResource resource = NativeStreamableResource.Create(fileId, false, errorHandler);
            // Create was given errorHandler, so a null result just stops here without calling
            // handler.
            if (resource == null)
            {
                return;
            }

            handler(resource);
        }

        public void SaveFile(string category, string fileName, string extension, System.IO.Stream stream, DataLayerSaveFileSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            string path = GetPath(category, fileName, extension);
            // When the write returns false, the method stops; handler receives the resolved path
            // only after a successful save.
            if (!NativeDataLayerUtility.SaveFile(stream, path, errorHandler))
            {
                return;
            }
            handler(path);
        }

        public void ClearCategory(string category, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            context.FileSystem.ClearCacheCategory(category, handler, errorHandler);
        }
        #endregion // IFileStorage

        #region Methods
        /// <summary>
        /// Subclasses can override this to pick another location; the base resolves it through the
        /// context's cache-file rules.
        /// </summary>
        protected virtual string GetPath(string category, string fileName, string extension)
        {
            return context.FileSystem.GetPathForCacheFile(category, fileName, extension);
        }
        #endregion // Methods

    }
}
