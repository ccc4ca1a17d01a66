/*
 * Holds string settings naming a cube, a measure group, its measures, and filter, column and row
 * definitions.
 */
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Core
{
    internal class DataSourceBaseOptions
    {
        public string Cube { get; set; }

        public string MeasureGroup { get; set; }

        public string Measures { get; set; }

        public string Filters { get; set; }

        public string Columns { get; set; }

        public string Rows { get; set; }
    }
}
