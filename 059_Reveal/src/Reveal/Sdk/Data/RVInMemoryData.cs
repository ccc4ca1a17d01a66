using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// Base class for data that is provided in memory, exposing its schema and its rows.
    /// </summary>
    public abstract class RVInMemoryData : IRVInMemoryData, IRVInMemoryDataProvider
    {
        /// <summary>Retrieves the schema of the data.</summary>
        /// <returns>The schema.</returns>
        public abstract IEnumerable<RVSchemaColumn> GetSchema();

        /// <summary>Retrieves the data.</summary>
        /// <returns>The data.</returns>
        public abstract IEnumerable<IEnumerable<Object>> GetData();

        protected RVInMemoryData() { }

        #region IRVInMemoryDataProvider implementation

        /// <summary>
        /// The schema is built fresh for each iterator, so GetSchema is called again each time an
        /// iterator is requested.
        /// </summary>
        IInMemoryDataIterator IRVInMemoryDataProvider.GetDataIterator()
        {
            return new SdkInMemoryIterator(((IRVInMemoryDataProvider)this).GetTableSchema(), this.GetData());
        }

        /// <summary>
        /// Translates each SDK column into the engine's column type, keeping order; an unknown
        /// column type becomes String.
        /// </summary>
        List<TableSchemaColumn> IRVInMemoryDataProvider.GetTableSchema()
        {
            var sdkSchema = this.GetSchema();
            var ret = new List<TableSchemaColumn>();
            foreach (var sdkCol in sdkSchema)
            {
                var col = new TableSchemaColumn();
                col.Name = sdkCol.Name;
                col.Label = sdkCol.Label;
                col.Type = Reveal.Sdk.Data.DataSourceUtility.ConvertToDashboardDataType(sdkCol.Type);
                ret.Add(col);
            }
            
            return ret;
        }
        #endregion
    }
}
