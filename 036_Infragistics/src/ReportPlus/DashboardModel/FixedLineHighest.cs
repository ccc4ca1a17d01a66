/*
 * A chart fixed line at the highest value. It adds no settings to FixedLine, so copying and JSON
 * loading go straight to the base class, and it reports the Highest line type.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
    public class FixedLineHighest : FixedLine
    {
        public FixedLineHighest()
        {
        }

        public FixedLineHighest(FixedLine other) : base(other)
        {
        }

        public FixedLineHighest(IReadOnlyDictionary<string, object> json) : base(json)
        {
        }

        public override object Clone()
        {
            return new FixedLineHighest(this);
        }

        public override DashboardChartLineType GetLineType()
        {
            return DashboardChartLineType.Highest;
        }
    }
}
