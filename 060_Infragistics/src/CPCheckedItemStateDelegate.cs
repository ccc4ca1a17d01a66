/*
 * Reports when a check-box cell's state changes, and answers whether a given check-box cell is
 * checked.
 */
namespace Infragistics
{
    public interface CPCheckedItemStateDelegate
    {
        void CellCheckedStateChanged( CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected );
        CPCheckedState IsCellChecked( CPGridViewItemCheckBoxCell cell );
    }
}
