/*
 * Routes each request to a per-group TaskDispatcher, created on first use, so the concurrency
 * limit and retry strategy passed to the constructor apply to each group id separately, not across
 * groups. ExecuteRequest wraps the request in a RequestTask before handing it over, and
 * CancelRequest forwards a key to the same group's dispatcher.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi.RateLimit
{    
    public class ConcurrentRequestsLimiterManager
    {
        /// <summary>
        /// Guards the lookup-then-insert in EnsureDispatcher.
        /// </summary>
        private readonly object _lock = new object();
        private CPDictionary _dispatcherByGroupId;
        private int _maxConcurrentRequests;
        private RetryStrategy _retryStrategy;

        public ConcurrentRequestsLimiterManager(int maxConcurrentRequests, RetryStrategy retryStrategy)
        {
            _dispatcherByGroupId = new CPDictionary();
            _maxConcurrentRequests = maxConcurrentRequests;
            _retryStrategy = retryStrategy;
        }

        /// <summary>
        /// The check and the insert share one lock, so two threads asking for a new group at the
        /// same time end up with one shared dispatcher instead of two with separate limits.
        /// </summary>
        private TaskDispatcher EnsureDispatcher(string groupId)
        {
            TaskDispatcher result;
            lock (_lock)
            {
                result = (TaskDispatcher) _dispatcherByGroupId.Get(groupId);
                if (result == null)
                {
                    result = new TaskDispatcher(_maxConcurrentRequests, _retryStrategy);
                    _dispatcherByGroupId[groupId] = result;
                }
            }
            return result;
        }

        public void ExecuteRequest(Request request, string groupId)
        {
            RequestTask task = new RequestTask(request);
            TaskDispatcher dispatcher = EnsureDispatcher(groupId);
            dispatcher.DispatchTask(task);
        }

        /// <summary>
        /// Cancelling for a group that has never run a request still creates an empty dispatcher
        /// for it.
        /// </summary>
        public void CancelRequest(string key, string groupId)
        {
            TaskDispatcher dispatcher = EnsureDispatcher(groupId);
            dispatcher.CancelTask(key);
        }
    }
}
