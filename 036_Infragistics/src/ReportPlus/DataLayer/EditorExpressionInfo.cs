/*
 * Pairs an expression's result data type with its internal expression text and writes both into a
 * JSON dictionary.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    public class EditorExpressionInfo
    {
        public DashboardModel.DashboardDataType ResultType { get; set; }
        public string InternalExpression { get; set; }

        public Dictionary<string, object> ToJson()
        {
            // The data type is written under the key Type through its enum serializer.
            return new Dictionary<string, object>()
            {
                {"Type", DashboardEnumSerialization.WriteDataType(ResultType)},
                {"InternalExpression", InternalExpression}
            };
        }
    }
}
