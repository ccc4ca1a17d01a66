/*
 * Wraps a multi-line text view in a grid cell and exposes it as Editor. Every focus event the cell
 * receives goes to that text view. The view is registered with the text view manager at
 * construction and unregistered on Unload.
 */
using System;
using System.Linq;

namespace Infragistics
{
    /**
    * @hidden 
    */
    public class RPEditorTextVisualizationTextField : CPGridViewItemCellBase, DynamicFocusableContainer
    {
        private CPMultilineTextView _rtb;

        public RPEditorTextVisualizationTextField(String contextId) : base(contextId, CPTheme.ItemGuideStyleLarge, "x")
        {
            _rtb = new CPMultilineTextView(ContextId);
            _rtb.TextBoxPadding = 0.0;
            _rtb.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EnterText));
            CPTextViewManager.Register(_rtb);
            _rtb.KeyboardResizeMode = CPTextViewOnScreenKeyboardResizeMode.ResizeWhenEditing;
            ContentContainer.SetBackgroundColor(CPTheme.ClearColor().Native);
            ContentContainer.AddSubview(_rtb);
        }

        public CPMultilineTextView Editor { get { return _rtb; } }

        /// <summary>
        /// Fits the text to the width, and the result is never shorter than LargeHitSize, even when
        /// the editor is empty.
        /// </summary>
        public double GetCalculatedHeight(double w)
        {
            _rtb.CalculateSizeToFit(w);
            return Math.Max(_rtb.GetCalculatedHeight(), CurrentTheme.LargeHitSize);
        }

        /// <summary>
        /// Turns off the cell's highlight background.
        /// </summary>
        protected override bool SupportsHighlightBackgroundView
        {
            get
            {
                return false;
            }
        }

        protected override void LayoutContent(double w, double h)
        {
            // The editor fills the whole content area of the cell.
            ContentContainer.MeasureView(_rtb, 0.0, 0.0, w, h);
        }

        public void GiveEditorFocus()
        {
            _rtb.SetFocus();
        }

        public void ContainerGotForwardFocus()
        {
            GiveEditorFocus();
        }

        public void ContainerGotBackwardFocus()
        {
            GiveEditorFocus();
        }

        public bool ContainerHasFocusableElements()
        {
            return true;
        }

        public void ElementInContainerGotManualFocus(CPViewBase element)
        {
            GiveEditorFocus();
        }

        /// <summary>
        /// Pairs with the Register call in the constructor.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            CPTextViewManager.UnregisterTextView(_rtb);
        }
    }
}
