using Infragistics.Controls.DataContext;
using Infragistics.Reveal.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// This class is here to loosely decouple the domain models from the specific data clients.
    /// </summary>
    public class DataClientFactoryImpl : IDataClientFactory
    {
        private readonly string contextId;

        /// <summary>
        /// Every client it hands out is tied to this context id.
        /// </summary>
        public DataClientFactoryImpl(string contextId)
        {
            this.contextId = contextId;
        }

        public IDataClient DataClient(BaseDataSource ds)
        {
            return DataClientFactory.DataClient(ds, contextId);
        }

        public IDataClient DataClient(WidgetWrapper ww)
        {
            // The context id comes from the widget wrapper, not from the one stored in this
            // factory.
            return DataClientFactory.DataClient(ww);
        }
    }
}
