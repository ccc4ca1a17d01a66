/*
 * Base layer holding a hidden flag and an empty Render hook; clipping is on unless a subclass
 * overrides shouldClip.
 */
namespace Infragistics
{
    public class Layer
    {
        public bool hidden;

        public virtual void Render(ChartCanvasView canvas, CanvasContext context, float x, float y, float w, float h, object info)
        {
        }

        public virtual bool shouldClip()
        {
            return true;
        }
    }
}
