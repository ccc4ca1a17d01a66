using System;

namespace Infragistics
{
    /// <summary>
    /// This class is the display controller class of the Info graphics implemented Free form Pen Annotation.
    /// </summary>
    public class CPFreeFormPenAnnotation : CPAnnotationBase
    {
        /// <summary>
        /// Constructor for a CPFreeFormPenAnnotation.
        /// </summary>
        /// <param name="contextId">The string id for the web chart.</param>
        public CPFreeFormPenAnnotation(string contextId) : base(contextId)
        {
            icon = CPAnnotationView.GetFreeHandIcon();
            annotationType = AnnotationMode.FreeFormPen;
            // Both arrays start empty and always grow together, so the same index in each gives
            // one point.
            _pointsX = new double[0];
            _pointsY = new double[0];
            _offsetX = 0;
            _offsetY = 0;
            _descriptor = "Pen Annotation";
        }

        private double[] _pointsX;
        private double[] _pointsY;
        private double _offsetX;
        private double _offsetY;

        /// <summary>
        /// Adds a new point to the underlying points array for the free form pen drawing annotation.
        /// </summary>
        /// <param name="x">X coordinate point to add.</param>
        /// <param name="y">Y coordinate point to add.</param>
        public void AddPenPoint(double x, double y)
        {
            int count = _pointsX.Length;
            
            if(count > 0)
            {
                // A point 5 units or less from the last kept point is dropped, which thins dense
                // pointer input. The first point is always kept.
                int maxPointsDistanceToIgnore = 5;

                double lastX = _pointsX[count - 1];
                double lastY = _pointsY[count - 1];

                double euclidianDistance = Math.Sqrt(Math.Pow(x - lastX, 2) + Math.Pow(y - lastY, 2));
                if(euclidianDistance <= maxPointsDistanceToIgnore)
                {
                    return;
                }
            }

            _pointsX = ArrayUtility.AddToArray(x, _pointsX);
            _pointsY = ArrayUtility.AddToArray(y, _pointsY);


            float geomX = (float)x;
            float geomY = (float)y;
            
            //While growing the underlying array of points for this annotation, we want to know the max width and height 
            //and the offset x and offset y.
            float extraPadding = CPAnnotationView.MAX_STROKE_THICKNESS;

            //Checking if this is the first point.
            if (_boundsWithinParentView.Width == -1)
            {
                _boundsWithinParentView = new NativeRect(geomX, geomY, 0, 0);
            }
            else
            {
                float oldX = _boundsWithinParentView.X;
                float oldWidth = _boundsWithinParentView.Width;
                
                float newWidth;
                if (geomX - extraPadding < oldX)
                {
                    // When the point extends past the left edge, the width grows by the overhang
                    // plus padding, so the old right edge stays where it was.
                    newWidth = oldX - geomX + oldWidth + extraPadding;
                }
                else
                {
                    newWidth = (geomX + extraPadding) - oldX;
                }
                // Max keeps the bounds from ever shrinking as more points arrive.
                _boundsWithinParentView.Width = Math.Max(oldWidth, newWidth);

                float oldY = _boundsWithinParentView.Y;
                float oldHeight = _boundsWithinParentView.Height;
                
                float newHeight;
                if (geomY - extraPadding < oldY)
                {
                    newHeight = oldY - geomY + oldHeight + extraPadding;
                }
                else
                {
                    newHeight = (geomY + extraPadding) - oldY;
                }
                _boundsWithinParentView.Height = Math.Max(oldHeight, newHeight);
                //Need to check the new x and y cordinates since we want to drag a bounds rect from the left to right and bottom to top.
                _boundsWithinParentView.X = Math.Min(_boundsWithinParentView.X, geomX - extraPadding);
                _boundsWithinParentView.Y = Math.Min(_boundsWithinParentView.Y, geomY - extraPadding);

                // The offset follows the bounds origin so points can be drawn relative to the
                // box's top-left corner.
                _offsetX = _boundsWithinParentView.X;
                _offsetY = _boundsWithinParentView.Y;
            }
		}

        /// <summary>
        /// Scales the underlying array of points from global cordinates to local cordinates so that we can draw points
        /// relavtive to their current local view - This is scaled as if the local coordinates were 0,0 => 1,1.
        /// This method also resets the edit mode of the annotation.
        /// </summary>
        public void ScalePenPointsToLocalView()
        {
            double width = CurrentWidth;
            double height = CurrentHeight;

            for(int i = 0; i < _pointsX.Length; i++)
            {
                // This maps each point to roughly 0..1 of the current size; a zero width or height
                // gives infinities or NaN. Running this twice rescales points that are already
                // local.
                _pointsX[i] = (_pointsX[i] - _offsetX)/width;
                _pointsY[i] = (_pointsY[i] - _offsetY)/height;
            }
            _offsetX = 0;
            _offsetY = 0;
            // Leaving edit mode makes Draw multiply by the view size instead of 1, which matches
            // the now-normalised points.
            _isInEditMode = false;
        }

        /// <summary>
        /// This event will return the bounds of the free pen form drawing in global cordinates.
        /// </summary>
        /// <param name="parentWidth">Bounds width of the underlying graph plot area.</param>
        /// <param name="parentHeight">Bounds height of the underlying graph plot area</param>
        /// <returns>Returns the width and height of the underlying free form pen drawing.</returns>
        public override NativeRect CalculateBoundsWithinParent(float parentWidth, float parentHeight)
        {
            return _boundsWithinParentView;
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
                // At least two points are needed to make a path, so a single tap draws nothing,
                // including the base drawing.
                if(_pointsX.Length < 2)
                {
                    return;
                }
                
                double firstXVal = _pointsX[0];
                double firstYVal = _pointsY[0];

                float currentWidth = (float)w;
                float currentHeight = (float)h;
                // During editing the points are still in parent coordinates, so they are only
                // shifted by the offset and multiplied by 1.
                if(_isInEditMode)
                {
                    currentWidth = 1;
                    currentHeight = 1;
                }
                
                // Save and restore wrap the path so this stroke's canvas state does not carry over
                // into base.Draw.
                Visual.SaveCanvas(canvas);
                Visual.ResetPath(canvas);
                Visual.MoveTo(canvas, (float)((firstXVal - _offsetX) * currentWidth), (float)((firstYVal - _offsetY) * currentHeight));
                for(int i = 1; i < _pointsX.Length; i++)
                {
                    double justX = _pointsX[i];
                    double justY = _pointsY[i];
                    Visual.LineTo(canvas, (float)(justX - _offsetX) * currentWidth, (float)(justY - _offsetY) * currentHeight); //Remember it is scaled small.
                }
                Visual.FillShape(canvas, 0, ResolveLineColor(), (float)strokeThickness);
                Visual.RestoreCanvas(canvas);

                base.Draw(canvas, w, h, info);
            }
        }

    }
}
