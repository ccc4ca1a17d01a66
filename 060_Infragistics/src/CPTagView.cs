/*
 * Draws a pill-shaped tag with a text label on the left and, at its right end, either a small
 * round hole or an icon. SetText and ResetView clear cached sizes. CalculateSizeToFit measures the
 * unclipped desired size, and CalculateActualWidth remeasures the label against the available
 * width and records whether it was clipped, which turns tooltips on. SizeChanged uses those
 * results to lay out two overlapping background views, the hole or icon, and the label.
 */
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;

namespace Infragistics
{
	public class CPTagView : CPInteractionView
	{
		private double _leftCornerRadius;
		private double _holeRadius;
		private CPView _pillBackgroundView;
		private CPView _pillBackgroundViewRight;
		private CPView _labelHole;
		private double _punchOutSpacing;
		private double _punchOutSize;
		private double _labelPadding;
		private double _holeSize;
		private double _holeIconSize;
		private CPLabel _label;
		private PathIconView _holeIcon;
		private string _buttonSizingGuide;
		private double _tagOpacity;
		private double _desiredWidth;
		private double _desiredLabelWidth;
		private double _desiredHeight;
		private double _actualWidth;
		private bool _isClipped;

		public CPTagView(string contextId, string sizingGuide) : base(contextId)
		{
			_tagOpacity = 1;
			_labelPadding = CurrentTheme.Padding5;
			_buttonSizingGuide = sizingGuide;

			_leftCornerRadius = CurrentTheme.SmallCornerRadius;
			_holeRadius = NativeUIUtility.Utility().Densify(3.0);
			_holeSize = _holeRadius * 2;
			_holeIconSize = CurrentTheme.Padding20;
			_punchOutSpacing = CurrentTheme.Padding10;
			// Width reserved at the right for the hole. With padding 5, hole 6 and spacing 10 it
			// is 21.
			_punchOutSize = _labelPadding + _holeSize + _punchOutSpacing;

			_pillBackgroundView = new CPView(ContextId);
			_pillBackgroundView.SetCornerRadius(_leftCornerRadius);
			AddSubview(_pillBackgroundView);

			_pillBackgroundViewRight = new CPView(ContextId);
			AddSubview(_pillBackgroundViewRight);

			_labelHole = new CPView(ContextId);
			_labelHole.SetCornerRadius(_holeRadius);
			_labelHole.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			AddSubview(_labelHole);

			_label = new CPLabel(ContextId);
			_label.SetFont(SizingGuide.FontSize, SizingGuide.Font);
			_label.SetTextClipping(true);
			AddSubview(_label);
		}

		/// <summary>
		/// Resolved from the current theme on each access, not cached.
		/// </summary>
		public CPButtonLayoutGuide SizingGuide
		{
			get
			{
				return CurrentTheme.ResolveButtonGuide(_buttonSizingGuide);
			}
		}

		public void SetLabelHoleColor(System.Windows.Media.Color color)
		{
			_labelHole.SetBackgroundColor(color);
		}

		protected override bool SupportsTooltips
		{
			get
			{
				return _isClipped;
			}
		}

		public void SetTagColor(CPThemeColor pillColor, System.Windows.Media.Color foregroundColor)
		{
			_pillBackgroundView.SetBackgroundColor(pillColor.Native);
			_pillBackgroundViewRight.SetBackgroundColor(pillColor.Native);
			_label.SetTextColor(foregroundColor);
		}

		/// <summary>
		/// Only stored here. It is applied to every subview on the next SizeChanged pass.
		/// </summary>
		public void SetTagOpacity(double opacity)
		{
			_tagOpacity = opacity;
		}

		/// <summary>
		/// The icon view is created once and then reused. When it exists, SizeChanged lays out the
		/// icon in place of the hole view.
		/// </summary>
		public void SetHoleIcon(PathIcon icon)
		{
			if(_holeIcon == null)
			{
				_holeIcon = new PathIconView(ContextId);
				_holeIcon.OutlineOnly = false;
				AddSubview(_holeIcon);
			}

			_holeIcon.SetIcon(icon);
			_holeIcon.Render(false);
		}

		protected CPLabel Label
		{
			get
			{
				return _label;
			}
		}

		public void SetText(String text)
		{
			_label.SetText(text);
			SetTooltip(text, null);
			ResetView();
		}

		public void ResetView()
		{
			MarkSizeDirty();
			// -1 marks both widths as unmeasured, so the next CalculateSizeToFit and
			// CalculateActualWidth recompute them instead of returning cached values.
			_actualWidth = -1;
			_desiredWidth = -1;
		}

		public void SetBorderStyle(int width, Color color)
		{
			_pillBackgroundView.SetBorderWidth(width);
			_pillBackgroundView.SetBorderColor(color);

			_pillBackgroundViewRight.SetBorderWidth(width);
			_pillBackgroundViewRight.SetBorderColor(color);
		}

		public override void CalculateSizeToFit()
		{
			base.CalculateSizeToFit();

			if(_desiredWidth == -1)
			{
				_label.CalculateSizeToFit();

				_desiredLabelWidth = _label.GetCalculatedWidth();
				_desiredWidth = _labelPadding  + _desiredLabelWidth + _punchOutSize;
				// The pill height is the label height plus the guide's icon-label padding above
				// and below.
				_desiredHeight = _label.GetCalculatedHeight() + (SizingGuide.IconLabelPadding * 2);
			}
		}

		public double CalculateActualWidth(double availWidth)
		{
			if(_actualWidth < 0)
			{
				CalculateSizeToFit();

				// measure the label again using its actual label width constraint
				_label.CalculateSizeToFit(availWidth - _labelPadding - _punchOutSize);
				double actualLabelWidth = _label.GetCalculatedWidth();
				// Ceiling keeps fractional measurement differences from counting as clipping. The
				// result is what SupportsTooltips returns.
				_isClipped = Math.Ceiling(actualLabelWidth) < _desiredLabelWidth;

				_actualWidth = _labelPadding + actualLabelWidth + _punchOutSize;
			}

			return _actualWidth;
		}

		/// <summary>
		/// Reports the unclipped desired width, not the width actually laid out.
		/// </summary>
		public override double GetCalculatedWidth()
		{
			return _desiredWidth;
		}

		public override double GetCalculatedHeight()
		{
			return _desiredHeight;
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			// The result is cached, so only the first call after a reset constrains the label to
			// w.
			CalculateActualWidth(w);

			double actualTextW = _label.GetCalculatedWidth();
			double actualTextH = _label.GetCalculatedHeight();
			double finalWidth = _labelPadding + actualTextW + _punchOutSize;
			double pillVertStart = ((h / 2.0) - (_desiredHeight / 2.0));
			// Half the height gives the right view fully rounded ends.
			double cornerRadius = _desiredHeight / 2.0;

			_pillBackgroundViewRight.SetCornerRadius(cornerRadius);

			// Both views share one width, and the right one is shifted by the radius difference.
			// With height 20 (radius 10), left radius 4 and finalWidth 100, the shift is 6: the
			// left view spans 0–94 and the right view spans 6–100. The result is small corners on
			// the left and a round end on the right.
			double extraFillSpace = cornerRadius - _leftCornerRadius;
			double fillViewWidth = finalWidth - extraFillSpace;

			MeasureView(_pillBackgroundView, 0, pillVertStart, fillViewWidth, _desiredHeight, _tagOpacity);
			MeasureView(_pillBackgroundViewRight, extraFillSpace, pillVertStart, fillViewWidth, _desiredHeight, _tagOpacity);

			if(_holeIcon != null)
			{
				// The icon is right-aligned 2 scaled units inside the pill and centred vertically.
				MeasureView(_holeIcon, finalWidth - NativeUIUtility.Utility().Densify(2.0) - _holeIconSize, (h - _holeIconSize) / 2.0, _holeIconSize, _holeIconSize, _tagOpacity);
			}
			else
			{
				MeasureView(_labelHole, finalWidth - _punchOutSpacing - _holeSize, (h - _holeSize) / 2.0, _holeSize, _holeSize, _tagOpacity);
			}

			// The label is centred vertically, with its top rounded up to a whole unit.
			double labelVert = (double)Math.Ceiling((h - actualTextH) / 2.0);
			MeasureView(_label, _labelPadding, labelVert, actualTextW, actualTextH, _tagOpacity);
		}

		/// <summary>
		/// Return and Space both fire the same click as a pointer click.
		/// </summary>
		public override CPList GetSupportedKeyCommands()
		{
			CPList commands = base.GetSupportedKeyCommands();
			commands.Add(new CPKeyCommand(new CPKeyCombo(Key.Return), new CPKeyboardCommandBlock((k)=>
			{
				TriggerClick();
			})));

			commands.Add(new CPKeyCommand(new CPKeyCombo(Key.Space), new CPKeyboardCommandBlock((k) =>
			{
				TriggerClick();
			})));

			return commands;
		}
	}
}
