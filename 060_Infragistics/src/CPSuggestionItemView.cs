/*
 * Draws a rounded, bordered clickable item with an optional leading icon, a wrapping label and,
 * for drop-down items, a trailing chevron. CalculateSizeToFit caches a width and height built from
 * theme paddings and the label's measured size, and the size getters only return those cached
 * values, so it must run before they are read. SizeChanged applies the same padding rules to place
 * the pieces left to right, each centred vertically.
 */
namespace Infragistics
{
	using System;

	public class CPSuggestionItemView : CPInteractionView
	{
		private CPLabel _label;
		private PathIconView _dropDownIcon;
		private PathIconView _icon;
		private bool _isDropDown;
		/// <summary>
		/// Both cached sizes stay 0 until CalculateSizeToFit has run.
		/// </summary>
		private double _calcW;
		private double _calcH;
		
		public CPSuggestionItemView(string contextId, bool isDropDown) : base(contextId)
		{
			_isDropDown = isDropDown;
			_icon = new PathIconView(contextId);
			_icon.IsHidden = true;
			this.AddSubview(_icon);
			_label = new CPLabel(contextId);
			_label.SetTextWrapping(true);
			AddSubview(_label);
			if (isDropDown)
			{
				_dropDownIcon = new PathIconView(this.ContextId);
				_dropDownIcon.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
				AddSubview(_dropDownIcon);
			}
			this.IgnoreDisabledOpacity = true;
			this.SetBorderWidth(CurrentTheme.BorderWidth1);
			CurrentTheme.ApplyCornerRadiusToButton(this, CurrentTheme.Padding16);
			this.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			this.SetBorderColor(CurrentTheme.SubtleColor.Native);
			_label.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
			_label.SetTextColor(CurrentTheme.ForegroundColor.Native);
		}
		public void SetIcon(PathIcon icon)
		{
			_icon.SetIcon(icon);
			// The icon's visibility decides the padding in both measuring and layout, so a null
			// icon also switches the item back to the wider no-icon padding.
			_icon.IsHidden = icon == null;
		}
		
		public CPLabel TextLabel => _label;
		public PathIconView DropDownIcon => _dropDownIcon;
		
		public override void CalculateSizeToFit()
		{
			this.CalculateSizeToFit(0);
		}
		/// <summary>
		/// A limitWidth of 0 or less means the label is measured without a width limit.
		/// </summary>
		public void CalculateSizeToFit(double limitWidth)
		{
			var theme = this.CurrentTheme;
			var hasIcon = _icon != null && !_icon.IsHidden;
			// Example: with no icon and no drop-down, both sides get Padding16. A drop-down
			// without an icon gets 16 on the left and 10 on the right, plus 16 for the chevron and
			// 3 for its gap. With an icon, both sides get 10, plus 16 for the icon.
			var spaceL = hasIcon? theme.Padding10 : theme.Padding16;
			var spaceR = _isDropDown || hasIcon? theme.Padding10 : spaceL;
			var vSpace = NativeUIUtility.Utility().Densify(8);
			double w = spaceL + spaceR;
			
			if (_dropDownIcon != null && !_dropDownIcon.IsHidden)
			{
				var dropIconSize = theme.Padding16;
				w += dropIconSize;
				w += theme.Padding3;
			}
			if (_icon != null && !_icon.IsHidden)
			{
				var iconSize = theme.Padding16;
				w += iconSize;
			}
			if (limitWidth > 0)
			{
				// The text always gets at least 20, so the item can come out wider than limitWidth
				// when the paddings alone use it up.
				var textMaxW = System.Math.Max(20, limitWidth - w);
				_label.CalculateSizeToFit(textMaxW);
			}
			else
			{
				_label.CalculateSizeToFit();
			}
			w += _label.GetCalculatedWidth();
			_calcW = w;
			// The icons do not affect the height; it is the label height plus 8 density-scaled
			// units above and below it.
			_calcH = _label.GetCalculatedHeight() + vSpace * 2;
		}
		public override double GetCalculatedHeight()
		{
			return _calcH;
		}
		public override double GetCalculatedWidth()
		{
			return _calcW;
		}
		/// <summary>
		/// This uses the label's size as last measured, so CalculateSizeToFit must have run for the
		/// current text.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			var theme = this.CurrentTheme;
			var hasIcon = _icon != null && !_icon.IsHidden;
			var spaceL = hasIcon ? theme.Padding10 : theme.Padding16;
			var spaceR = _isDropDown || hasIcon ? theme.Padding10 : spaceL;
			var vSpace = NativeUIUtility.Utility().Densify(8);
			var iconSize = theme.Padding16;
			var x = spaceL;
			
			if (hasIcon)
			{
				this.MeasureView(_icon, x, h / 2 - iconSize / 2, iconSize, iconSize);
				x += iconSize;
				x += theme.Padding3;
			}
			var labelH = _label.GetCalculatedHeight();
			var labelW = _label.GetCalculatedWidth();
			this.MeasureView(_label, x, h / 2 - labelH / 2, labelW, labelH);
			x += labelW;
			if (_dropDownIcon != null && !_dropDownIcon.IsHidden)
			{
				this.MeasureView(_dropDownIcon, x, h / 2 - iconSize / 2, iconSize, iconSize);
			}
		}
	}
}
