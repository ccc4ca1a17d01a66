/*
 * Declares a callback that is told when a thumbnail cell's checkbox state changes.
 */
using Infragistics.Reveal.Utility;

namespace Infragistics
{
    public interface ThumbnailCellCheckBoxStateDelegate {
        void CellCheckedStateChanged( bool isSelected, ThumbnailCell cell );
    }
}
