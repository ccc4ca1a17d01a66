/*
 * A callback interface is told when a dashboard arrives, along with an isExternal flag. It is also
 * told when a request for a file id fails with a CloudError, and when a file is removed.
 */
namespace Infragistics
{
    public interface IDashboardFileDelegate
    {
        void DashboardFileReceived(IDashboardDocument dashboard, bool isExternal);
        void DashboardFileRequestFailed(string fileId, CloudError error);
        void DashboardFileRemoved(string fileId);
    }
}
