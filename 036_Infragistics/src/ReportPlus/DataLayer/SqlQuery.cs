/*
 * Pairs an SQL query string with the fields its result returns. Both properties have private
 * setters, so they are fixed once constructed, although the field list itself can still be
 * changed.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;

namespace Infragistics.ReportPlus.DataLayer
{
    public class SqlQuery : IQuery
    {
        public string Query { get; private set; }
        public List<DatasetField> ResultFields { get; private set; }

        public SqlQuery(string sql, List<DatasetField> fields)
        {
            Query = sql;
            ResultFields = fields;
        }
    }
}
