/*
 * Plain holder for a value point together with the point before it and the point after it.
 */
namespace Infragistics
{
    public class LineSegment
    {
        public float prevX;
        public float prevY;
        public float valueX;
        public float valueY;
        public float nextX;
        public float nextY;
    }
}
