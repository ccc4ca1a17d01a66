using System;
namespace Infragistics
{
    /// <summary>
    /// Class that controls the functionality of the Arrow Annotation.
    /// </summary>
    public class CPArrowAnnotation : CPAnnotationBase
    {
        /// <summary>
        /// Constructor for a CPArrowAnnotation.
        /// </summary>
        /// <param name="contextId">The string id for the web chart.</param>
        public CPArrowAnnotation(string contextId) : base(contextId)
        {
            icon = CPAnnotationView.GetArrowIcon();
            annotationType = AnnotationMode.Arrow;
            _descriptor = "Arrow Annotation";
            // Padding of 20 leaves room around the line for the arrow head, which extends past the
            // line end.
            padding = 20;
        }

        /// <summary>
        /// Arrow annotations min size is 1.5(our arrow width) + some padding around.
        /// </summary>
        /// <returns>The minimum size of the arrow annotation.</returns>
        public override NativeSize GetMinimumSize()
        {
            // Minimum size is the widest stroke plus padding on both sides; with padding 20 that
            // is MAX_STROKE_THICKNESS + 40 in each direction.
            return new NativeSize(CPAnnotationView.MAX_STROKE_THICKNESS + padding * 2, CPAnnotationView.MAX_STROKE_THICKNESS + padding * 2);
        }

        /// <summary>
        /// This is the event handler that handles the draw events for the underlying native component.
        /// </summary>
        /// <param name="canvas">The native canvas to draw to.</param>
        /// <param name="w">The width of the visual.</param>
        /// <param name="h">The height of the visual.</param>
        /// <param name="info">Extra placeholder object info that can be passed along.</param>
		public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
            if(!IgnoreDraw)
            {
                // all our calculations that assume the start point is a swhere we start and our end is where we end
                // are the reason  we draw rect backwards (because sometimes the layout will be in a botton up style from start to end
                // and this determines how we display and treat the shape).
                float halfStroke = CPAnnotationView.MAX_STROKE_THICKNESS;
                // NativeRect's Width and Height are filled with the far edge coordinates, not
                // sizes, and are read back below as right and bottom.
                NativeRect rect = new NativeRect(
                    halfStroke / 2 + padding, 
                    halfStroke / 2 + padding, 
                    (float)w - halfStroke / 2 - padding, 
                    (float)h - halfStroke / 2 - padding);

                float rectX = rect.X;
                float rectRight = rect.Width;
                float rectY = rect.Y;
                float rectBottom = rect.Height;

                // The angle is taken from the box minus padding on both sides and the stroke, so w
                // and h are no longer the visual size after this point.
                double offset = padding * 2.0 + strokeThickness;

                w = w - offset;
                h = h - offset;

                // This is the cosine of the diagonal against the horizontal, so _angle lies in 0
                // to pi/2; a 100 by 100 box gives pi/4. When w and h are both zero this divides
                // zero by zero.
                double dot = w / Math.Sqrt((w * w) + (h * h));
                _angle = Math.Acos(dot);
                // Each branch swaps the endpoints so the line runs from start to end, and moves
                // _angle into the matching quadrant; down-right keeps the default.
                if (endPoint.X > startPoint.X && endPoint.Y < startPoint.Y)
                {
                    rectX = rect.X;
                    rectY = rect.Height;
                    rectRight = rect.Width;
                    rectBottom = rect.Y;
                    _angle = 2 * Math.PI - _angle;
                }
                else if (endPoint.X < startPoint.X && endPoint.Y > startPoint.Y)
                {
                    rectX = rect.Width;
                    rectY = rect.X;
                    rectRight = rect.Y;
                    rectBottom = rect.Height;
                    _angle = Math.PI - _angle;
                }
                else if (endPoint.X < startPoint.X && endPoint.Y < startPoint.Y)
                {
                    rectX = rect.Width;
                    rectY = rect.Height;
                    rectRight = rect.X;
                    rectBottom = rect.Y;
                    _angle = Math.PI + _angle;
                }
                float lineStride = rectRight - rectX;
                float lineVert = rectBottom - rectY;
                float lineMag = (float)(Math.Sqrt(lineStride * lineStride + lineVert * lineVert));
                // Normalising gives a unit vector, so the line stops one pixel short of the end
                // and leaves the tip to the head.
                lineStride /= lineMag;
                lineVert /= lineMag;
                Visual.DrawLine(canvas, rectX, rectY, rectRight - lineStride, rectBottom - lineVert, ResolveLineColor(), strokeThickness);
                // In an arrow we want the middle part of it to be very thick and shove up into the decorator
                // so here we want to stride out a 22.5 degree slice of arc
                float arrowLength = strokeThickness * 5;

                // The slice angle is turned half a turn from the line direction so the 45 degree
                // wedge opens back toward the start point.
                double angleToFaceArrowTowardsEndPoint = _angle * 180 / Math.PI;
                if(angleToFaceArrowTowardsEndPoint <= 180)
                {
                    angleToFaceArrowTowardsEndPoint = angleToFaceArrowTowardsEndPoint + 180;
                }
                else
                {
                    angleToFaceArrowTowardsEndPoint = angleToFaceArrowTowardsEndPoint - 180;
                }
                // The head is a 45 degree wedge, plus or minus 22.5 degrees, of a square five
                // stroke widths across, centred on the end point.
                Visual.DrawSlice(canvas, rectRight - arrowLength / 2.0f, rectBottom - arrowLength / 2.0f, arrowLength, arrowLength, (float)(angleToFaceArrowTowardsEndPoint - 22.5), (float)(angleToFaceArrowTowardsEndPoint + 22.5), 0, 1, stroke, stroke, strokeThickness);
            
                // base.Draw receives the reduced w and h, not the values passed in.
                base.Draw(canvas, w, h, info);
            }
        }
    }
}
