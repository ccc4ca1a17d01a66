/*
 * Stores one funnel slice as a trapezoid: a top edge at yTop, a height, and top and bottom widths
 * with the left x of each edge, which the funnel snapshot fills in and later reads. CopyTo copies
 * the whole shape, Transition blends only the two widths into the next slice, and ContainsPoint
 * tests a point against the trapezoid.
 */
using System.Collections.Generic;

namespace Infragistics
{
    public class FunnelChartSlice : SliceBase
    {

        public float height;

        public float topWidth;

        public float bottomWidth;

        public float xTopLeft;

        public float xBottomLeft;

        public float yTop;

        public int visibleIndex;

        public FunnelChartSlice() : base()
        {
            this.height = this.topWidth = this.bottomWidth = 0;
            // -1 marks a slice that has not been given a place in the funnel's visible order.
            this.visibleIndex = -1;
        }


        public override void CopyTo(SliceBase next)
        {
            base.CopyTo(next);
            var target = next as FunnelChartSlice;
            target.height = this.height;
            target.topWidth = this.topWidth;
            target.bottomWidth = this.bottomWidth;
            target.visibleIndex = this.visibleIndex;
            target.xTopLeft = this.xTopLeft;
            target.xBottomLeft = this.xBottomLeft;
            target.yTop = this.yTop;
        }
        public override void Transition(SliceBase next, double percent)
        {
            base.Transition(next, percent);
            var target = next as FunnelChartSlice;
            target.topWidth = CPMathUtility.TransitionNativeNumber(this.topWidth, target.topWidth, percent);
            target.bottomWidth = CPMathUtility.TransitionNativeNumber(this.bottomWidth, target.bottomWidth, percent);
        }
        public override bool ContainsPoint(SliceChartSnapshot snapshot, float x, float y)
        {
            // A zero-value slice is never hit.
            if (this.value == 0)
            {
                return false;
            }
            float xBottomRight = (this.xBottomLeft + this.bottomWidth);
            float xTopRight = (this.xTopLeft + this.topWidth);
            float yBottom = (this.yTop + this.height);
            float area = ChartsUtility.AreaOfQuadrilateral(this.xTopLeft, this.yTop, xTopRight, this.yTop, xBottomRight, yBottom, this.xBottomLeft, yBottom);
            float topTriangle = ChartsUtility.AreaOfTriangle(this.xTopLeft, this.yTop, xTopRight, this.yTop, x, y);
            float rightTriangle = ChartsUtility.AreaOfTriangle(xTopRight, this.yTop, xBottomRight, yBottom, x, y);
            float bottomTriangle = ChartsUtility.AreaOfTriangle(xBottomRight, yBottom, this.xBottomLeft, yBottom, x, y);
            float leftTriangle = ChartsUtility.AreaOfTriangle(this.xBottomLeft, yBottom, this.xTopLeft, this.yTop, x, y);
            // A point inside the trapezoid splits it into four triangles whose areas add up to its
            // area, while an outside point gives a larger sum; for a 10 by 10 square the centre
            // gives four triangles of 25, total 100. Both sides are truncated to whole numbers
            // before comparing, which absorbs small float differences.
            if ((int) (((topTriangle + rightTriangle) + bottomTriangle) + leftTriangle) == (int) area)
            {
                return true;
            }
            return false;
        }
    }
    
}
