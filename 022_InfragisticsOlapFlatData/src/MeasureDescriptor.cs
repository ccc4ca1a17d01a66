using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Text;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.FlatData.Internal;
using Infragistics.Shared;

namespace Infragistics.Olap.FlatData
{
    /// <summary>
    /// Provides metadata for a measure in a flat data source.
    /// </summary>
    /// <remarks>
    /// You can use the MeasureDescriptor class to define an aggregate or row value that can be used for analysis.
    /// </remarks>
    public class MeasureDescriptor : OlapAxisElementDescriptorBase
    {
        /// <summary>
        /// Sum is the stored default, but the getter reports None while the data type is not
        /// numeric.
        /// </summary>
        private MeasureAggregation aggregation = MeasureAggregation.Sum;
        private string displayFormat;

        /// <summary>
        /// Creates a new MeasureDescriptor for the specified property.
        /// </summary>
        public MeasureDescriptor(PropertyDescriptor propertyDescriptor)
            : base(propertyDescriptor)
        {
        }

        internal MeasureDescriptorsCollection Collection { get; set; }

        internal FlatDataSource DataSource
        {
            get
            {
                if (this.Collection == null)
                    return null;
                return this.Collection.DataSource;
            }
        }

        /// <summary>
        /// Gets/returns the aggregation used to combine values. Does not apply to non-numeric measures.
        /// </summary>
        /// <remarks>
        /// The default value of the Aggregation property is Sum.
        /// </remarks>
        public MeasureAggregation Aggregation
        {
            get
            {
                // Verify agg type. Only numeric measures can leverage MeasureAggregation
                if (!this.IsNumeric)
                    return MeasureAggregation.None;
                return this.aggregation;
            }
            set
            {
                // Non-numeric measures accept only None. Any other aggregation throws, even though
                // the getter would hide it.
                if (!this.IsNumeric && value != MeasureAggregation.None)
                    throw new Exception(SR.GetString("MeasureDescriptor_Exception_InvalidAggregation", value.ToString()));
                this.aggregation = value;
            }
        }

        /// <summary>
        /// Gets/sets the format string used to display the value.
        /// </summary>
        /// <remarks>
        /// <note>If no format is set, the DisplayFormat property returns a default format
        /// based on the data type, which is empty if the underlying data type is not numeric.
        /// <p/>
        /// You can verify if the data source type is numeric using IsNumeric property.</note>
        /// </remarks>
        public string DisplayFormat
        {
            get
            {
                // A null or empty format falls back to the type-based default, so it is not
                // possible to store "no format" for a numeric measure.
                if (string.IsNullOrEmpty(this.displayFormat))
                    return this.DefaultDisplayFormat;
                return this.displayFormat;
            }
            set
            {
                this.displayFormat = value;
            }
        }

        /// <summary>
        /// Gets the default DisplayFormat for the measure, based on its DataType.
        /// </summary>
        protected string DefaultDisplayFormat
        {
            get
            {
                return Internal.Utils.GetDefaultNumericFormat(this.DataType);
            }
        }

        /// <summary>
        /// Gets a flag indicating whether the source data type is a numeric type supported by the FlatDataSource.
        /// </summary>
        public bool IsNumeric
        {
            get
            {
                return FlatDataSource.IsNumericType(this.DataType);
            }
        }

        /// <summary>
        /// AggregatorType is always reported as Sum. The Aggregation property only takes effect
        /// through InternalAggregator, which passes it to the data source's MeasureAggregator.
        /// </summary>
        internal MeasureMetadata CreateMetadata()
        {
            return new MeasureMetadata()
            {
                MeasureName = this.Name,
                MeasureCaption = this.HasCaption ? this.Caption : this.Name,
                AggregatorType = Infragistics.Olap.Core.Data.AggregatorType.Sum,
                DisplayFormat = this.DisplayFormat,
                Aggregator = this.InternalAggregator
            };
        }

        /// <summary>
        /// Yields null for every cell while the measure is not attached to a collection that has a
        /// data source.
        /// </summary>
        private object InternalAggregator(IEnumerable items, CellMetadata cellData)
        {
            var ds = this.DataSource;
            if (ds == null)
                return null;
            return ds.MeasureAggregator.Aggregate(ds, this, items, cellData, this.Aggregation);
        }
    }
}
