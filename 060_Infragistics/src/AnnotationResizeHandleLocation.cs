/*
 * Names the eight edge and corner handle positions around an annotation, plus None.
 */
namespace Infragistics
{
    public enum AnnotationResizeHandleLocation
    {
        Left,
        TopLeft,
        Top,
        TopRight,
        Right,
        BottomRight,
        Bottom,
        BottomLeft,
        None
    }
}
