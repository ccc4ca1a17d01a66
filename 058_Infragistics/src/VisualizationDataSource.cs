/*
 * Pairs a data source with an optional data source item, and builds a single string identifier
 * from their ids.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.DataSourceModel;

namespace Infragistics
{
    public class VisualizationDataSource
    {
        // Members
        public BaseDataSource DataSource { get; set; }
        public BaseDataSourceItem DataSourceItem { get; set; }
        /// <summary>
        /// Each pipe inside an id is doubled, and a single pipe joins the two parts. For example,
        /// ids "a|b" and "c" give "a||b|c". With no item, only the escaped data source id is
        /// returned.
        /// </summary>
        public string Identifier { get {
            // pipes need to be escaped
            string retVal = NativeStringUtility.Replace(DataSource.Id, "|", "||");
            if (DataSourceItem != null) 
            {
                retVal += "|" + NativeStringUtility.Replace(DataSourceItem.Id, "|", "||");
            }
            return retVal;
        }}
    }
}
