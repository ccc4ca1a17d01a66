/*
 * Base annotation view: it owns a child CPAnnotationVisual whose delegate is this object, so when
 * the visual draws it calls back into Draw, which subclasses override to paint their shape. The
 * geometry is kept as startPoint and endPoint in parent coordinates. SetBoundsWithinParent writes
 * those points from a rectangle, and CalculateBoundsWithinParent turns them back into a normalized
 * rectangle clipped to the parent. Both methods cache the result in _boundsWithinParentView.
 * CreateAnnotation maps an AnnotationMode to its concrete subclass.
 */
using System;


using System.Linq;




namespace Infragistics

{
    public class CPAnnotationBase : CPViewBase, CPAnnotationVisualDelegate

    {

        public bool IgnoreDraw { get; set; }


        public AnnotationMode annotationType;

        protected CPAnnotationVisual Visual;

        protected bool _isInEditMode;

        public double percentX;


        public double percentY;


        public double percentWidth;


        public double percentHeight;


        public double startPercentX;


        public double startPercentY;


        public double startPercentWidth;


        public double startPercentHeight;


        [Weak]

        public AnnotationDelegate AnnotationDelegate;


        protected NativeRect _boundsWithinParentView;


        public NativePoint startPoint;


        public NativePoint endPoint;


        protected double _angle;


        public int stroke;

        public int fill;

        public int fillOpacity;

        public int strokeThickness;

        public float padding;

        public PathIcon icon;

        /// <summary>
        /// Treats a stroke of 0 as unset and replaces it with a fixed default color, so drawing
        /// code never receives 0 from this method.
        /// </summary>
        protected int ResolveLineColor()

        {

            int resolvedColor = stroke;

            if (stroke == 0)

            {

                resolvedColor = ColorUtility.CreateColor(255, 0, 0, 0);

            }

            return resolvedColor;

        }

        protected string _descriptor = "default annotation";

        public CPAnnotationBase(String contextId)

            : base(contextId)

        {

            // Turning clipping off lets a shape's stroke or decorations draw past the view's own
            // bounds.
            ClipToBounds = false;

            _angle = 0;

            _isInEditMode = true;

            // The visual is added as a subview and its delegate is set to this object, which
            // routes its Draw calls to this annotation's Draw.
            Visual = new CPAnnotationVisual(ContextId);

            Visual.VisualDelegate = this;

            AddSubview(Visual);

            // The cached rectangle starts at width and height -1 and keeps them until
            // SetBoundsWithinParent or CalculateBoundsWithinParent replaces it.
            _boundsWithinParentView = new NativeRect(0, 0, -1, -1);


        }

        public virtual void Draw(CanvasContext canvas, double w, double h, object info)
        {
        }

        /// <summary>
        /// By default export uses the same drawing as on-screen rendering. Subclasses may override
        /// this method to draw differently when exporting.
        /// </summary>
        public virtual void ExportAnnotationToCanvas(CanvasContext canvas, double w, double h, object info)

        {

            Draw(canvas, w, h, info);

        }

        public void Render(bool async)

        {

            Visual.Render(async);

        }

        public virtual String GetName()

        {

            return _descriptor;

        }

        /// <summary>
        /// Stores the rectangle as its top-left and bottom-right corners, so
        /// CalculateBoundsWithinParent can rebuild it later.
        /// </summary>
        public virtual void SetBoundsWithinParent(float x, float y, float width, float height)

        {

            this.startPoint.X = x;

            this.startPoint.Y = y;

            this.endPoint.X = x + width;

            this.endPoint.Y = y + height;

            _boundsWithinParentView = new NativeRect(x, y, width, height);
        }

        /// <summary>
        /// Normalizes the two points, so they may be given in any drag direction, and then clips
        /// the rectangle to the parent. Example: start (-10, 20), end (50, 5), parent 40 by 100
        /// gives x -10, y 5, width 60, height 15. The left clip makes it x 0 and width 50, and the
        /// right clip makes width 40, so the result is (0, 5, 40, 15). A shape lying wholly past
        /// the right or bottom edge comes out with a negative width or height.
        /// </summary>
        public virtual NativeRect CalculateBoundsWithinParent(float parentWidth, float parentHeight)

        {

            float x = Math.Min(this.startPoint.X, this.endPoint.X);


            float y = Math.Min(this.startPoint.Y, this.endPoint.Y);


            float width = (float)Math.Abs(this.endPoint.X - this.startPoint.X);


            float height = (float)Math.Abs(this.endPoint.Y - this.startPoint.Y);

            if (x < 0)

            {

                width += x;

                x = 0;

            }

            if (x + width > parentWidth)

            {

                width = parentWidth - x;

            }

            if (y < 0)

            {

                height += y;

                y = 0;

            }

            if (y + height > parentHeight)

            {

                height = parentHeight - y;


            }
            _boundsWithinParentView = new NativeRect(x, y, width, height);
            return _boundsWithinParentView;
        }

        public virtual NativeRect GetBoundsWithinParent()

        {

            return _boundsWithinParentView;

        }

        /// <summary>
        /// Returns null for any mode without a case here, so callers must handle null.
        /// </summary>
        public static CPAnnotationBase CreateAnnotation(String contextId, AnnotationMode type)

        {

            switch (type)

            {

                case AnnotationMode.Rectangle:

                    return new CPRectAnnotation(contextId);


                case AnnotationMode.Circle:

                    return new CPCircleAnnotation(contextId);


                case AnnotationMode.Line:

                    return new CPLineAnnotation(contextId);


                case AnnotationMode.Arrow:

                    return new CPArrowAnnotation(contextId);


                case AnnotationMode.FreeFormPen:

                    return new CPFreeFormPenAnnotation(contextId);


                case AnnotationMode.Label:


                    return new CPLabelAnnotation(contextId);

                default:

                    return null;

            }

        }

        public override void SizeChanged(double w, double h)

        {

            base.SizeChanged(w, h);

            // Keeps the drawing visual sized to the whole annotation each time the annotation
            // resizes.
            MeasureView(Visual, 0, 0, w, h);

        }

        /// <summary>
        /// The minimum is three times the stroke thickness in each direction, scaled by the zoom
        /// level. Example: thickness 4 at zoom 2 gives 24 by 24.
        /// </summary>
        public virtual NativeSize GetMinimumSize()

        {

            double width = strokeThickness * 3;

            double height = strokeThickness * 3;

            return new NativeSize((float)NativeUIUtility.Utility().Densify(width), (float)NativeUIUtility.Utility().Densify(height));

        }

        public int GetFillOpacity()

        {

            return fillOpacity;

        }

        public virtual void AnnotationLostFocus()

        {

        }

        public virtual void AnnotationGotFocus()

        {

        }
    }

}
