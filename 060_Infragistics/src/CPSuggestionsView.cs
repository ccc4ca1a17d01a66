/*
 * Shows an optional bold header label, then a wrapping row of drop-down suggestion headers, each
 * owning a list of data items. Clicking a header selects it: the other headers are disabled and
 * laid out at zero opacity, its items are shown as item views created or reused from a pool, and
 * the layout is animated. Clicking the same header again clears the selection. With exactly one
 * header, the header row is hidden and its items show directly, as if index 0 were selected.
 * CalculateHeightForWidth and SizeChanged apply the same line-wrapping rules.
 */
namespace Infragistics
{
	using System;
	using System.Linq;

	public class CPSuggestionsView : CPViewBase
	{
		/// <summary>
		/// The header text, item list and header view at the same index belong together. The item
		/// views hold only the currently shown header's items.
		/// </summary>
		private CPList _suggestionHeaders;
		private CPList _suggestionItems;
		private CPList _suggestionHeaderViews;
		private CPList _suggestionItemViews;
		private CPLabel _header;
		/// <summary>
		/// -1 means no header is selected.
		/// </summary>
		private int _selectedItemIndex = -1;
		private ObjectForObjectBlock _getIconBlock;
		private StringForObjectBlock _getTextBlock;
		private double _marginX;
		private double _marginY;
		
		/// <summary>
		/// Raised with true after each header click, so a host can measure again.
		/// </summary>
		public ExecutionBoolBlock OnSizeDirtied;
		
		private ObjectBlock _onClickBlock;
		
		public CPSuggestionsView(string contextId, StringForObjectBlock getTextBlock, ObjectForObjectBlock getIconBlock) : base(contextId)
		{
			_marginX = CurrentTheme.Padding15;
			_marginY = CurrentTheme.Padding10;
			_getTextBlock = getTextBlock;
			_getIconBlock = getIconBlock;
			_header = new CPLabel(contextId);
			_header.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.BoldFont);
			_header.SetTextColor(CurrentTheme.GetForegroundColorWithAlpha(CurrentTheme.DisabledOpacity).Native);
			_header.SetTextWrapping(true);
			_header.IsHidden = true;
			AddSubview(_header);
			_suggestionHeaders = new CPList();
			_suggestionItems = new CPList();
			_suggestionHeaderViews = new CPList();
			_suggestionItemViews = new CPList();
		}
		public double MarginX
		{
			get
			{
				return _marginX;
			}
			set
			{
				_marginX = value;
			}
		}
		public double MarginY
		{
			get
			{
				return _marginY;
			}
			set
			{
				_marginY = value;
			}
		}
		public void SetHeaderText(string headerText)
		{
			_header.SetText(headerText);
			_header.IsHidden = CPStringUtility.IsNullOrEmpty(_header.GetText());
		}
		public void AddItemClickHandler(ObjectBlock block)
		{
			_onClickBlock = block;
		}
		private int SelectedItemIndexResolved
		{
			get
			{
				// A single suggestion always shows its items, whatever _selectedItemIndex holds.
				if (this.IsShowingFirstHeaderItemsOnly)
				{
					return 0;
				}
				return _selectedItemIndex;
			}
		}
		private void OnItemClick(int index)
		{
			// index is the item view's position, which after ShowItemViews matches the position in
			// the shown header's list, so the handler receives the data object rather than the
			// view.
			var headerItemList = (CPList)(_suggestionItems[this.SelectedItemIndexResolved]);
			var item = headerItemList[index];
			_onClickBlock(item);
		}

		/// <summary>
		/// Views are removed from the hierarchy before the lists are cleared. The header label text
		/// is left as it is.
		/// </summary>
		public void ClearSuggestions()
		{
			_selectedItemIndex = -1;
			_suggestionHeaders.Clear();
			_suggestionItems.Clear();
			for (int i = 0; i < _suggestionHeaderViews.Count; i++)
			{
				var view = (CPSuggestionItemView)(_suggestionHeaderViews[i]);
				this.RemoveSubview(view);
			}
			_suggestionHeaderViews.Clear();
			for (int i = 0; i < _suggestionItemViews.Count; i++)
			{
				var view = (CPSuggestionItemView)(_suggestionItemViews[i]);
				this.RemoveSubview(view);
			}
			_suggestionItemViews.Clear();
		}

		public int SuggestionCount => _suggestionHeaders.Count;
		
		public void AddSuggestion(PathIcon headerIcon, string header, CPList items)
		{
			_suggestionHeaders.Add(header);
			_suggestionItems.Add(items);
			// Each click closure captures its own itemIndex, so every header reports its own
			// position. Item views are not built until that header is shown.
			var itemIndex = _suggestionHeaders.Count - 1;

			var headerViewItem = new CPSuggestionItemView(this.ContextId, true);
			headerViewItem.SetIcon(headerIcon);
			headerViewItem.TextLabel.SetText(header);
			headerViewItem.AddClickHandler(delegate(double x, double y) {
				this.OnHeaderViewClicked(itemIndex);
			});
			this.AddSubview(headerViewItem);
			this._suggestionHeaderViews.Add(headerViewItem);
		}
		/// <summary>
		/// Call after adding suggestions. A lone suggestion builds its item views here, because no
		/// header click will ever do it.
		/// </summary>
		public void Update()
		{
			if (_suggestionHeaders.Count == 0)
			{
				_header.IsHidden = true;
			}
			else
			{
				_header.IsHidden = CPStringUtility.IsNullOrEmpty(_header.GetText());
				if (_suggestionHeaders.Count == 1)
				{
					this.ShowItemViews(0);
				}
			}
		}
		private void OnHeaderViewClicked(int index)
		{
			// Clicking the selected header again collapses it and re-enables all headers. The item
			// views stay, and SizeChanged moves them off to the right at zero opacity.
			bool selected = _selectedItemIndex == index;
			CPSuggestionItemView view;
			if (selected)
			{
				this.SetSelectedIndex(-1);
				for (int i = 0; i < _suggestionHeaderViews.Count; i++)
				{
					((CPSuggestionItemView)_suggestionHeaderViews[i]).Enable();
				}
			}
			else
			{
				for (int i = 0; i < _suggestionHeaderViews.Count; i++)
				{
					var otherItem = (CPSuggestionItemView)(_suggestionHeaderViews[i]);
					if (i != index)
					{
						otherItem.Disable();
					}
				}
				this.ShowItemViews(index);
				// This layout runs while the old selection is still set, so new item views first
				// get a frame shifted right at zero opacity. The animated layout below then moves
				// them into place.
				this.TriggerSizeChanged();
				this.SetSelectedIndex(index);
			}
			view = (CPSuggestionItemView)(_suggestionHeaderViews[index]);
			if (selected)
			{
				// The chevron rotates 90 degrees while a header is expanded and returns to 0 when
				// it collapses.
				view.DropDownIcon.SetRotation(0, true);
				view.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			}
			else
			{
				view.DropDownIcon.SetRotation(90, true);
				view.SetBackgroundColor(CurrentTheme.AppBackgroundColor.Native);
			}
			this.Animate(CurrentTheme.VisualizeAnimationDuration, delegate() {
				this.TriggerSizeChanged();
			});
			if (this.OnSizeDirtied != null)
			{
				this.OnSizeDirtied(true);
			}
		}
		private CPSuggestionItemView CreateItemView(int index)
		{
			var view = new CPSuggestionItemView(this.ContextId, false);
			view.AddClickHandler(delegate(double x, double y) {
				this.OnItemClick(index);
			});
			return view;
		}
		/// <summary>
		/// Grows the view pool to the item count, fills in the texts and icons, then trims the
		/// extra views. Example: 5 pooled views and 3 items remove the view at index 3 twice. New
		/// views get index = pool position, which keeps click indices aligned with the items.
		/// </summary>
		private void ShowItemViews(int index)
		{
			var items = (CPList)(_suggestionItems[index]);
			while (_suggestionItemViews.Count < items.Count)
			{
				var i = _suggestionItemViews.Count;
				var view = this.CreateItemView(i);
				_suggestionItemViews.Add(view);
				this.AddSubview(view);
			}
			for (int i = 0; i < items.Count; i++)
			{
				var obj = items[i];
				var view = (CPSuggestionItemView)(_suggestionItemViews[i]);
				string text;
				if (_getTextBlock != null)
				{
					text = _getTextBlock(obj);
				}
				else
				{
					text = obj.ToString();
				}
				view.TextLabel.SetText(text);
				if (_getIconBlock != null)
				{
					view.SetIcon((PathIcon)_getIconBlock(obj));
				}
			}
			if (items.Count < _suggestionItemViews.Count)
			{
				while (_suggestionItemViews.Count > items.Count)
				{
					var i = items.Count;
					var view = (CPViewBase)(_suggestionItemViews[i]);
					this.RemoveSubview(view);
					_suggestionItemViews.RemoveAt(i);
				}
			}
		}
		private void SetSelectedIndex(int index)
		{
			_selectedItemIndex = index;
		}
		/// <summary>
		/// Flow layout: each finished line adds vSp plus its tallest view, and the trailing vSp is
		/// subtracted at the end. Example: width 200 and two 30-high headers 120 and 100 wide give
		/// 125, then a wrap adds 35, the last line adds 35, and 70 - 5 = 65, plus the top and
		/// bottom margins.
		/// </summary>
		public override double CalculateHeightForWidth(double availableWidth)
		{
			var m = this.MarginX;
			var mms = this.MarginY;
			var w = System.Math.Max(0, availableWidth - m * 2);
			double h = 0;
			double curLineH = 0;
			double curLineW = 0;
			var hSp = CurrentTheme.Padding5;
			var vSp = CurrentTheme.Padding5;
			if (!_header.IsHidden)
			{
				_header.CalculateSizeToFit(w);
				h += _header.GetCalculatedHeight();
				h += CurrentTheme.Padding10;
			}
			
			for (int i = 0; i < _suggestionHeaderViews.Count; i++)
			{
				// Hidden headers take no space here. SizeChanged still places them at zero
				// opacity.
				if (this.IsHeaderHidden(i))
				{
					continue;
				}
				var view = (CPSuggestionItemView)(_suggestionHeaderViews[i]);
				view.CalculateSizeToFit(w);
				double viewW = view.GetCalculatedWidth();
				double viewH = view.GetCalculatedHeight();
				if (curLineW > 0 && curLineW + viewW > w)
				{
					h += vSp + curLineH;
					curLineH = 0;
					curLineW = 0;
				}
				if (viewH > curLineH)
				{
					curLineH = viewH;
				}
				curLineW += viewW;
				curLineW += hSp;
			}
			if (curLineH > 0)
			{
				h += vSp + curLineH;
				curLineH = 0;
				curLineW = 0;
			}
			var index = this.SelectedItemIndexResolved;
			if (index >= 0)
			{
				// Item rows start on a fresh line, because the header pass reset curLineW.
				for (int i = 0; i < _suggestionItemViews.Count; i++)
				{
					var view = (CPSuggestionItemView)(_suggestionItemViews[i]);
					view.CalculateSizeToFit(w);
					double viewW = view.GetCalculatedWidth();
					double viewH = view.GetCalculatedHeight();
					if (curLineW > 0 && curLineW + viewW > w)
					{
						h += vSp + curLineH;
						curLineH = 0;
						curLineW = 0;
					}
					if (viewH > curLineH)
					{
						curLineH = viewH;
					}
					curLineW += viewW;
					curLineW += hSp;
				}
				if (curLineH > 0)
				{
					h += vSp + curLineH;
					curLineH = 0;
					curLineW = 0;
				}
			}
			h = System.Math.Max(0, h - vSp);
			// If nothing is shown, 0 is returned so the margins are not reserved either.
			if (h == 0)
			{
				return 0;
			}
			return h + mms * 2;
		}
		private bool IsShowingFirstHeaderItemsOnly
		{
			get
			{
				return _suggestionHeaders.Count == 1;
			}
		}
		private bool IsHeaderHidden(int i)
		{
			// && binds tighter: a header is hidden when there is only one suggestion, or when
			// another header is selected.
			return this.IsShowingFirstHeaderItemsOnly || _selectedItemIndex >= 0 && i != _selectedItemIndex;
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			var m = this.MarginX;
			var mms = this.MarginY;
			var x = m;
			var y = mms;
			var ix = x;
			var iy = y;
			double curLineH = 0;
			
			var width = System.Math.Max(0, w - m * 2);
			var hSp = CurrentTheme.Padding5;
			var vSp = CurrentTheme.Padding5;
			if (!_header.IsHidden)
			{
				var headerH = _header.GetCalculatedHeight();
				this.MeasureView(_header, x, iy, width, headerH, 1.0);
				iy += headerH;
				iy += CurrentTheme.Padding10;
			}
			for (int i = 0; i < _suggestionHeaderViews.Count; i++)
			{
				var view = (CPSuggestionItemView)(_suggestionHeaderViews[i]);
				view.CalculateSizeToFit(width);
				double viewW = view.GetCalculatedWidth();
				double viewH = view.GetCalculatedHeight();
				if (this.IsHeaderHidden(i))
				{
					// Hidden headers sit at the current position at zero opacity and do not move
					// the cursor.
					this.MeasureView(view, ix, iy, viewW, viewH, 0.0);
					continue;
				}
				if (ix > x && ix + viewW > x + width)
				{
					iy += viewH + vSp;
					ix = x;
					curLineH = 0;
				}
				if (viewH > curLineH)
				{
					curLineH = viewH;
				}
				this.MeasureView(view, ix, iy, viewW, viewH, 1.0);
				ix += viewW;
				ix += hSp;
			}
			if (curLineH > 0)
			{
				iy += curLineH;
				iy += vSp;
				curLineH = 0;
				ix = x;
			}
			
			var showingItems = this.SelectedItemIndexResolved >= 0;
			double opacityItems = showingItems ? 1 : 0;
			for (int i = 0; i < _suggestionItemViews.Count; i++)
			{
				var view = (CPSuggestionItemView)(_suggestionItemViews[i]);
				view.CalculateSizeToFit(width);
				double viewW = view.GetCalculatedWidth();
				double viewH = view.GetCalculatedHeight();
				if (ix > x && ix + viewW > x + width)
				{
					iy += vSp + curLineH;
					curLineH = 0;
					ix = x;
				}
				if (viewH > curLineH)
				{
					curLineH = viewH;
				}
				// Without a selection, each item is shifted one full view width to the right and
				// made transparent, giving the animation its starting place.
				this.MeasureView(view, ix + (showingItems? 0 : w), iy, viewW, viewH, opacityItems);
				ix += viewW;
				ix += hSp;
			}
			if (curLineH > 0)
			{
				iy += curLineH;
				iy += vSp;
				curLineH = 0;
				ix = x;
			}
		}
	}
}
