/*
 * Abstract base for data layer requests that carries the cache settings and leaves the data source
 * lookup, the request context and the JSON output to subclasses. It is built either from explicit
 * cache settings or from a JSON object.
 */
using Infragistics.ReportPlus.Common.Extensions;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    public abstract class BaseDataLayerRequest : IDataLayerDataSourceRequest, IJSONSerializable
    {
        #region Public Properties

        public RequestCacheSettings CacheSettings { get; set; }

        #endregion

        #region Public Methods

        protected BaseDataLayerRequest(RequestCacheSettings cacheConfig)
        {
            CacheSettings = cacheConfig;
        }

        protected BaseDataLayerRequest(Dictionary<string, object> json)
        {
            var forceRefresh = JsonUtility.LoadBool(json, "forceRefresh");
            // A false forceRefresh gives a limit 60 minutes before now, while true passes now
            // itself through a zero-minute offset.
            CacheSettings = RequestCacheSettings.CreateNotOlderThanSettings(NativeDataLayerUtility.GetDateTimeWithMinutesFromNow(forceRefresh ? 0 : -60));       
        }
        public abstract BaseDataSource GetResourceOrMainDataSource();
        public abstract BaseRequestContext GetBaseRequestContext();

        public abstract Dictionary<string, object> ToJson();
        #endregion
    }
}
