/*
 * Builds a search bar row: a bordered rounded field holding a dimmed search icon, a text box and a
 * clear button that is shown or hidden as the text changes. Text changes toggle the clear button
 * and pass the current text to the searchChanged callback, and the clear button empties the text
 * box. SizeChanged lays the pieces out from left to right inside the border and can add a one-unit
 * separator along the bottom.
 */
using System;
using System.Windows.Media;
namespace Infragistics
{
	public class CPSearchBar : CPViewBase
	{
		private ObjectBlock _searchChangedBlock;
		private PathIconView _searchButton;
		private CPIconButton _clearSearchButton;
		private CPViewBase _separator;
		private CPView _border;
		public CPSearchBar(string contextId, PathIcon searchIcon, PathIcon clearIcon, ObjectBlock searchChanged) : base(contextId)
		{
			_searchChangedBlock = searchChanged;
			_border = new CPView(base.ContextId);
			_border.SetBorderWidth(CurrentTheme.BorderWidth1);
			_border.SetBorderColor(CurrentTheme.DividerColor.Native);
			_border.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			AddSubview(_border);
			SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			this.SearchTextbox = new CPTextView(base.ContextId);
			// Without a callback, no text-changed handler is registered, so typing then never
			// changes the clear button's visibility.
			if (_searchChangedBlock != null)
			{
				SearchTextbox.RegisterTextChanged(delegate
				{
					SearchTextChanged();
				});
			}
			this.SearchTextbox.TextBoxPadding = 0;
			this.SearchTextbox.SetHintTextColor(CurrentTheme.HintTextColor.Native);
			this.SearchTextbox.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			this.SearchTextbox.SetTextColor(CurrentTheme.ForegroundColor.Native);
			AddSubview(this.SearchTextbox);
			_searchButton = new PathIconView(base.ContextId);
			_searchButton.IconColor = CurrentTheme.ForegroundColor.Native;
			_searchButton.SetIcon(searchIcon);
			AddSubview(_searchButton);
			_clearSearchButton = new CPIconButton(base.ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Standard);
			_clearSearchButton.SetIcon(clearIcon);
			_clearSearchButton.AddClickHandler(delegate(double x, double y)
			{
				SearchTextbox.SetText("");
			});
			_clearSearchButton.IsHidden = true;
			AddSubview(_clearSearchButton);
			_separator = new CPViewBase(base.ContextId);
			_separator.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			AddSubview(_separator);
		}
		public bool HasBottomSeparator { get; set; }
		void SearchTextChanged()
		{
			string text = this.SearchTextbox.GetText();
			// Null and empty text both count as no search and hide the clear button; in either
			// case the text is still passed to the callback.
			if (text == null || text.Equals(""))
			{
				_clearSearchButton.IsHidden = true;
			}
			else
			{
				_clearSearchButton.IsHidden = false;
			}
			_searchChangedBlock(text);
		}
		public CPTextView SearchTextbox { get; set; }
		public void SetSearchInnerBackgroundColor(Color color)
		{
			_border.SetBackgroundColor(color);
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double searchBarHeight = CurrentTheme.SmallHitSize;
			double spacing = CurrentTheme.Padding5;
			double inset = CurrentTheme.Padding10;
			double iconSize = (double)(searchBarHeight * 0.7);
			MeasureView(_border, inset, (h - searchBarHeight) / 2, w - inset * 2, searchBarHeight, 1);
			double tbOffsetX = inset * 2;
			MeasureView(_searchButton, tbOffsetX, (h - iconSize) / 2, iconSize, iconSize, CurrentTheme.DisabledOpacity);
			tbOffsetX += iconSize + spacing;
			this.SearchTextbox.CalculateSizeToFit();
			// Example: w 300, inset 10, bar height 40 and spacing 5 give a 28-unit icon at x 20
			// and a text box at x 53 with width 300 - 53 - 28 - 10 = 209, which leaves the right
			// end for the clear button.
			double tbWidth = w - tbOffsetX - iconSize - inset;
			MeasureView(this.SearchTextbox, tbOffsetX, (h - searchBarHeight) / 2, tbWidth, searchBarHeight, 1);
			_clearSearchButton.CalculateSizeToFit();
			double size = _clearSearchButton.GetCalculatedWidth();
			MeasureView(_clearSearchButton, w - size - inset, (h - size) / 2, size, size, 1);
			// Without this flag, the separator is never measured here.
			if (HasBottomSeparator)
			{
				double thickness = NativeUIUtility.Utility().Densify(1);
				MeasureView(_separator, 0, h - thickness, w, thickness);
			}
		}
	}
}
