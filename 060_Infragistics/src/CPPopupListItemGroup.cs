/*
 * Packs several CPPopupListItem entries into one row of square icon buttons. The item sizes the
 * row from the large item guide's button size times the item count. On ProcessItem the cell takes
 * a copy of the items, removes its old buttons and builds one button per item. Each button runs
 * its item's Action, and the popup closes when that Action returns true. The cell receives focus
 * as a whole and tracks the focused button in _focusIndex. Left and Right move between enabled
 * buttons and wrap around at the ends, and Enter clicks the focused button.
 */
using System;

namespace Infragistics
{
    // ScreenTag: dropdownGlobals
    public class CPPopupListItemGroup : CPPopupListItemBase
    {
        /// <summary>
        /// Kept as given. GetItems hands out copies, so the cell's rebuild cannot change this list.
        /// </summary>
        CPList _items;

        public CPPopupListItemGroup( string contextId, CPList items) : base(contextId, null, null)
        {
            _items = items;
        }

        public override string CellIdentifier
        {
            get
            {
                return "ItemGroup";
            }
        }

        public override void CalculateSizeToFit( CPLabel measureLabel)
        {
            var itemGuide = CurrentTheme.ResolveItemGuide(CPTheme.ItemGuideStyleLarge);
            CalculatedHeight = itemGuide.ButtonGuide.Size;
            // Example: button size 40 with 3 items gives 120 × 40.
            CalculatedWidth = itemGuide.ButtonGuide.Size * _items.Count;
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            return new CPPopupListItemGroupCell(ContextId, identifier);
        }

        public CPList GetItems()
        {
            return ArrayUtility.CopyCPList(_items);
        }
    }

    public class CPPopupListItemGroupCell : CPPopupListViewCellBase
    {
        CPList _buttons;
        /// <summary>
        /// -1 means no button is focused. SetItems does not reset it, so after a rebuild it can
        /// point past the new count, and the range checks in the focus methods cover that.
        /// </summary>
        int _focusIndex = -1;

        public CPPopupListItemGroupCell(string contextId, string identifier) : base(contextId, CPTheme.ItemGuideStyleLarge, identifier)
        {
            _buttons = new CPList();
            DisableBackgroundHighlights = true;
        }

        protected override void ProcessItem(CPPopupListItemBase item)
        {
            base.ProcessItem(item);
            var groupItem = (CPPopupListItemGroup)item;
            SetItems(groupItem.GetItems());
        }

        public void SetItems(CPList popupItems)
        {
            // Cells are reused, so the previous item's buttons must leave the container before new
            // ones are built.
            for (int i = 0; i < _buttons.Count; i++)
            {
                var b = (CPIconButton)_buttons[i];
                ContentContainer.RemoveSubview(b);
            }
            _buttons.Clear();
            for (int i = 0; i < popupItems.Count; i++)
            {
                // Each entry must be a CPPopupListItem, or the cast throws.
                var item = (CPPopupListItem)popupItems[i];
                CPIconButton button = CreateButton(item);
                _buttons.Add(button);
                ContentContainer.AddSubview(button);
            }
        }

        private CPIconButton CreateButton(CPPopupListItem popupItem)
        {
            var b = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Standard);
            b.SetIcon(popupItem.Icon);
            // The item name serves as the tooltip title, with no subtitle.
            b.SetTooltip(popupItem.Name, null);
            if (popupItem.IsDisabled)
            {
                // Disabled buttons are also skipped by keyboard focus movement.
                b.Disable();
            }
            b.AddClickHandler((double x, double y) => ClickPopupItem(popupItem));
            if (popupItem != null)
            {
                // The accessibility name uses the item name, falls back to the tag's string, and
                // is left unset when both are empty.
                if (popupItem.Name != null && popupItem.Name != "")
                {
                    UIUtility.SetAccessibilityName(b, "popupListItem_", popupItem.Name);
                }
                else if(popupItem.Tag != null && popupItem.Tag.ToString() != "")
                {
                    UIUtility.SetAccessibilityName(b, "itemCell_", popupItem.Tag.ToString());
                }
            }
            return b;
        }

        void ClickPopupItem(CPPopupListItem item)
        {
            // ReturnCellInCallback decides whether the action receives this cell or the item's
            // tag.
            var itemTag = item.ReturnCellInCallback ? this : item.Tag;
            // The popup closes only when an action exists and returns true. A null action makes
            // the click do nothing.
            if (item.Action != null && item.Action(itemTag))
            {
                CloseItemPopup(true);
            }
        }

        public override bool HasTextArea
        {
            get
            {
                return true;
            }
        }

        public override bool HasCenterContentArea {
            get {
                return true;
            }
        }

        protected override bool SupportsLeftEdgeIndentPadding {
            get {
                return false;
            }
        }

        protected override bool SupportsEdgePadding {
            get {
                return false;
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            // The base layout runs first so that the button placement below is final.
            base.LayoutCenterContentArea(x, w, h, guide);
            double y = 0;
            for (int i = 0; i < _buttons.Count; i++)
            {
                var b = (CPIconButton)_buttons[i];
                // Each button fills a square slot from the top edge, moving right by one slot.
                // With size 40 starting at x 0, the buttons land at 0, 40 and 80.
                MeasureView(b, x, y, guide.ButtonGuide.Size, guide.ButtonGuide.Size);
                x += guide.ButtonGuide.Size;
            }
        }

        void FocusCurrentItem()
        {
            // An invalid index first moves to an enabled button. From -1 the search starts at (−1
            // + 1) % n = 0, so the first enabled button is chosen.
            if (_focusIndex < 0 || _focusIndex >= _buttons.Count)
            {
                MoveFocusForward();
            }
            // Checked again because MoveFocusForward leaves the index unchanged when every button
            // is disabled.
            if (_focusIndex >= 0 && _focusIndex < _buttons.Count)
            {
                ((CPIconButton)_buttons[_focusIndex]).ElementGotFocus();
            }
        }

        void MoveFocusForward()
        {
            // Scans from the next button and wraps around. Example: focus 2 of 4 checks 3, 0, 1,
            // then 2. With no buttons the loop never runs, so the modulo never divides by zero.
            for(int i=0;i<_buttons.Count;++i)
            {
                var index = (_focusIndex + (i + 1)) % _buttons.Count;
                if (!((CPIconButton)_buttons[index]).IsDisabled()) {
                    _focusIndex = index;
                    return;
                }
            }
        }

        void MoveFocusBackward()
        {
            var count = _buttons.Count;
            for (int i = 0; i < count; ++i)
            {
                // Adding count between two modulos keeps the index from going negative; for example,
                // index 0 of 4 goes to 3.
                var index = (((_focusIndex - (i + 1)) % count) + count) % count;
                if (!((CPIconButton)_buttons[index]).IsDisabled())
                {
                    _focusIndex = index;
                    return;
                }
            }
        }

        void UnfocusCurrentItem()
        {
            if (_focusIndex >= 0 && _focusIndex < _buttons.Count)
            {
                ((CPIconButton)_buttons[_focusIndex]).ElementLostFocus();
            }
        }

        protected override void ApplyFocusStyling()
        {
            // we do not want to change the background for this cell
        }

        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            // Focus given to the cell is passed on to one of its buttons.
            FocusCurrentItem();
        }

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            UnfocusCurrentItem();
        }

        public override CPList GetSupportedKeyCommands()
        {
            var list = base.GetSupportedKeyCommands();

            list.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Left),
                                          (CPKeyCombo k) =>
                                          {
                                              // The old button is unfocused before the index
                                              // moves, so it gets ElementLostFocus while
                                              // _focusIndex still points at it.
                                              UnfocusCurrentItem();
                                              MoveFocusBackward();
                                              FocusCurrentItem();
                                          }));

            list.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Right),
                                          (CPKeyCombo k) =>
                                          {
                                              UnfocusCurrentItem();
                                              MoveFocusForward();
                                              FocusCurrentItem();
                                          }));

            return list;
        }

        public override void EnterKeyPressed()
        {
            // With no valid focused button, Enter does nothing.
            if (_focusIndex >= 0 && _focusIndex < _buttons.Count)
            {
                ((CPIconButton)_buttons[_focusIndex]).TriggerClick();
            }
        }
    }
}
