/*
 * Draws a horizontal progress bar: a full-width rounded track in RemainingColor with the optional
 * border, then a rounded fill from the left edge whose width is Value's share of MaxValue.
 */
using System.Windows.Media;
namespace Infragistics
{
	public class CPProgressBar : DrawingViewBase
	{
		public int BorderColor;
		public int BorderWidth;
		public int ProgressColor;
		public int RemainingColor;
		public int Value;
		public int MaxValue;
		public int CornerRadius;
		public CPProgressBar(string contextId) : base(contextId)
		{
			BorderColor = 0;
			BorderWidth = 0;
			ProgressColor = CurrentTheme.AccentColor.Color;
			RemainingColor = CurrentTheme.GetForegroundColorWithAlpha(0.1).Color;
			Value = 0;
			MaxValue = 100;
			CornerRadius = CurrentTheme.ItemCornerRadius;
		}
		public override void Draw(CanvasContext canvas, double w, double h, object info)
		{
			base.Draw(canvas, w, h, info);
			// Example: w 200, Value 30, MaxValue 100 gives a fill 60 wide; a MaxValue of zero or
			// less draws only the track.
			double progressW = MaxValue > 0 ? w * Value / MaxValue : 0;
			// The radius is capped at half the height so the ends stay round; for example, h 8
			// with CornerRadius 10 uses 4.
			int effectiveCornerRadius = CornerRadius <= h / 2 ? CornerRadius : (int)(h / 2);
			DrawRoundedRect(canvas, 0, 0, (float)w, (float)h, effectiveCornerRadius, RemainingColor, BorderColor, BorderWidth);
			if (progressW > 0)
			{
				DrawRoundedRect(canvas, 0, 0, (float)progressW, (float)h, effectiveCornerRadius, ProgressColor, 0, 0);
			}
		}
	}
}
