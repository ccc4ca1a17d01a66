/*
 * A chart fixed line drawn at a set numeric value. It extends FixedLine with a Value that is
 * copied, read from JSON and written to JSON, and it reports the FixedValue line type.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
    public class FixedLineFixedValue : FixedLine
    {
        // FixedValue property.
        public double Value { get; set; }

        public FixedLineFixedValue()
        {
            Value = 0;
        }

        public FixedLineFixedValue(FixedLine other) : base(other)
        {
            // Copying from a FixedLine of another kind keeps the base settings and leaves Value at
            // 0.
            if (other is FixedLineFixedValue)
                Value = ((FixedLineFixedValue)other).Value;
        }

        public FixedLineFixedValue(IReadOnlyDictionary<string, object> json) : base(json)
        {
            // Value is set only when the key is present, so JSON without the key leaves Value at
            // 0.
            if (JsonUtility.ContainsKey(json, "Value")) {
                Value = JsonUtility.LoadDouble(json, "Value", 0);
            }
        }

        public override Dictionary<string, object> ToJson()
        {
            var json = base.ToJson();

            // A NaN Value is left out of the JSON, so loading that JSON back gives a Value of 0.
            if (!double.IsNaN(Value)) {
                JsonUtility.SaveDouble(json, "Value", Value);
            }

            return json;
        }

        public override object Clone()
        {
            return new FixedLineFixedValue(this);
        }

        public override DashboardChartLineType GetLineType()
        {
            return DashboardChartLineType.FixedValue;
        }
    }
}
