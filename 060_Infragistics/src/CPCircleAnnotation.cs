namespace Infragistics
{
    /// <summary>
    /// Class that is the display controller for a new CPCircleAnnotation
    /// </summary>
    public class CPCircleAnnotation : CPAnnotationBase
    {
        /// <summary>
        /// Constructor for a CPCircleAnnotation.
        /// </summary>
        /// <param name="contextId">The string id for the web chart.</param>
        public CPCircleAnnotation(string contextId) : base(contextId)
        {
            icon = CPAnnotationView.GetOvalIcon();
            annotationType = AnnotationMode.Circle;
            _descriptor = "Circle Annotation";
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
            // Skipping here also skips base.Draw, so IgnoreDraw hides everything this annotation
            // would paint.
            if(!IgnoreDraw)
            {
                // The ellipse is inscribed in the full w by h box from the origin, so a square box
                // gives a circle and any other box gives an oval.
                Visual.DrawEllipse(canvas, 0, 0, (float)w, (float)h, ColorUtility.ApplyAlphaToColor(GetFillOpacity(), fill), stroke, strokeThickness);
                // Base drawing runs last so its output lands over the ellipse rather than under
                // it.
                base.Draw(canvas, w, h, info);
            }
        }
    }
}
