/*
 * Holds a row of interaction buttons for a navigation bar, lays them out within a given width, and
 * moves keyboard focus among them. The owning bar calls SizeButtons to learn the natural total
 * width and RestrictButtons to place the buttons within the width it grants. As a
 * DynamicFocusableContainer, the panel tracks a selected index that is updated by focus entry, the
 * Left and Right key commands and manual focus. Key navigation and focus entry skip buttons that
 * are hidden, disabled or not focusable, and Enter or Space clicks the selected button.
 * ClearButtons resets the list, the focus elements and the selected index together.
 */
using System;

using System.Linq;
using System.Windows;
using System.Windows.Controls;

using System.Windows.Input;

namespace Infragistics
{
    /*
     * Button panels hold CPInteractionViews and then make those buttons fit perfectly in the panel
     */
    public class CPNavBarButtonPanel : CPViewBase, DynamicFocusableContainer
    {
        private CPList _list;
        /// <summary>
        /// Index of the button holding keyboard focus, or -1 when none has been chosen.
        /// </summary>
        private int _currentSelectedIndex;

        public CPNavBarButtonPanel(string contextId) : base(contextId)
        {
            _list = new CPList();

            _currentSelectedIndex = -1;
            // The panel itself takes no focus; focus goes to its buttons through the container
            // methods.
            IsFocusable = false;
        }

        public void AddButton(CPInteractionView button, Boolean reverse, CPThemeColorSet color)
        {
            _list.Add(button);

            //If the button shifts around due to enabled/disabled at least know that it won't hang over the edge of the panel
            button.ClipToBounds = true;

            // Each button takes the given colour set, and the panel lays itself out again after
            // every add.
            button.ApplyInteractionColorSet(color);

            AddSubview(button);

            TriggerSizeChanged();
        }

        public void ClearButtons()
        {
            for (int i = _list.Count, j = 0; j < i; j++)
            {
                RemoveSubview((CPInteractionView)_list[j]);
            }

            // Focus elements and the selected index are reset along with the list, so no index
            // points at a removed button.
            FocusElements.Clear();

            _list.Clear();

            _currentSelectedIndex = -1;

            TriggerSizeChanged();
        }

        public void SetTintColor(CPThemeColorSet color)
        {
            for (int i = _list.Count, j = 0; j < i; j++)
            {
                ((CPInteractionView)_list[j]).ApplyInteractionColorSet(color);
            }
        }

        /// <summary>
        /// Each button is measured at its natural size at the origin. The returned sum of natural
        /// widths tells the owning bar how much room the panel wants.
        /// </summary>
        public double SizeButtons(double height)
        {
            double totalWidth = 0;

            for (int i = _list.Count, j = 0; j < i; j++)
            {
                CPInteractionView button = (CPInteractionView)_list[j];

                button.CalculateSizeToFit();

                double calcW = button.GetCalculatedWidth();
                double calcH = button.GetCalculatedHeight();

                MeasureView(button, 0, 0, calcW, calcH);

                totalWidth += calcW;
            }

            return totalWidth;
        }

        public void RestrictButtons(double width, double height)
        {
            if (_list.Count > 0)
            {
                SizeButtons(height);

                // Each button is given an equal share of the width. extension starts at that share
                // and grows by the unused part of every narrower button.
                double indvWidth = width / _list.Count;
                double extension = indvWidth;

                //iterate over the list resizing buttons to be exactly as wide as we need them
                //while also calculating how much extra width there is.

                int count = _list.Count;

                double totalWidth = 0;

                for (int i = 0; i < count; i++)
                {
                    double w = ((CPInteractionView)_list[i]).CurrentWidth;

                    if (w < indvWidth)
                    {
                        extension += indvWidth - w;
                    }

                    totalWidth += w;
                }

                //if our width doesn't fit in the available space then
                //shrink the buttons down to the minimum width
                Boolean fitsFreely = true;

                // When the natural widths fit, buttons keep those widths. Otherwise buttons
                // narrower than the share keep their width and the rest are set to extension. For
                // width 300 and natural widths 50, 150 and 200, the share is 100, extension is 150
                // and the total is 400, so the buttons become 50, 150 and 150.
                if (totalWidth <= width)
                {
                    fitsFreely = false;

                    extension = indvWidth;
                }

                double left = 0;

                //lay out our buttons, with perfect width if it fits freely or short width
                //if it doesn't
                for (int i = 0; i < count; i++)
                {
                    CPInteractionView button = (CPInteractionView)_list[i];

                    double buttonHeight = button.CurrentHeight;
                    double buttonWidth = button.CurrentWidth;

                    if (fitsFreely == true)
                    {
                        buttonWidth = (buttonWidth < indvWidth) ? buttonWidth : extension;
                    }

                    // Buttons are placed edge to edge from the left, each centred vertically in
                    // the given height.
                    MeasureView(button, left, height / 2 - buttonHeight / 2, buttonWidth, buttonHeight);

                    left += buttonWidth;
                }
            }
        }

        private CPInteractionView GetButtonAtIndex(int index)
        {
            // Out-of-range indexes, including -1, give null.
            if (index >= 0 && _list.Count > index)
            {
                return (CPInteractionView)_list[index];
            }

            return null;
        }

        private void ClearCurrentFocusElement()
        {
            if (_currentSelectedIndex >= 0)
            {
                CPInteractionView interactionView = GetButtonAtIndex(_currentSelectedIndex);

                interactionView.ElementLostFocus();
            }
        }

        private void GiveCurrentFocusElementFocus()
        {
            CPInteractionView interactionView = GetButtonAtIndex(_currentSelectedIndex);

            interactionView.ElementGotFocus();
        }

        private int NumberOfFocusableElements()
        {
            int count = 0;

            for (int i = 0; i < _list.Count; i++ )
            {
                if (IsButtonAtIndexFocusable(i) == true)
                {
                    count++;
                }
            }

            return count;
        }

        private Boolean IsButtonAtIndexFocusable(int index)
        {
            CPInteractionView button = GetButtonAtIndex(index);

            // Focusable here means flagged focusable, visible and enabled. The index must name an
            // existing button, since the result is used without a null check.
            return button.IsFocusable && !button.IsHidden && !button.IsDisabled();
        }

        #region DynamicFocusableContainer

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();

            ClearCurrentFocusElement();
        }

        private int GetNextIndex(int currentIndex)
        {
            // A negative current index yields -1 rather than the first focusable button. Entry
            // from outside goes through ContainerGotForwardFocus instead.
            if (currentIndex >= 0)
            {
                for (int i = currentIndex + 1; i < _list.Count; i++)
                {
                    if (IsButtonAtIndexFocusable(i) == true)
                    {
                        return i;
                    }
                }
            }

            return -1;
        }

        private int GetPrevIndex(int currentIndex)
        {
            // Searches backward from the button before the current one; an index of 0 or less has
            // nothing before it.
            if (currentIndex > 0)
            {
                for (int i = currentIndex - 1; i >= 0; i--)
                {
                    if (IsButtonAtIndexFocusable(i) == true)
                    {
                        return i;
                    }
                }
            }

            return -1;
        }

        /// <summary>
        /// The panel keeps backward or forward focus only while another focusable button lies in
        /// that direction, so focus leaves the panel at either end.
        /// </summary>
        public Boolean CapturesBackwardFocus()
        {
            return GetPrevIndex(_currentSelectedIndex) >= 0;
        }
        public Boolean CapturesForwardFocus()
        {
            return GetNextIndex(_currentSelectedIndex) >= 0;
        }

        public void ContainerGotForwardFocus()
        {
            if (NumberOfFocusableElements() > 0)
            {
                // Starts at the first button and, if it can't take focus, moves to the next
                // focusable one. The count check above means one exists.
                _currentSelectedIndex = 0;

                //try to find the next index if the button list doesn't have a button at zero.
                if (IsButtonAtIndexFocusable(_currentSelectedIndex) == false)
                {
                    _currentSelectedIndex = GetNextIndex(_currentSelectedIndex);
                }

                GiveCurrentFocusElementFocus();
            }
        }

        public void ContainerGotBackwardFocus()
        {
            if (NumberOfFocusableElements() > 0)
            {
                // Starts at the last button and steps back to the nearest focusable one when
                // needed.
                _currentSelectedIndex = _list.Count - 1;

                //Same as above
                if (IsButtonAtIndexFocusable(_currentSelectedIndex) == false)
                {
                    _currentSelectedIndex = GetPrevIndex(_currentSelectedIndex);
                }

                GiveCurrentFocusElementFocus();
            }
        }

        public Boolean ContainerHasFocusableElements()
        {
            return NumberOfFocusableElements() > 0;
        }

        public void ElementInContainerGotManualFocus(CPViewBase element)
        {
            //find the element in our button list
            for (int i = 0; i < _list.Count; i++)
            {
                // Matches by reference, so only a button instance held in this panel updates the
                // selected index.
                if (((CPViewBase)_list[i]) == element)
                {
                    _currentSelectedIndex = i;
                    GiveCurrentFocusElementFocus();
                }
            }
        }

        #endregion

        /*
         * Support button panel key commands
         */
        public override CPList GetSupportedKeyCommands()
        {
            CPList superList = base.GetSupportedKeyCommands();

            // Arrow commands are offered only while some button can take focus. Enter and Space
            // are offered only when the selected index names a button at the moment the list is
            // built.
            if (NumberOfFocusableElements() > 0)
            {
                superList.Add(new CPKeyCommand(new CPKeyCombo(Key.Left), delegate (CPKeyCombo k)
                {
                    MoveBack();

                }));

                superList.Add(new CPKeyCommand(new CPKeyCombo(Key.Right), delegate (CPKeyCombo k)
                {
                    MoveForward();

                }));

                if (GetButtonAtIndex(_currentSelectedIndex) != null)
                {
                    superList.Add(new CPKeyCommand(new CPKeyCombo(Key.Enter), delegate (CPKeyCombo k)
                {
                    TriggerItemClicked();
                }));

                    superList.Add(new CPKeyCommand(new CPKeyCombo(Key.Space), delegate (CPKeyCombo k)
                    {
                        TriggerItemClicked();
                    }));
                }
            }

            return superList;
        }

        private void MoveBack()
        {
            int prevIndex = GetPrevIndex(_currentSelectedIndex);

            // At the first focusable button there is no earlier one, so focus stays where it is.
            if (prevIndex < 0)
            {
                return;
            }

            // The old button loses focus before the index changes, because
            // ClearCurrentFocusElement reads the current index.
            ClearCurrentFocusElement();

            _currentSelectedIndex = prevIndex;

            GiveCurrentFocusElementFocus();
        }

        private void MoveForward()
        {
            int nextIndex = GetNextIndex(_currentSelectedIndex);

            if (nextIndex < 0)
            {
                return;
            }

            // Same order as MoveBack: the old button is cleared, then the index moves forward.
            ClearCurrentFocusElement();

            _currentSelectedIndex = nextIndex;

            GiveCurrentFocusElementFocus();
        }

        private void TriggerItemClicked()
        {
            CPInteractionView button = GetButtonAtIndex(_currentSelectedIndex);

            if (button != null)
            {
                button.TriggerClick();
            }
        }
    }
}
