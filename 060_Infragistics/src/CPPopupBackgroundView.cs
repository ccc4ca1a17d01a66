/*
 * Draws a popup's arrow, a triangle on the edge chosen by PopupLocation with its tip on the view's
 * outer edge. ResolveDrawingInfo copies the public fields into a CPPopupBackgroundViewInfo. Draw
 * reads location, colors, arrow position and size from that object and takes the stroke width from
 * the view's own BorderWidth field.
 */
namespace Infragistics
{
	public class CPPopupBackgroundView : DrawingViewBase
	{
		public CPPopupPosition PopupLocation;
		public int BackgroundColor;
		public int BorderColor;
		public int BorderWidth;

		/// <summary>
		/// ArrowPosition and ArrowSize are fractions of the width (Above, Below) or of the height
		/// (Left, Right), not pixels.
		/// </summary>
		public double ArrowPosition;
		public double ArrowSize;

		public CPPopupBackgroundView(string contextId)
            :
            base(contextId)
		{

		}

        public override void Draw(System.CanvasContext canvas, double w, double h, object obj)
		{
			base.Draw(canvas, w, h, obj);

			CPPopupBackgroundViewInfo info = (CPPopupBackgroundViewInfo)obj;
			int border = info.BorderColor;
			int background = info.BackgroundColor;
			int bw = BorderWidth;

			if (info.PopupLocation == CPPopupPosition.Below || info.PopupLocation == CPPopupPosition.Above)
			{
				// Example: w = 200, ArrowPosition 0.5 and ArrowSize 0.1 give ap = 100, arrowSize =
				// 25 (after the 1.25 factor) and half = 12.
				int ap = (int)(info.ArrowPosition * w);
				int arrowSize = (int)(info.ArrowSize * w * 1.25);

				int half = arrowSize/2;

				if (info.PopupLocation == CPPopupPosition.Below)
				{
					// For Below, the base lies at y = half and the tip at y = 0; with the numbers
					// above the corners are (88, 12), (100, 0) and (112, 12). The line in the
					// background color then covers the border along the base.
					float x = ap - arrowSize / 2;
					int y = half;

					DrawCustomShape(canvas, x, y, ap, 0, ap + arrowSize / 2, y, x, y, background, border, bw);
					DrawLine(canvas, x + bw, y, ap + arrowSize / 2 - bw, y, background, bw*2);
				}
				else if (info.PopupLocation == CPPopupPosition.Above)
				{
                    float x = ap - arrowSize / 2;
                    // Above mirrors Below, with the tip on the bottom edge at y = h.
                    int y = (int)(h - half);

                    DrawCustomShape(canvas, x, y, ap, (int)h, ap + arrowSize / 2, y, x, y, background, border, bw);
                    DrawLine(canvas, x + bw, y, ap + arrowSize / 2 - bw, y, background, bw * 2);
				}
			}
			else if (info.PopupLocation == CPPopupPosition.Left || info.PopupLocation == CPPopupPosition.Right)
			{
				int ap = (int)(info.ArrowPosition * h);
				int arrowSize = (int)(info.ArrowSize * h);
				// For side arrows the border width is added to the base offset.
				int half = arrowSize / 2 + bw;

				if (info.PopupLocation == CPPopupPosition.Left)
				{
					// For Left the tip is on the right edge at x = w; for Right it is on the left
					// edge at x = 0.
					int x = (int)(w - half);
					float y = ap - arrowSize / 2;

					DrawCustomShape(canvas, x, y, (int)w, ap, x, ap + arrowSize / 2, x, y, background, border, bw);
					DrawLine(canvas, x, y + bw, x, ap + arrowSize / 2 - bw, background, bw);
				}
				else if (info.PopupLocation == CPPopupPosition.Right)
				{
					int x = half;
					float y = ap - arrowSize / 2;

					DrawCustomShape(canvas, x, y, 0, ap, x, ap + arrowSize / 2, x, y, background, border, bw);
					DrawLine(canvas, x, y + bw, x, ap + arrowSize / 2 - bw, background, bw);
				}
			}
		}

		public override object ResolveDrawingInfo()
		{
			return new CPPopupBackgroundViewInfo() { BackgroundColor = BackgroundColor, BorderColor = BorderColor, PopupLocation = PopupLocation, ArrowPosition = ArrowPosition, ArrowSize = ArrowSize, BorderWidth = BorderWidth };
		}
	}

	public class CPPopupBackgroundViewInfo
	{
		public CPPopupPosition PopupLocation;
		public int BackgroundColor;
		public int BorderColor;
		public int BorderWidth;
		public double ArrowPosition;
		public double ArrowSize;
	}
}
