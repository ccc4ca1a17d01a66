/*
 * A routing object has one member that navigates to the data source selector. Its factory builds
 * one from a context id, a data client factory, an initial view and a callback that receives
 * SelectedDataSourceItemInfo.
 */
namespace Infragistics
{
    public interface IDataSourceSelectorRouting
    {
        void RouteToDataSourceSelector();
    }

    public interface IDataSourceSelectorRoutingFactory
    {
        IDataSourceSelectorRouting Create(string contextId, IDataClientFactory dataClientFactory, System.Action<SelectedDataSourceItemInfo> callback, CPViewBase initialView);
    }
}
