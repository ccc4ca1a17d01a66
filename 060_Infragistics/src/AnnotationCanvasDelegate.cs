/*
 * Callbacks for an added annotation, a selected annotation and a request to refresh undo/redo
 * buttons.
 */
namespace Infragistics
{
    public interface AnnotationCanvasDelegate
    {
        void AnnotationAdded(CPAnnotationBase annotation);
        void AnnotationSelected(CPAnnotationBase annotation);
        void UpdateUndoRedoButtons();
    }
}
