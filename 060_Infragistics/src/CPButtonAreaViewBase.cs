/*
 * Provides the base of a button bar: a content view that fills the whole area and a second view
 * that carries the theme's button-area shadow. Both views take the bar's background color. The
 * shadow view is sized with the bar unless HideShadow is set.
 */
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;

namespace Infragistics
{
	public class CPButtonAreaViewBase : CPViewBase
	{
		private CPView _circle;
		private CPViewBase _contentArea;
		public bool HideShadow { get; set; }
		public CPButtonAreaViewBase(string contextId) : base (contextId)
		{
			_circle = new CPView(ContextId);
			AddSubview(_circle);
			CurrentTheme.ApplyButtonAreaShadow(_circle);
			_contentArea = new CPViewBase(ContextId);
			AddSubview(_contentArea);
		}

		public override void SetBackgroundColor(Color color)
		{
			base.SetBackgroundColor(color);
			_contentArea.SetBackgroundColor(color);
			_circle.SetBackgroundColor(color);
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			MeasureView(_contentArea, 0, 0, w, h);
			if (!HideShadow)
			{
				MeasureView(_circle, 0, 0, w, h);
			}
			// The radius is half the width and is applied even when HideShadow skips resizing the
			// view.
			_circle.SetCornerRadius(w / 2);

		}
	}
}
