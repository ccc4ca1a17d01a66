/*
 * The model lists a folder's files through success and error callbacks and returns an IRequest. It
 * also turns a CloudError into a message and handles a clicked file.
 */
namespace Infragistics
{
    public interface IRPFileNavigatorModel
    {
        string ErrorMessage(CloudError e);
        void FileClicked(CloudFile file, ObjectBlock browseItemAction);
        IRequest GetFilesInFolder(CloudFilesBlock handler, CloudErrorBlock errorHandler);
    }
}
