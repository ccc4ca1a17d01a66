/*
 * Lets an expression evaluator read the value and type of a named column for one row. It looks up
 * names first among the calculated fields, whose values come from the CalculatedValues list. It
 * then looks among the row's own schema, whose values are read from the wrapped row. The
 * constructor builds both name lists once, so the field lists must keep their order afterward or
 * the index lookups would point at the wrong entries. An unknown name yields a null value and a
 * String type. No row iteration is offered: there is no iterator, and the current row is -1.
 */
using System;
using System.Collections.Generic;
using CP = Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Providers;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
    public class CalculationsEvaluatorExprDataProvider : IExprColumnDataProvider
    {
        private List<Field> CalculatedFields { get; set; }
        private List<string> CalculatedFieldNames { get; set; }

        private IDataRow DataRow { get; set; }
        private List<Field> DataRowSchema { get; set; }
        private List<string> DataRowSchemaNames { get; set; }

        /// <summary>
        /// Indexed in the same order as the calculated fields given to the constructor. It must be
        /// set before GetColumnValue is asked for a calculated name.
        /// </summary>
        public CP.CPList CalculatedValues { get; set; }

        public CalculationsEvaluatorExprDataProvider(List<Field> calculatedFields, IDataRow dataRow, List<Field> dataRowSchema)
        {
            this.CalculatedFields = calculatedFields;
            this.DataRow = dataRow;
            this.DataRowSchema = dataRowSchema;

            this.DataRowSchemaNames = WebBasedProvidersUtility.GetFieldNames(dataRowSchema);
            this.CalculatedFieldNames = WebBasedProvidersUtility.GetFieldNames(calculatedFields);
        }
        #region IExprColumnDataProvider Members

        public object GetColumnValue(string columnName)
        {
            // Calculated names win over row columns that share a name, because they are searched
            // first.
            int index = this.CalculatedFieldNames.IndexOf(columnName);
            if (index >= 0)
            {
                return this.CalculatedValues[index];
            }
            index = this.DataRowSchemaNames.IndexOf(columnName);
            if (index < 0)
            {
                return null;
            }

            DashboardModel.Field field = this.DataRowSchema[index];
            // The schema position is used directly as the row's field index, so the schema list
            // must follow the row's field order.
            return this.DataRow.GetObjectValue(index);
        }

        public DashboardDataType GetColumnType(string columnName)
        {
            int index = this.CalculatedFieldNames.IndexOf(columnName);
            if (index >= 0)
            {
                Field calcField = this.CalculatedFields[index];
                return calcField.FieldType;
            }
            index = this.DataRowSchemaNames.IndexOf(columnName);
            if (index < 0)
            {
                // An unknown column is reported as String.
                return DashboardDataType.String;
            }
            Field field = this.DataRowSchema[index];
            return field.FieldType;
        }

        public IExprDataIterator GetIterator()
        {
            return null;
        }
        public int GetCurrentRow()
        {
            return -1;
        }
        #endregion
    }
}
