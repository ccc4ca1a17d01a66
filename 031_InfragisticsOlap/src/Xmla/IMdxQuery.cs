/*
 * Contract for an MDX query: row, column and slicer axes, its settings and its calculated members
 * cache.
 */
namespace Infragistics.Olap.Xmla
{
    public interface IMdxQuery
    {
        IMdxAxis RowAxis { get; }
        IMdxAxis ColumnAxis { get; }
        IMdxAxis SlicerAxis { get; }
        MdxSettings MdxSettings { get; }
        MdxCalculatedMembersCache CalculatedMembersCache { get; }
    }

}
