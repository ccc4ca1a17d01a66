/*
 * A single drawing callback that gets a canvas context, a width and height, and an extra info
 * object.
 */
namespace Infragistics
{
    public interface CPAnnotationVisualDelegate
    {
        void Draw( CanvasContext canvas, double w, double h, object info );
    }
}
