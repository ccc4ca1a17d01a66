/*
 * Implements a search cell for a grid, with a text field in the centre area, a clear button on the
 * right and an optional extra view before it. Each edit trims the text to 150 characters, toggles
 * the clear button and reports the text at once through SearchTextChanged. When auto-search is on,
 * the edit also starts the timer, which runs the search callback once after the delay. Pressing
 * Enter runs the search immediately for non-blank text. The cell starts disabled with the field
 * hidden, and EnableSearch or DisableSearch makes the field visible in an active or a dimmed
 * state.
 */
using System;
using System.Windows.Media;
namespace Infragistics
{
	public class CPSearchCell : CPGridViewItemTextBoxCell
	{
		private CPIconButton _clearButton;
		private CPTextView _searchField;
		private StringBlock _searchBlock;
		private CPTimer _searchTimer;
		private double _searchInputTimer;
		public StringBlock SearchTextChanged;
		private CPViewBase _extraRightView;
		private int _searchCharacterLimit;
		public static string SearchHintText;
		public CPSearchCell(string contextId, string identifier, StringBlock searchBlock, string sizingGuide)
			: this(contextId, identifier, searchBlock, 0.5, sizingGuide)
		{
		}
		public CPSearchCell(string contextId, string identifier, StringBlock searchBlock, double delayDuration, string sizingGuide)
			: base(contextId, sizingGuide, identifier)
		{
			_searchCharacterLimit = 150;
			// The cell is disabled while ignoring disabled opacity, so it is not drawn faded;
			// DisableSearch later turns that flag off to show the dimmed state.
			Disable();
			IgnoreDisabledOpacity = true;
			DisableBackgroundHighlights = true;
			CPTheme theme = CurrentTheme;
			_searchBlock = searchBlock;
			_clearButton = new CPIconButton(contextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Standard);
			_clearButton.SetIcon(UIPathIcons.Icons().GetCloseIcon());
			_clearButton.IsHidden = true;
			_clearButton.AddClickHandler(delegate(double x, double y)
			{
				ClearClicked();
			});
			AddSubview(_clearButton);
			_searchField = new CPTextView(contextId);
			_searchField.SetHintText(SearchHintText);
			_searchField.SetTextColor(theme.ForegroundColor.Native);
			_searchField.SetHintTextColor(theme.ForegroundColor.Native);
			_searchField.SetBackgroundColor(theme.ItemBackgroundColor.Native);
			_searchField.TurnOffAutoCapitalization();
			_searchField.SetFont(theme.FontSizeBody, theme.RegularFont);
			_searchField.RegisterTextChanged(delegate
			{
				HandleSearchTextChanged();
			});
			_searchField.RegisterEnterKeyPressed(delegate
			{
				EnterKeyPressed();
			});
			_searchField.RegisterGotFocus(delegate
			{
				// While the field has focus, the hint is drawn with DisabledOpacity as its alpha
				// on a 0..255 scale; on lost focus it returns to the full foreground color.
				_searchField.SetHintTextColor(ColorUtility.ApplyAlphaToNativeColor((int)(255d * theme.DisabledOpacity), theme.ForegroundColor.Native));
			});
			_searchField.RegisterLostFocus(delegate
			{
				_searchField.SetHintTextColor(theme.ForegroundColor.Native);
			});
			_searchField.IsHidden = true;
			AddSubview(_searchField);
			_searchInputTimer = delayDuration;
			_searchTimer = new CPTimer(ContextId);
			CustomRightEdgePadding = theme.Padding10;
			AutoSearchEnabled = true;
			SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			UIUtility.SetAccessibilityName(_searchField, "searchField");
		}
		public void AddExtraRightView(CPViewBase v)
		{
			if (_extraRightView != null)
			{
				ContentContainer.RemoveSubview(_extraRightView);
			}
			_extraRightView = v;
			if (v != null)
			{
				ContentContainer.AddSubview(v);
			}
		}
		public bool AutoSearchEnabled { get; set; }
		public override bool HasRightContent
		{
			get { return true; }
		}
		public override void SetBackgroundColor(Color color)
		{
			base.SetBackgroundColor(color);
			// The null check covers calls made before the search field is created in the
			// constructor.
			if (_searchField != null) 
			{
				_searchField.SetBackgroundColor(color);
			}
		}
		public override void SetHintText(string hintText)
		{
			_searchField.SetHintText(hintText);
		}
		public void EnableSearch()
		{
			_clearButton.Enable();
			_searchField.IsHidden = false;
			_searchField.Enable();
			_clearButton.SetIcon(UIPathIcons.Icons().GetCloseIcon());
			_searchField.SetHintTextColor(CurrentTheme.ForegroundColor.Native);
			this.SetIcon(UIPathIcons.Icons().GetSearchIcon());
			IgnoreDisabledOpacity = true;
			// UpdateSearchStatus refreshes the clear button and re-runs layout for the new state.
			UpdateSearchStatus();
		}
		public void DisableSearch()
		{
			_clearButton.Disable();
			_clearButton.SetIcon(UIPathIcons.Icons().GetCloseIcon());
			this.SetIcon(UIPathIcons.Icons().GetSearchIcon());
			_searchField.IsHidden = false;
			_searchField.SetText(null);
			_searchField.Disable();
			CPTheme theme = CurrentTheme;
			_searchField.SetHintTextColor(ColorUtility.ApplyAlphaToNativeColor((int)(255d * theme.DisabledOpacity), theme.ForegroundColor.Native));
			IgnoreDisabledOpacity = false;
			UpdateSearchStatus();
		}
		public void SetTextFocus()
		{
			_searchField.SetFocus();
		}
		public String GetSearchText()
		{
			return _searchField.GetText();
		}
		protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
		{
			base.LayoutRightContentArea(index, x, guide);
			LayoutButton(_clearButton, true, true, x, guide);
		}
		protected override void LayoutContent(double w, double h)
		{
			if (_extraRightView != null)
			{
				_extraRightView.CalculateSizeToFit();
				double extraViewW = _extraRightView.GetCalculatedWidth();
				// The extra view is shown only if it fits in half the width. With w 300 and
				// Padding3 of 3, a view 120 wide goes at x 177 and the remaining content gets 300
				// - 126 = 174; a view 160 wide is hidden and w is left unchanged.
				if (extraViewW > w * 0.5)
				{
					_extraRightView.IsHidden = true;
				}
				else
				{
					_extraRightView.IsHidden = false;
					double extraViewH = _extraRightView.GetCalculatedHeight();
					double hMargin = CurrentTheme.Padding3;
					ContentContainer.MeasureView(_extraRightView, w - extraViewW - hMargin, (h - extraViewH) / 2, extraViewW, extraViewH);
					w -= extraViewW + hMargin * 2;
				}
			}
			base.LayoutContent(w, h);
		}
		protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
		{
			base.LayoutCenterContentArea(x, w, h, guide);
			MeasureView(_searchField, x, 0, w, h);
		}
		public override void ElementGotFocus()
		{
			base.ElementGotFocus();
			_searchField.SetFocus();
		}
		public override void ElementLostFocus()
		{
			base.ElementLostFocus();
			_searchField.ClearFocus();
		}
		void ClearClicked()
		{
			// The handler is called directly after clearing, so the empty text is reported and
			// searched like any other edit.
			_searchField.SetText(null);
			_searchField.SetFocus();
			_clearButton.IsHidden = true;
			HandleSearchTextChanged();
		}
		void UpdateSearchStatus()
		{
			_clearButton.Update();
			TriggerSizeChanged();
		}
		void HandleSearchTextChanged()
		{
			string text = _searchField.GetText();
			if (text != null)
			{
				// Text over the limit is cut to 150 characters, written back to the field, and
				// focus is removed from the field.
				if (text.Length > _searchCharacterLimit)
				{
					text = NativeStringUtility.Substring(text, 0, _searchCharacterLimit);
					_searchField.SetText(text);
					_searchField.ClearFocus();
				}
			}
			_clearButton.IsHidden = text == null || text.Length == 0;	
			// The timer delegate captures validText, so the scheduled search uses the text as of
			// this edit.
			string validText = text;
			if (_searchBlock != null && AutoSearchEnabled)
			{
				_searchTimer.StartAndFireOnce(_searchInputTimer, delegate
				{
					PerformSearch(validText);
				});
			}
			if (SearchTextChanged != null)
			{
				SearchTextChanged(validText);
			}
		}
		/// <summary>
		/// Stopping the timer after the callback cancels any pending scheduled search, so pressing
		/// Enter before the delay ends runs the search once.
		/// </summary>
		void PerformSearch(string text) {
			_searchBlock(text);
			_searchTimer.Stop();
		}
		public override void EnterKeyPressed()
		{
			String text = _searchField.GetText();
			// Blank text is not searched on Enter, whereas the timer path also passes empty or
			// null text.
			if (!CPStringUtility.IsBlank(text) && _searchBlock != null)
			{
				PerformSearch(text);
			}
		}
		public override double GetCalculatedWidth()
		{
			double w = base.GetCalculatedWidth();
			// The reported width never falls below 200 density-scaled units.
			double minW = NativeUIUtility.Utility().Densify(200);
			if (w < minW) w = minW;
			return w;
		}
		public void ApplyFocus()
		{
			_searchField.SetFocus();
		}
		public override void Unload()
		{
			base.Unload();
			// Stopping the timer keeps a pending search from firing after the cell is unloaded.
			if (_searchTimer != null) _searchTimer.Stop();
		}
	}
}
