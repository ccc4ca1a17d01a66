/*
 * Pairs a data source with one of its items as a request and converts it to and from a JSON
 * dictionary with the keys "dataSource" and "dataSourceItem". Context is always a fresh
 * ResourceInfoRequestContext. It is neither written by ToJson nor read back, so it is lost in a
 * round trip.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    public class CachedResourceDateRequest : IJSONDeserializable
    {
        public ResourceInfoRequestContext Context { get; set; }
        public BaseDataSource DataSource { get; set; }
        public BaseDataSourceItem DataSourceItem { get; set; }

        public CachedResourceDateRequest(BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            Context = new ResourceInfoRequestContext();
            DataSource = ds;
            DataSourceItem = dsItem;
        }

        /// <summary>
        /// Both entries are cast directly, so a missing key throws KeyNotFoundException and a value
        /// that is not a dictionary throws InvalidCastException.
        /// </summary>
        public CachedResourceDateRequest(Dictionary<string, object> json)
        {
            DataSource = BaseDataSource.FromJson((Dictionary<string, object>)json["dataSource"]);
            DataSourceItem = BaseDataSourceItem.FromJson((Dictionary<string, object>)json["dataSourceItem"]);
            Context = new ResourceInfoRequestContext();
        }

        public Dictionary<string, object> ToJson()
        {
            return new Dictionary<string, object>
            {
                {
                    "dataSource",
                    DataSource.ToJson()
                },
                {
                    "dataSourceItem",
                    DataSourceItem.ToJson()
                }
            };
        }
    }
}
