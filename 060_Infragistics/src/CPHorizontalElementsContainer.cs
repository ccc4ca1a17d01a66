/*
 * Lays child views out in a row and acts as a single keyboard focus stop for them. The container
 * is focusable, while each CPViewBase child added becomes unfocusable and is tracked in _elements.
 * Left and Right move an internal focus among the children, skipping hidden, disabled or zero-size
 * ones, and Enter clicks the focused child when it is a CPInteractionView. Focus gained or lost by
 * the container is passed on to the current child. Entering forward starts at the first usable
 * child and entering backward at the last, unless the remembered child can still take focus.
 */
using System.Windows.Input;

namespace Infragistics
{
    /// <summary>
    /// A container whose role is to display a list of CPViews that contained elements in a horizontal manners. Focusable views.
    /// </summary>
    public class CPHorizontalElementsContainer : CPView, DynamicFocusableContainer
    {
        /// <summary>
        /// Index into _elements of the child holding the internal focus; set to -1 or to the
        /// element count before a fresh forward or backward entry, so the search starts from an
        /// end.
        /// </summary>
        private int _currentFocusedIndex;
        private CPViewBase _currentFocusedElement;
        private CPList _elements;

        public CPHorizontalElementsContainer(string contextId) : base(contextId)
        {
            IsFocusable = true;
        }

        public override void AddSubview(System.Windows.UIElement subView)
        {
            // Each child gets fresh layout parameters; only CPViewBase children join the focus
            // order, in the order they are added.
            CPViewCore.SetLayoutInfo(subView, new CPLayoutParams());

            Children.Add(subView);

            if (_elements == null)
            {
                _elements = new CPList();
            }

            if (subView is CPViewBase)
            {
                ((CPViewBase)subView).IsFocusable = false;
                _elements.Add(subView);
            }
        }

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();

            if (_currentFocusedElement != null)
            {
                _currentFocusedElement.ElementLostFocus();
            }
        }

        public override void ElementGotFocus()
        {
            base.ElementGotFocus();

            if (_currentFocusedElement != null)
            {
                _currentFocusedElement.ElementGotFocus();
            }
        }

        #region Element focus

        /// <summary>
        /// Moves focus to the nearest focusable child left of the current index, if any; the old
        /// child loses focus first. At the left end nothing changes.
        /// </summary>
        private void MoveFocusLeft()
        {
            for (var i = _currentFocusedIndex - 1; i >= 0; i--)
            {
                var element = (CPViewBase)_elements[i];
                if (IsElementFocusable(element))
                {
                    if (_currentFocusedElement != null)
                    {
                        _currentFocusedElement.ElementLostFocus();
                    }

                    _currentFocusedIndex = i;
                    _currentFocusedElement = element;
                    _currentFocusedElement.ElementGotFocus();

                    break;
                }
            }
        }

        /// <summary>
        /// Right-hand counterpart of MoveFocusLeft; does nothing while no child has been added.
        /// </summary>
        private void MoveFocusRight()
        {
            for (var i = _currentFocusedIndex + 1; _elements != null && i < _elements.Count; i++)
            {
                var element = (CPViewBase)_elements[i];
                if (IsElementFocusable(element))
                {
                    if (_currentFocusedElement != null)
                    {
                        _currentFocusedElement.ElementLostFocus();
                    }

                    _currentFocusedIndex = i;
                    _currentFocusedElement = element;
                    _currentFocusedElement.ElementGotFocus();

                    break;
                }
            }
        }

        public void ContainerGotForwardFocus()
        {
            if (_currentFocusedElement != null && IsElementFocusable(_currentFocusedElement))
            {
                _currentFocusedElement.ElementGotFocus();
            }
            else
            {
                // -1 makes the rightward search start at the first child.
                _currentFocusedIndex = -1;
                MoveFocusRight();
            }
        }

        public void ContainerGotBackwardFocus()
        {
            if (_currentFocusedElement != null && IsElementFocusable(_currentFocusedElement))
            {
                _currentFocusedElement.ElementGotFocus();
            }
            else
            {
                // The element count makes the leftward search start at the last child.
                _currentFocusedIndex = _elements == null ? 0 : _elements.Count;
                MoveFocusLeft();
            }
        }

        /// <summary>
        /// A child can take focus only when it is visible, enabled and laid out with non-zero width
        /// and height.
        /// </summary>
        private bool IsElementFocusable(CPViewBase element)
        {
            return !element.IsHidden && !element.IsDisabled() && element.CurrentHeight > 0 && element.CurrentWidth > 0;
        }

        /// <summary>
        /// Always reports focusable children, even when none can currently take focus.
        /// </summary>
        public bool ContainerHasFocusableElements()
        {
            return true;
        }

        /// <summary>
        /// The element reference and _currentFocusedIndex are both updated here, so the next arrow
        /// move counts from the manually focused element.
        /// </summary>
        public void ElementInContainerGotManualFocus(CPViewBase element)
        {
            // An element that is not a tracked child changes nothing.
            for (int i = 0; i < _elements.Count; i++)
            {
                if (element == _elements[i])
                {
                    _currentFocusedIndex = i;
                    _currentFocusedElement = element;
                    break;
                }
            }
        }

        #endregion

        /// <summary>
        /// Adds Left, Right and Enter to the base key commands; Enter acts only on a focused
        /// CPInteractionView.
        /// </summary>
        public override CPList GetSupportedKeyCommands()
        {
            CPList keyCommands = base.GetSupportedKeyCommands();

            keyCommands.Add(new CPKeyCommand(new CPKeyCombo(Key.Left), new CPKeyboardCommandBlock((k) =>
            {
                MoveFocusLeft();
            })));

            keyCommands.Add(new CPKeyCommand(new CPKeyCombo(Key.Right), new CPKeyboardCommandBlock((k) =>
            {
                MoveFocusRight();
            })));

            keyCommands.Add(new CPKeyCommand(new CPKeyCombo(Key.Enter), new CPKeyboardCommandBlock((k) =>
            {
                if (_currentFocusedElement != null && _currentFocusedElement is CPInteractionView)
                {
                    ((CPInteractionView)_currentFocusedElement).TriggerClick();
                }
            })));

            return keyCommands;
        }
    }
}
