/*
 * Holds a readable stream that either comes from a file path or is supplied by the caller, and
 * releases it in Finish. The file-path Create opens the file at once, reports failure through
 * errorHandler and returns null. The stream Create never touches the file system. Finish disposes
 * the stream and deletes the file only when asked to at creation.
 */
using System;
using System.IO;

namespace Infragistics.ReportPlus.DataLayer.Engine
{
    public class NativeStreamableResource
    {
        private static readonly ILogger Logger = LoggerFactory.Instance.GetLogger(nameof(NativeStreamableResource));
        private readonly String _filePath;
        private readonly bool _deleteFileOnFinish;
        private Stream _stream;

        public Stream Stream => _stream;
        public String FilePath => _filePath;

        protected NativeStreamableResource(String filePath, bool deleteFileOnFinish)
        {
            _filePath = filePath;
            _deleteFileOnFinish = deleteFileOnFinish;
        }

        /// <summary>
        /// The path stays null and the delete flag false, so Finish only disposes the given stream.
        /// </summary>
        protected NativeStreamableResource(Stream stream)
        {
            _stream = stream;
        }

        protected bool Open(DataLayerErrorBlock errorHandler)
        {
            try
            {
                // FileMode.Open requires the file to already exist; the stream is read-only.
                _stream = new FileStream(_filePath, FileMode.Open, FileAccess.Read);
                return true;
            }
            catch (Exception e)
            {
                ReportPlusError error = ReportPlusError.CreateError(e);
                Logger.Info("Open file to load resource failed: {}", error);
                errorHandler(error);
                return false;
            }
        }

        public void Finish()
        {
            try
            {
                if (_stream != null)
                    _stream.Dispose();

                if (_deleteFileOnFinish && File.Exists(_filePath))
                    File.Delete(_filePath);
            }
            catch (System.Exception e)
            {
                // Failures are logged and swallowed, so Finish does not throw to its caller.
                Logger.Info("Delete file failed: {}", ReportPlusError.CreateError(e));
            }
        }

        public static NativeStreamableResource Create(String filePath, bool deleteFileOnFinish, DataLayerErrorBlock errorHandler)
        {
            var result = new NativeStreamableResource(filePath, deleteFileOnFinish);
            return result.Open(errorHandler) ? result : null;
        }

        public static NativeStreamableResource Create(Stream stream)
        {
            return new NativeStreamableResource(stream);
        }
    }
}
