/*
 * Plain data about one laid-out item: bounds, value position, value and its sign, and angular
 * start and end with extents; isValid starts true.
 */
namespace Infragistics
{
    public class ItemLayoutInfo
    {

        public bool isValid;

        public float boundsX;

        public float boundsY;

        public float boundsWidth;

        public float boundsHeight;

        public float valueLocationX;

        public float valueLocationY;

        public double value;

        public bool valueIsNegative;

        public float startAngle;

        public float endAngle;

        public float startExtent;

        public float endExtent;

        public ItemLayoutInfo() : base()
        {
            this.isValid = true;
        }


    }
    
}
