using System;

namespace Infragistics
{
    /// <summary>
    /// Class that is the display controller for a new CPLineAnnotation
    /// </summary>
    public class CPLineAnnotation : CPAnnotationBase
    {
        /// <summary>
        /// Constructor for a CPLineAnnotation.
        /// </summary>
        /// <param name="contextId">The string id for the web chart.</param>
        public CPLineAnnotation(string contextId) : base(contextId)
	{
            icon = CPAnnotationView.GetLineIcon();
            annotationType = AnnotationMode.Line;
            _descriptor = "Line Annotation";
            // Padding of 15 keeps the end handles and the stroke inside the view.
            padding = 15;
        }//end constructor

        /// <summary>
        /// Line annotations min size is 1.5(our arrow width) + some padding around.
        /// </summary>
        /// <returns>The minimum size of the Line annotation.</returns>
        public override NativeSize GetMinimumSize()
        {
            // Minimum size is the widest stroke plus padding on both sides; with padding 15 that
            // is MAX_STROKE_THICKNESS + 30.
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
                // Width and Height carry the far edge coordinates here, not sizes.
                NativeRect rect = new NativeRect(halfStroke / 2 + padding, halfStroke / 2 + padding, (float)w - halfStroke / 2 - padding, (float)h - halfStroke / 2  - padding);
                
                float rectX = rect.X;
                float rectRight = rect.Width;
                float rectY = rect.Y;
                float rectBottom = rect.Height;
                
                // Both mixed-direction cases use the same vertical swap, because a line between
                // opposite corners looks the same in either direction; same-direction cases keep
                // the top-left to bottom-right diagonal.
                if (endPoint.X > startPoint.X && endPoint.Y < startPoint.Y)
                {
                    rectY = rect.Height;
                    rectBottom = rect.Y;
                }
                else if (endPoint.X < startPoint.X && endPoint.Y > startPoint.Y)
                {
                    rectY = rect.Height;
                    rectBottom = rect.Y;
                }
                
                float rectWidth = (float)System.Math.Abs(rectX - rectRight);
                float rectHeight = (float)System.Math.Abs(rectY - rectBottom);

                //If the line has no width or height, draw it as far as possilbe and let the line view draw the handles.
                if(rectWidth < strokeThickness && rectHeight < strokeThickness)
                {
                    // The line is stretched along its longer axis to the stroke thickness. For
                    // example, stroke 6 with a 2 by 1 box pushes each end out by 2, giving a 6
                    // long line.
                    float lineRectDifference = (float)(strokeThickness - System.Math.Max(rectWidth, rectHeight))/2.0f;
                    if(rectWidth >= rectHeight)
                    {
                        rectX = rectX - lineRectDifference;
                        rectRight = rectRight + lineRectDifference;                        
                    }
                    else
                    {
                        rectY = rectY - lineRectDifference;
                        rectBottom = rectBottom + lineRectDifference;
                    }     
                }
                Visual.DrawLine(canvas, rectX, rectY, rectRight, rectBottom, ResolveLineColor(), strokeThickness);
                base.Draw(canvas, w, h, info);
            }
        }
    }
}
