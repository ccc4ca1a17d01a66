/*
 * A SQL Server table or stored-procedure item. It is created either fresh from a data source,
 * taking that source's database, or from a stored item model, reading the schema, procedure name
 * and parameter values. CreateModelDataSourceItem writes these back into a model item built by the
 * base.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Reveal.Sdk.Data.Microsoft.SqlServer
{
    public class RVSqlServerDataSourceItem : RVSqlPDSDataSourceItem
    {
        public RVSqlServerDataSourceItem(RVSqlServerDataSource dataSource)
            : base(dataSource)
        {
            // A new item starts in the same database as its data source.
            Database = dataSource.Database;
        }

        public RVSqlServerDataSourceItem(RVSqlServerDataSource dataSource, BaseDataSourceItem modelDataSourceItem)
            : base(dataSource, modelDataSourceItem)
        {
            Schema = (string)modelDataSourceItem.Properties.GetObjectValue(EngineConstants.SchemaPropertyName);
            Procedure = (string)modelDataSourceItem.Properties.GetObjectValue("Procedure");
            // Parameter values are copied out of the model's parameters into a plain dictionary.
            ProcedureParameters = modelDataSourceItem.Parameters.GetValuesDictionary();
        }

        public string Schema { get; set; }

        public string Procedure { get; set; }

        public Dictionary<string, object> ProcedureParameters { get; set; }

        public override BaseDataSourceItem CreateModelDataSourceItem()
        {
            var item = base.CreateModelDataSourceItem();
            item.Properties.SetObjectValue(EngineConstants.SchemaPropertyName, Schema);
            item.Properties.SetObjectValue(EngineConstants.ProcedurePropertyName, Procedure);
            // Parameters are copied only for a named procedure. With Procedure == "" or null, any
            // ProcedureParameters are dropped from the model.
            if (ProcedureParameters != null && Procedure != null && Procedure != "")
            {
                item.Parameters.CopyValues(ProcedureParameters);
            }
            return item;
        }
    }
}
