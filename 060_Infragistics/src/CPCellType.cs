/*
 * Distinguishes ordinary, stretch-row, fixed left/right, header, separator and section
 * header/footer cells.
 */
namespace Infragistics
{
    public enum CPCellType
    {
        Cell,
        StretchRowCell,
        FixedLeftCell,
        HeaderCell,
        FixedLeftHeaderCell,
        RowSeparatorCell,
        SectionHeaderCell,
        SectionFooterCell,
        FixedRightCell,
        FixedRightHeaderCell,
    }
}
