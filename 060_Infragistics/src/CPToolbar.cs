#if __UWP__
using Windows.Foundation;
using Windows.UI.Xaml.Media;
#else
using System.Windows;
#endif

namespace Infragistics
{
	public class CPToolbar : CPViewBase
	{
        private CPList _itemsToIgnore;
		private CPDictionary _itemViews;

		private CPList _items;
		private double _padding;
		private double _edgePadding;

		private double _sepSize;
		private CPViewBase _separator;

		private CPViewBase _topBar;
		private CPViewBase _bottomBar;

		private CPIconButton _overflowButton;

		private string _regKey;
        private StringObjectBlock _itemUpdateBlock;

		private CPList _overflowItems;
		private string _overflowPopupId;
        private bool _isLayoutNeeded;

        private int _suspendCount;

		public CPToolbar(string contextId) : base(contextId)
        {
			SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

			_overflowItems = new CPList();
            _regKey = NativeStringUtility.GenerateUID();
            _itemUpdateBlock = new StringObjectBlock((k, o) => ToolbarItemUIUpdated((CPToolbarBaseItem)o, k));

            _itemsToIgnore = new CPList();
			_itemViews = new CPDictionary();
			_items = new CPList();
			_padding = CurrentTheme.Padding5;
			_edgePadding = CurrentTheme.DisplayAreaPadding;
			_sepSize = CurrentTheme.BorderWidth1;

			_separator = new CPViewBase(ContextId);
			_separator.SetBackgroundColor(CurrentTheme.DividerColor.Native);
			_separator.ShouldSteaFocusFromTextEditors = false;
			AddSubview(_separator);

			_topBar = new CPViewBase(ContextId);
			_topBar.SetBackgroundColor(CurrentTheme.DividerColor.Native);
			_topBar.ShouldSteaFocusFromTextEditors = false;
			AddSubview(_topBar);

			_bottomBar = new CPViewBase(ContextId);
			_bottomBar.SetBackgroundColor(CurrentTheme.DividerColor.Native);
			_bottomBar.ShouldSteaFocusFromTextEditors = false;
			AddSubview(_bottomBar);

			_overflowButton = new CPIconButton(ContextId, SizingGuide, CPIconButtonStyle.Standard);
			_overflowButton.SetIcon(UIPathIcons.Icons().GetOverflowIcon());
			_overflowButton.AddClickHandler((x, y) => OverflowClicked());
			AddSubview(_overflowButton);
		}

        private void ToolbarItemUIUpdated(CPToolbarBaseItem item, string key)
		{
            if (NativeDictionaryUtility.ContainsKey(_itemViews, key))
			{
				var view = _itemViews[key] as CPViewBase;
				item.UpdateStateOfView(view);
				PerformLayout();
			}
		}

        public double EdgePadding
        {
            get
            {
                return _edgePadding;
            }
            set
            {
                _edgePadding = value;
            }
        }

		private void OverflowClicked()
		{
			var items = new CPList();

			for (var i = 0; i < _overflowItems.Count; i++)
			{
				var item = (CPToolbarBaseItem)_overflowItems[i];

                if (!item.IsHidden)
                {
                    item.AddPopupListItems(items, _overflowButton);
                }
			}

			_overflowPopupId = CPPopupManager.ShowList(_overflowButton, _overflowButton, items, CPPopupPosition.Above, null,
                delegate { _overflowPopupId = null; });
		}

        protected virtual string SizingGuide
        {
            get
            {
                return CPTheme.ButtonGuideStyleMedium;
            }
        }

		public void SuspendResize()
        {
            _suspendCount++;
        }

        public void ResumeResize()
        {
            _suspendCount--;
            if (_suspendCount == 0 && _isLayoutNeeded)
            {
                _isLayoutNeeded = true;
                PerformLayout();
            }
        }

        protected void PerformLayout()
        {
            if (_suspendCount > 0)
            {
                _isLayoutNeeded = true;
                return;
            }
			TriggerSizeChanged();
		}

        public void SetItems(CPList items)
        {
			if (_items.Count > 0)
			{
				UnregisterItems(_items);

				_items = new CPList();
				_itemViews.Clear();
			}

			if (items != null)
            {
				_items = items;
				RegisterItems(_items);
            }
		}

        protected void UnregisterItems(CPList items)
        {
	        for (var i = 0; i < items.Count; i++)
	        {
				var item = (CPToolbarBaseItem)items[i];
				item.UnregisterListener(_regKey);

		        var subItems = item.SubItems;
				if (subItems != null && subItems.Count > 0)
				{
					UnregisterItems(subItems);
				}
				else
				{
					var view = _itemViews[item.Key] as CPViewBase;
					RemoveSubview(view);
				}
	        }
        }

        protected void RegisterItems(CPList items)
        {
	        for (var i = 0; i < items.Count; i++)
	        {
				var item = (CPToolbarBaseItem)items[i];
				item.RegisterItemStateChangedListener(_regKey, _itemUpdateBlock);

		        var subItems = item.SubItems;
				if (subItems != null && subItems.Count > 0)
				{
					RegisterItems(subItems);
				}
				else
				{
					var view = item.CreateView(SizingGuide);
	                AddSubview(view);
	                view.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;

	                _itemViews[item.Key] = view;
	            }
	        }
        }

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			MeasureView(_topBar, 0, 0, w, _sepSize);
			MeasureView(_bottomBar, 0, h - _sepSize, w, _sepSize);

			var width = w - _edgePadding * 2;

			_overflowButton.CalculateSizeToFit();
			var overflowWidth = _overflowButton.GetCalculatedWidth();

			var edgeWidth = width - (overflowWidth + _edgePadding + _sepSize);

            _overflowItems.Clear();

            var itemsToShow = new CPList();
            var correspondingItems = new CPList();

			int length = _items.Count;
			var totalWidth = 0d;

			for (var i = 0; i < length; i++)
			{
				var item = (CPToolbarBaseItem)_items[i];
				var subItems = item.SubItems;

                double itemWidth = 0;
                int countBeforeAdd = itemsToShow.Count;
                if (subItems != null && subItems.Count > 0)
                {
					for(var sub = 0; sub < subItems.Count; sub++)
					{
						var subItem = (CPToolbarBaseItem)subItems[sub];
						var totalSubItemWidth = GetTotalWidthForItem(subItem);
		                if (totalSubItemWidth > 0)
		                {
		                    itemWidth += totalSubItemWidth;
                            itemsToShow.Add(subItem);
                            correspondingItems.Add(item);
		                }						
					}
                }
                else
                {
					itemWidth = GetTotalWidthForItem(item);
	                if (itemWidth > 0)
	                {
	                    itemsToShow.Add(item);
                        correspondingItems.Add(item);
	                }
                }

                if (itemsToShow.Count != countBeforeAdd)
                {
                    itemWidth += _padding * (itemsToShow.Count - countBeforeAdd);
                    if (countBeforeAdd == 0)
                    {
                        itemWidth -= _padding;
                    }

                    if (_overflowItems.Count > 0 || totalWidth + itemWidth > width)
                    {
                        // If we haven't overflowed anything yet, make sure that we have space to display the overflow button.
                        // No need to do this here if we have overflowed an item because we are certain that we should have space to display the overflow button.
                        if (_overflowItems.Count == 0 && totalWidth > edgeWidth)
                        {
                            var removedWidth = totalWidth - edgeWidth;
                            for (var j = countBeforeAdd - 1; j >= 0; j--)
                            {
                                var icon = (CPToolbarBaseItem)itemsToShow[j];
                                var view = (CPViewBase)_itemViews[icon.Key];
                                countBeforeAdd--;
                                removedWidth -= view.GetCalculatedWidth() + _padding;

                                var correspondingItem = (CPToolbarBaseItem)correspondingItems[j];
								for(var k = j - 1; k >= 0; k--)
								{
                                    var previousCorrespondingItem = (CPToolbarBaseItem)correspondingItems[k];
                                    if (correspondingItem != previousCorrespondingItem)
                                    {
                                        break;
                                    }
										
                                    countBeforeAdd--;
                                    var previousIcon = (CPToolbarBaseItem)itemsToShow[k];
                                    var previousView = (CPViewBase)_itemViews[previousIcon.Key];
                                    removedWidth -= previousView.GetCalculatedWidth() + _padding;
								}
                                j = countBeforeAdd;
                                
	                            if (removedWidth <= 0)
	                            {
		                            break;
	                            }
                            }
                        }

                        var over = itemsToShow.Count - countBeforeAdd;
                        for (var j = 0; j < over; j++)
                        {
                            var item1 = (CPToolbarBaseItem)itemsToShow[j + countBeforeAdd];
                            var item2 = (CPToolbarBaseItem)correspondingItems[j + countBeforeAdd];

                            ((CPViewBase)_itemViews[item1.Key]).IsHidden = true;
                            if (_overflowItems.Count == 0 || _overflowItems[_overflowItems.Count - 1] != item2)
                            {
                                _overflowItems.Add(item2);
							}
                        }
                        for (var j = over - 1; j >= 0; j--)
                        {
                            itemsToShow.RemoveAt(j + countBeforeAdd);
                            correspondingItems.RemoveAt(j+countBeforeAdd);
						}
                    }
					else
					{
					    totalWidth += itemWidth;
					}
                }
			}

			if (_overflowItems.Count > 0)
			{
				_overflowButton.IsHidden = false;
				_separator.IsHidden = itemsToShow.Count == 0;
			}
			else
			{
				_overflowButton.IsHidden = true;
				_separator.IsHidden = true;
			}

			var startOffset = _edgePadding;
            for (var i = 0; i < itemsToShow.Count; i++)
            {
                var item1 = (CPToolbarBaseItem)itemsToShow[i];
                var view = (CPViewBase)_itemViews[item1.Key];

                var w1 = view.GetCalculatedWidth();
                var h1 = view.GetCalculatedHeight();

                MeasureView(view, startOffset, h / 2d - h1 / 2d, w1, h1);
                startOffset += w1 + _padding;
            }

            if (!_overflowButton.IsHidden)
            {
    			startOffset = w - _edgePadding - overflowWidth;
    			MeasureView(_overflowButton, startOffset, h / 2d - overflowWidth / 2d, overflowWidth, overflowWidth);

    			startOffset -= _edgePadding - _sepSize;
    			MeasureView(_separator, startOffset, 0, _sepSize, h);
            }
		}

        public double CalculateMinimumWidth() { 
		    _overflowButton.CalculateSizeToFit();
		    return _overflowButton.GetCalculatedWidth() + _edgePadding * 2; 
        }

        protected void HideItems(CPToolbarBaseItem rootItem, CPList items)
        {
            for (var i = 0; i < items.Count; i++)
            {
                var item = (CPToolbarBaseItem)items[i];
                var view = (CPViewBase)_itemViews[item.Key];
                view.IsHidden = true;
            }
            _overflowItems.Add(rootItem);
        }

		protected double GetTotalWidthForItem(CPToolbarBaseItem item)
		{
			if (NativeDictionaryUtility.ContainsKey(_itemViews, item.Key))
			{
				var view = _itemViews[item.Key] as CPViewBase;

				if (item.IsHidden)
				{
					view.IsHidden = true;
				}
				else
				{
					view.IsHidden = false;
					view.CalculateSizeToFit();
					return view.GetCalculatedWidth();
				}
			}

			return 0;
		}

		public override double GetCalculatedHeight()
        {
            return CurrentTheme.SmallHitSize;
        }

		public override void Unload()
		{
			base.Unload();

			for (var i = 0; i < _items.Count; i++)
			{
				var item = (CPToolbarBaseItem)_items[i];
				item.Unload();
			}

			if (!CPStringUtility.IsNullOrEmpty(_overflowPopupId))
			{
				CPPopupManager.Manager(ContextId).ClosePopup(_overflowPopupId, false);
			}

			if (_overflowButton != null)
			{
				_overflowButton.Unload();
			}
		}

		public override bool ShouldSteaFocusFromTextEditors
		{
			get
			{
				return base.ShouldSteaFocusFromTextEditors;
			}

			set
			{
				_overflowButton.ShouldSteaFocusFromTextEditors = value;
				 
				var keys = NativeDictionaryUtility.GetKeys(_itemViews);
				for (var i = 0; i < keys.Count; i++)
				{
					var key = (string)keys[i];
					((CPViewBase)_itemViews[key]).ShouldSteaFocusFromTextEditors = value;
				}

				base.ShouldSteaFocusFromTextEditors = value;
			}
		}
	}
}
