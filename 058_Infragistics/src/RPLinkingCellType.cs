/*
 * Identifies the cell kinds of a link setup: dashboard selector, display name, URL, filter and
 * target.
 */
namespace Infragistics
{
    public enum RPLinkingCellType
    {
        DashboardSelector, // string
        DisplayName, // string
        URL, // string
        Filter,
        Target
    }
}
