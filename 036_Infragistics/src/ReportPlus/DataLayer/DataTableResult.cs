/*
 * Holds the table produced for one widget, an optional table of additional fields, a cell limit
 * and the unaggregated row count, and moves them to and from a JSON dictionary. The JSON
 * constructor reads back what ToJson writes, and Clone relies on that round trip.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Common.Extensions;

namespace Infragistics.ReportPlus.DataLayer
{
    public class DataTableResult : IDataTableResult, IDashboardModelObject, IJSONSerializable
    {
        #region Public Properties

        public IDataTable AdditionalFieldsTable { get; set; }

        public IDataTable Table { get; set; }

        public string WidgetId { get; private set; }

       public int? MaxCells { get; private set; }

       /// <summary>
       /// The RowCount of the unaggregated table
       /// </summary>
       public int? TotalRowCount { get; set; }

        #endregion

        #region Constructor
        public DataTableResult(string widgetIdentifier, IDataTable t, int? maxCells)
        {
            WidgetId = widgetIdentifier;
            Table = t;
            MaxCells = maxCells;
        }

        /// <summary>
        /// A constructor to produce an instance from a json object.  This is used
        /// on the client side.
        /// </summary>
        /// <param name="json"></param>
        public DataTableResult(IReadOnlyDictionary<string, object> json)
        {
            WidgetId = JsonUtility.LoadString(json, "WidgetId");
            var jsonTable = (IReadOnlyDictionary<string, object>)JsonUtility.LoadObject(json, "Table");
            // ClientDataTable.FromJSON returns null when the table's Type is not "DataTable", so
            // Table can end up null here.
            Table = ClientDataTable.FromJSON(jsonTable);

            // ToJson writes this key only when AdditionalFieldsTable is non-null, so when the key
            // is absent the property stays null.
            if (json.ContainsKey("AdditionalFieldsTable"))
            {
                var jsonAFTable = (IReadOnlyDictionary<string, object>)JsonUtility.LoadObject(json, "AdditionalFieldsTable");
                AdditionalFieldsTable = ClientDataTable.FromJSON(jsonAFTable);
            }

            MaxCells = JsonUtility.LoadOptionalInt(json, "MaxCells");

            TotalRowCount = JsonUtility.LoadOptionalInt(json, "TotalRowCount");
        }

       #endregion
        #region Public Methods
        
        /// <summary>
        /// Convert the instance into a json object.
        /// </summary>
        /// <returns>The json object representing the instance.</returns>
        public virtual Dictionary<string, object> ToJson()
        {
            var result = new Dictionary<string, object>();
            if (AdditionalFieldsTable != null)
            {
                result["AdditionalFieldsTable"] = AdditionalFieldsTable.ToJson();
            }
            // Table is serialized without a null check and must be set, while MaxCells and
            // TotalRowCount are written even when null and read back as optional ints.
            result["Table"] = Table.ToJson();
            result["WidgetId"] = WidgetId;
            result["MaxCells"] = MaxCells;
            result["TotalRowCount"] = TotalRowCount;
            return result;            
        }

        public object Clone()
        {
           // The copy is rebuilt from ToJson, so both tables come back as ClientDataTable
           // instances parsed by FromJSON.
           return new DataTableResult(ToJson());
        }

        #endregion
    }
}
