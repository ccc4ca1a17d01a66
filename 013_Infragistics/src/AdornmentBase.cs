/*
 * Draws an adornment layer from a snapshot. Render stops when info is null, the snapshot is not
 * valid, or its adornment bounds have no area. Otherwise it clips to those bounds when shouldClip
 * allows, then hands them to RenderLayer.
 */
using System;

namespace Infragistics
{
	public class AdornmentBase : Layer
	{ 
		public override void Render(ChartCanvasView canvas, System.CanvasContext context, float vpx, float vpy, float vpw, float vph, Object info)
		{
			if (info == null)
			{
				return;
			}
			SnapshotBase snapshot = (SnapshotBase)info;
			if (!snapshot.IsValid())
			{
				return;
			}

			NativeRect bounds = snapshot.GetAdornmentBounds();

			float x = bounds.X;
			float y = bounds.Y;
			float w = bounds.Width;
			float h = bounds.Height;

			// A zero-width or zero-height box such as 0×40 ends here, so RenderLayer never gets an
			// empty area.
			if (h <= 0 || w <= 0)
			{
				return;
			}

			if (shouldClip())
			{
				canvas.ClipCanvas(context, x, y, w, h);
			}

			RenderLayer(canvas, context, snapshot, x, y, w, h);
		}
		public virtual void RenderLayer(ChartCanvasView canvas, System.CanvasContext context, SnapshotBase snapshot, float x, float y, float w, float h)
		{

		}
	}
}
