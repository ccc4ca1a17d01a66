/*
 * Receives grid paging events: navigation in a direction with start and end indexes, and changes
 * of page size.
 */
namespace Infragistics
{
    public interface IGridPagingDelegate
    {
        void HandlePageNavigation(GridPagingNavigationDirection direction, int startIndex, int endIndex);
        void HandlePageSizeChange(int pageSize);
    }
}
