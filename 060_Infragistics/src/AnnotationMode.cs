/*
 * Lists six annotation kinds: four shapes, a freehand pen and a label.
 */
namespace Infragistics
{
    public enum AnnotationMode
    {
        Rectangle,
        Circle,
        Line,
        Arrow,
        FreeFormPen,
        Label,
    }
}
