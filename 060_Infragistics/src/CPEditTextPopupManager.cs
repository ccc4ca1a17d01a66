/*
 * Builds a CPEditTextPopupView from the given texts, icon and actions and shows it below
 * relativeView through the content-popup base. The size is passed as -1, so the editor sizes the
 * popup; background support is on and input is accepted. The constructors differ only in what they
 * forward to the editor.
 */
using Infragistics.System;
using Infragistics.Native;

namespace Infragistics
{
    public class CPEditTextPopupManager : CPContentPopupManager
    {
        /// <summary>
        /// Uses relativeView as the capture view too and is the only overload that forwards a
        /// maxCharacterCount; it passes false for allowEmpty and no validator.
        /// </summary>
        public CPEditTextPopupManager(CPViewBase relativeView, string startingText, string hintText, string applyText, string cancelText, PathIcon applyIcon, double preferredWidth, StringBlock applyAction, ExecutionBlock cancelAction, int maxCharacterCount)
            : base(relativeView, relativeView, new CPEditTextPopupView(relativeView.ContextId, startingText, hintText, applyText, cancelText, applyIcon, preferredWidth, applyAction, cancelAction, maxCharacterCount, false, KeyboardType.Default,null), -1, -1, null, CPPopupPosition.Below, true, null, true)
        {

        }

        /// <summary>
        /// Passes -1 as the character limit, with the same allowEmpty, keyboard and validator
        /// defaults as above.
        /// </summary>
        public CPEditTextPopupManager(CPViewBase relativeView, CPViewBase captureView, string startingText, string hintText, string applyText, string cancelText, PathIcon applyIcon, double preferredWidth, StringBlock applyAction, ExecutionBlock cancelAction)
            : base(relativeView, captureView, new CPEditTextPopupView(relativeView.ContextId, startingText, hintText, applyText, cancelText, applyIcon, preferredWidth, applyAction, cancelAction, -1, false, KeyboardType.Default,null), -1, -1, null, CPPopupPosition.Below, true, null, true)
        {

        }

        public CPEditTextPopupManager(CPViewBase relativeView, CPViewBase captureView, string startingText, string hintText, string applyText, string cancelText, PathIcon applyIcon, double preferredWidth, StringBlock applyAction, ExecutionBlock cancelAction, bool allowEmpty, KeyboardType keyboardType, StringForStringBlock validateAction)
            : base(relativeView, captureView, new CPEditTextPopupView(relativeView.ContextId, startingText, hintText, applyText, cancelText, applyIcon, preferredWidth, applyAction, cancelAction, -1, allowEmpty, keyboardType, validateAction), -1, -1, null, CPPopupPosition.Below, true, null, true)
        {

        }

        /// <summary>
        /// The cast holds because every constructor supplies a CPEditTextPopupView.
        /// </summary>
        protected CPEditTextPopupView Editor
        {
            get
            {
                return (CPEditTextPopupView)ContentView;
            }
        }
    }

}
