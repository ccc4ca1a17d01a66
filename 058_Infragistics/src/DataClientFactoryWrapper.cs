using Infragistics;
using Infragistics.Reveal.DataLayer;
using Infragistics.Controls.DataContext;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Wrapping the passed in IDataClientFactory allows Dashboard View to track when
    /// context data has changed so it can properly pick up any new values that should
    /// be put into member filters.
    /// </summary>
    public class DataClientFactoryWrapper : IDataClientFactory
    {
        /// <summary>
        /// Every client from the wrapped factory is wrapped together with the delegate, so the
        /// dashboard view is told when context data changes.
        /// </summary>
        private IDataClientFactory _wrappedFactory;
        private DashboardViewDelegate _delegate;

        public DataClientFactoryWrapper(IDataClientFactory wrapped, DashboardViewDelegate del)
        {
            _wrappedFactory = wrapped;
            _delegate = del;
        }

        public IDataClient DataClient(BaseDataSource ds)
        {
            // A new wrapper is made on every call, even when the inner client is shared.
            return new DataClientWrapper(_wrappedFactory.DataClient(ds), _delegate);
        }

        public IDataClient DataClient(WidgetWrapper ww)
        {
            return new DataClientWrapper(_wrappedFactory.DataClient(ww), _delegate);
        }
    }
}
