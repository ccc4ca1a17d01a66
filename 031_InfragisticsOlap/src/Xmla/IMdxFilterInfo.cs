/*
 * Contract exposing the filter elements for columns, rows, the filter area and measures.
 */
namespace Infragistics.Olap.Xmla
{
    public interface IMdxFilterInfo
    {
        IAxisFilterElement ColumnsFilter { get; }
        IAxisFilterElement RowsFilter { get; }
        IAxisFilterElement FiltersFilter { get; }
        IAxisFilterElement MeasureFilter { get; }
    }
}
