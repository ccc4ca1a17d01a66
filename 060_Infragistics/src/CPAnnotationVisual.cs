/*
 * Child drawing surface that first calls VisualDelegate's Draw, when a delegate is set, and then
 * the base Draw. Owning annotations use it to paint through their own Draw method.
 */
using System;






namespace Infragistics

{
    public class CPAnnotationVisual : DrawingViewBase

    {

        [Weak]

        public CPAnnotationVisualDelegate VisualDelegate;


        public CPAnnotationVisual(String contextId)

            : base(contextId)

        {

        }

        public override void Draw(CanvasContext canvas, double w, double h, object info)

        {

            if (VisualDelegate != null)

            {

                VisualDelegate.Draw(canvas, w, h, info);

            }

            base.Draw(canvas, w, h, info);

        }


    }

}
