/*
 * Receives a selection view's new frame, and notice when moving starts and when it ends.
 */
namespace Infragistics
{
    public interface AnnotationSelectionViewDelegate
    {
        void SelectionViewFrameChanged( double x, double y, double w, double h );
        void MovingStarted();
        void MovingEnded();
    }
}
