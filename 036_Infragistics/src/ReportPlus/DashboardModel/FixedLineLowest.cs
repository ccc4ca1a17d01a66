/*
 * A chart fixed line at the lowest value. It adds no settings to FixedLine, so copying and JSON
 * loading go straight to the base class, and it reports the Lowest line type.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
    public class FixedLineLowest : FixedLine
    {
        public FixedLineLowest()
        {
        }

        public FixedLineLowest(FixedLine other) : base(other)
        {
        }

        public FixedLineLowest(IReadOnlyDictionary<string, object> json) : base(json)
        {
        }

        public override object Clone()
        {
            return new FixedLineLowest (this);
        }

        public override DashboardChartLineType GetLineType()
        {
            return DashboardChartLineType.Lowest;
        }
    }
}
