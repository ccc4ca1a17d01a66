/*
 * A bordered, rounded frame that passes clicks and keyboard focus moves to a single child view. It
 * reports focusable content only while ChildElement is set, and every click or focus path calls
 * ChildElement.ElementGotFocus.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Extended;

namespace Infragistics
{
    public class RPCalcFieldTextboxContainer : CPInteractionView, DynamicFocusableContainer
    {
        /// <summary>
        /// Must be assigned before any click or container focus arrives, because those handlers
        /// call it without a null check.
        /// </summary>
        public CPViewBase ChildElement;
        public RPCalcFieldTextboxContainer(string contextId) : base(contextId)
        {
            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            SetCornerRadius(CurrentTheme.SmallCornerRadius);
            ClipToBounds = true;
            SetBorderWidth(CurrentTheme.BorderWidth1);
            SetBorderColor(CurrentTheme.DividerColor.Native);

            AddClickHandler((x, y) => {
                ChildElement.ElementGotFocus();
            });
        }

        public void ContainerGotBackwardFocus()
        {
            ChildElement.ElementGotFocus();
        }

        public void ContainerGotForwardFocus()
        {
            ChildElement.ElementGotFocus();
        }

        public bool ContainerHasFocusableElements()
        {
            return ChildElement != null;
        }

        /// <summary>
        /// Focus set manually inside the container needs no handling here.
        /// </summary>
        public void ElementInContainerGotManualFocus(CPViewBase element)
        {
        }
    }
}
