namespace Infragistics
{
    /// <summary>
    /// Class that is the display controller for a new CPRectAnnotation
    /// </summary>
    public	class CPRectAnnotation : CPAnnotationBase
    {
		/// <summary>
        /// Constructor for a CPRectAnnotation.
        /// </summary>
        /// <param name="contextId">The string id for the web chart.</param>
		public CPRectAnnotation(string contextId) : base(contextId)
		{
            icon = CPAnnotationView.GetRectangleIcon();
            annotationType = AnnotationMode.Rectangle;
            _descriptor = "Rectangle Annotation";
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
            // When IgnoreDraw is set, neither the shape nor the base drawing happens for this
            // pass.
            if(!IgnoreDraw)
            {
                // Fill is drawn with the annotation's fill opacity folded into its alpha, while
                // the stroke keeps its own color, so fading the fill never fades the outline.
                Visual.DrawRect(canvas, 0, 0, (float)w, (float)h, ColorUtility.ApplyAlphaToColor(GetFillOpacity(), fill), stroke ,strokeThickness);
                // Base drawing runs after the rectangle so anything it adds sits on top of the
                // shape.
                base.Draw(canvas, w, h, info);
            }
        }
    }
}
