/*
 * Draws a pill-shaped bar of icon and label buttons placed from left to right, with an optional
 * alternative button that can take the last segment's place. ShowAltButton and HideAltButton set a
 * flag and re-run SizeChanged inside an animation. When the flag is on, the last segment moves to
 * y = h, below the clipped container, and the alternative button takes its slot. When it is off,
 * the alternative button sits at x = w, just past the right edge. GetCalculatedWidth makes the
 * same substitution, so the pill's width matches whichever button is showing.
 */
namespace Infragistics
{
	public class CPSegementButton : CPView
	{
		private CPIconLabelButton _alternativeButton;
		private CPList _segments;
		private CPViewBase _container;
		private bool _alternativeVisible;
		public CPSegementButton(string contextId) : base(contextId)
		{
			_segments = new CPList();
			SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			CurrentTheme.ApplyLevel3Shadow(this);
			_container = new CPViewBase(base.ContextId);
			// Clipping hides buttons parked outside the bounds, which is how a swapped-out button
			// disappears.
			_container.ClipToBounds = true;
			AddSubview(_container);
		}
		public CPIconLabelButton GetSegmentButton(int index)
		{
			return (CPIconLabelButton)_segments[index];
		}
		public void AddSegment(string title, PathIcon icon, CPIconButtonStyle style, CPThemeColorSet color, ExecutionBlock action, string toolTipTitle)
		{
			// The last constructor argument is true only for text-only segments, meaning no icon
			// and a non-null title.
			CPIconLabelButton button = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, style, icon == null && title != null);
			button.SetText(title);
			button.SetIcon(icon);
			if (color != null)
			{
				button.SetAccentColor(color);
			}
			button.SetTooltip(toolTipTitle, null);
			button.AddClickHandler(delegate(double x, double y)
			{
				action();
			});
			_container.AddSubview(button);
			_segments.Add(button);
		}
		public void AddAlternativeButton(string title, PathIcon icon, ExecutionBlock action)
		{
			CPIconLabelButton button = new CPIconLabelButton(base.ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Standard);
			button.SetText(title);
			button.SetIcon(icon);
			button.AddClickHandler(delegate(double x, double y)
			{
				action();
			});
			_container.AddSubview(button);
			_alternativeButton = button;
		}
		public void ShowAltButton()
		{
			_alternativeVisible = true;
			_container.Animate(CurrentTheme.AnimationDuration, delegate
			{
				SizeChanged(CurrentWidth, CurrentHeight);
			}, null);
		}
		public void HideAltButton()
		{
			_alternativeVisible = false;
			_container.Animate(CurrentTheme.AnimationDuration, delegate
			{
				SizeChanged(CurrentWidth, CurrentHeight);
			}, null);
		}
		public override double GetCalculatedHeight()
		{
			return NativeUIUtility.Utility().Densify(70);
		}
		public override double GetCalculatedWidth()
		{
			double totalW = 0;
			int segmentCount = _segments.Count;
			for (int i = 0; i < segmentCount; i++)
			{
				bool last = i == segmentCount - 1;
				if (_alternativeVisible && last)
				{
					_alternativeButton.CalculateSizeToFit();
					totalW += _alternativeButton.GetCalculatedWidth();
				}
				else
				{
					CPIconLabelButton button = (CPIconLabelButton)_segments[i];
					button.CalculateSizeToFit();
					totalW += button.GetCalculatedWidth();
				}
			}
			// The width adds half the height at each end (one full height in total) plus spacing
			// between segments. For example, widths 80 and 60, height 70 and spacing 8 give 80 +
			// 60 + 70 + 8 = 218.
			return totalW + GetCalculatedHeight() + (segmentCount - 1) * CurrentTheme.ToolbarButtonSpacing;
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			// A radius of half the height makes both ends fully round.
			SetCornerRadius(h / 2);
			MeasureView(_container, 0, 0, w, h);
			int segmentCount = _segments.Count;
			double offsetX = h / 2;
			if (segmentCount > 0)
			{
				for (int i = 0; i < segmentCount; i++)
				{
					bool last = i == segmentCount - 1;
					CPIconLabelButton button = (CPIconLabelButton)_segments[i];
					button.CalculateSizeToFit();
					double buttonW = button.GetCalculatedWidth();
					double buttonH = button.GetCalculatedHeight();
					// offsetX is not advanced for the hidden last segment, so the alternative
					// button below is placed exactly where that segment was.
					if (_alternativeVisible && last)
					{
						_container.MeasureView(button, offsetX, h, buttonW, buttonH);
					}
					else
					{
						_container.MeasureView(button, offsetX, h / 2 - buttonH / 2, buttonW, buttonH);
						offsetX += buttonW + CurrentTheme.ToolbarButtonSpacing;
					}
				}
			}
			if (_alternativeButton != null)
			{
				_alternativeButton.CalculateSizeToFit();
				double buttonW = _alternativeButton.GetCalculatedWidth();
				double buttonH = _alternativeButton.GetCalculatedHeight();
				if (!_alternativeVisible)
				{
					offsetX = w;
				}
				_container.MeasureView(_alternativeButton, offsetX, h / 2 - buttonH / 2, buttonW, buttonH);
			}
		}
	}
}
