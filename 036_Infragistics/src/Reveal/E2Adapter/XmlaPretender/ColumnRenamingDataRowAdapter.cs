/*
 * Wraps a data row so that only its Schema is replaced: FieldCount, Clear and every value read and
 * write are forwarded to the wrapped row with the same field index.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.Reveal.E2Adapter.XmlaPretender
{
    class ColumnRenamingDataRowAdapter : IDataRow
    {
        private readonly IDataRow wrapped;
        /// <summary>
        /// Reported as Schema in place of the wrapped row's own; nothing checks that its column
        /// count matches FieldCount, so callers keep the two in step.
        /// </summary>
        private readonly List<TableSchemaColumn> ownSchema;

        public ColumnRenamingDataRowAdapter(IDataRow wrapped, List<TableSchemaColumn> ownSchema)
        {
            this.wrapped = wrapped;
            this.ownSchema = ownSchema;
        }

        public int FieldCount
        {
            get
            {
                // Comes from the wrapped row, not from ownSchema.
                return wrapped.FieldCount;
            }
        }

        public List<TableSchemaColumn> Schema
        {
            get
            {
                return ownSchema;
            }
        }

        public void Clear()
        {
            wrapped.Clear();
        }

        public double GetNumericValue(int index)
        {
            return wrapped.GetNumericValue(index);
        }

        public object GetObjectValue(int field)
        {
            return wrapped.GetObjectValue(field);
        }

        public void SetDateValue(int field, DateTime value)
        {
            wrapped.SetDateValue(field, value);
        }

        public void SetNullValue(int field)
        {
            wrapped.SetNullValue(field);
        }

        public void SetNumericValue(int field, double value)
        {
            wrapped.SetNumericValue(field, value);
        }

        public void SetStringValue(int field, string value)
        {
            wrapped.SetStringValue(field, value);
        }

        public void SetStringValue(int field, char[] buffer, int from, int length)
        {
            wrapped.SetStringValue(field, buffer, from, length);
        }
    }
}
