/*
 * Paints a list of annotations onto a canvas, drawing each one in local coordinates after moving
 * the canvas origin to that annotation's current position. A null list draws nothing.
 */
using Infragistics;

namespace Infragistics
{
	public class AnnotationDrawingView : DrawingViewBase
	{
		public AnnotationDrawingView(string contextId) : base(contextId)
		{
		}

		public override void Draw(CanvasContext canvas, double w, double h, object info)
		{
			CPList annotations = (CPList)info;
			if (annotations != null)
			{
				for (int i = 0; i < ((System.Collections.Generic.List<object>)annotations).Count; i++)
				{
					// The canvas state is saved before the translate and restored after the
					// export, so one annotation's offset does not carry over into the next.
					SaveCanvas(canvas);
					CPAnnotationBase annotation = (CPAnnotationBase)((System.Collections.Generic.List<object>)annotations)[i];
					base.TranslateCanvas(canvas, (float)annotation.CurrentX, (float)annotation.CurrentY);
					annotation.ExportAnnotationToCanvas(canvas, annotation.CurrentWidth, annotation.CurrentHeight, null);
					RestoreCanvas(canvas);
				}
			}
		}
	}
}
