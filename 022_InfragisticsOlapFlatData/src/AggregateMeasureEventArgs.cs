/*
 * Carries one cell's context to AggregateMeasure handlers: the measure descriptor, the source
 * items being aggregated, and the row, column and measure read from the cell metadata. Handlers
 * can write Value and set Handled and Validate. CanConvert lets the caller test whether a returned
 * value fits the descriptor's DataType.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;

using Infragistics;
using Infragistics.Olap;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Core.FlatDataProvider;
using Infragistics.Olap.FlatData.Internal;

namespace Infragistics.Olap.FlatData
{
    public class AggregateMeasureEventArgs : EventArgs
    {
        /// <summary>
        /// Measure is read with an as cast, so it is null when the selected entry of
        /// cellData.Measures is not a Measure.
        /// </summary>
        internal AggregateMeasureEventArgs(MeasureDescriptor descriptor, IEnumerable items, CellMetadata cellData)
        {
            this.MeasureDescriptor = descriptor;
            this.Items = items;

            this.Row = cellData.RowIndex;
            this.Column = cellData.ColumnIndex;
            this.Measure = cellData.Measures[cellData.MeasureIndex] as Measure;

            this.Validate = true;
            this.Value = string.Empty;
        }
        public object Value { get; set; }
        public bool Validate { get; set; }
        public bool Handled { get; set; }
        public IEnumerable Items { get; private set; }
        public MeasureDescriptor MeasureDescriptor { get; private set; }
        public int Row { get; private set; }
        public int Column { get; private set; }
        public Measure Measure { get; private set; }
        /// <summary>
        /// destinationType is set before any check, so callers get the descriptor's DataType even
        /// on a false result. Null and DBNull give false. Otherwise the value passes when its
        /// runtime type equals DataType, or derives from or implements it. For example, an int
        /// passes against object but fails against long, because no numeric widening is attempted.
        /// </summary>
        internal bool CanConvert(object value, out Type destinationType)
        {
            destinationType = this.MeasureDescriptor.DataType;
            if (value == null || value == DBNull.Value)
                return false;

            Type sourceType = value.GetType();
            if (sourceType == destinationType)
                return true;

            if (destinationType.IsAssignableFrom(sourceType))
                return true;

            return false;
        }
    }
}
