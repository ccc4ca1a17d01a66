/*
 * A single callback that receives an annotation when it becomes selected.
 */
namespace Infragistics
{
    public interface AnnotationDelegate
    {
        void GotSelected(CPAnnotationBase annotation);
    }
}
