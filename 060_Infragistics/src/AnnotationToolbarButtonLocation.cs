/*
 * Lists four button positions: left and right within the shape and action areas.
 */
namespace Infragistics
{
    public enum AnnotationToolbarButtonLocation
    {
        ShapeLeft,
        ShapeRight,
        ActionLeft,
        ActionRight
    }
}
