using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// The BubblePopupManager is responsible for managing the BubblePopupView within its popup container.
    /// It should be used to highlight a sequence of views in the interface with dynamic text explaining the features.
    /// </summary>
    public class CPBubblePopupManager : CPContentPopupManager
    {
        /// <summary>
        /// Run after the base clears the popup when the capture view is clicked; null means nothing
        /// extra happens.
        /// </summary>
        ExecutionBlock _captureViewClickAction;

        /// <summary>
        /// Kept so the keyboard commands can fire the same blocks as the bubble's buttons; each may
        /// be null.
        /// </summary>
        ExecutionBlock _closeButtonPressedBlock;
        ExecutionBlock _leftButtonPressedBlock;
        ExecutionBlock _rightButtonPressedBlock;

        /// <summary>
        /// Constructs a new CPBubblePopupManager.
        /// </summary>
        /// <param name="relativeView">The view relative to which the popup will be positioned.</param>
        /// <param name="captureView">The view responsible for clearing the popup by user interaction like a press or the same view passed as the relativeView</param>
        /// <param name="captureViewClickAction">The block to be called when the captureView is clicked and the popup is cleared.</param>
        /// <param name="title">The title of the bubble. Supports embedded &lt;b&gt; style tags.</param>
        /// <param name="message">The message of the bubble. Supports embedded &lt;b&gt; style tags.</param>
        /// <param name="leftButtonText">The text for the button on the left side of the bubble.</param>
        /// <param name="rightButtonText">The text for the button on the right side of the bubble.</param>
        /// <param name="sequenceIndex">The index in a sequence of the view captured. This is used to determine if the indexIndicator should be displayed and if the "Prev/Back" button should be disabled.</param>
        /// <param name="sequenceCount">The length of the entire sequence. This is used as the maximum step on the progress indicator.</param>
        /// <param name="showDisableHints">Should the popup include the "Don't show the hints again" row.</param>
        /// <param name="disableHintsText">The text for the toggle "Don't show the hints again" if showDisableHints is true.</param>
        /// <param name="leftButtonPressedBlock">The block called when the user presses the left button.</param>
        /// <param name="rightButtonPressedBlock">The block called when the user presses the right button.</param>
        /// <param name="closeButtonPressedBlock">The block called when the user presses the close button.</param>
        /// <param name="preferredWidth">The preferred width of the bubble popup. The height is calculated based on the interior content.</param>
        public CPBubblePopupManager(CPViewBase relativeView, CPViewBase captureView, ExecutionBlock captureViewClickAction, string title, string message, string leftButtonText, string rightButtonText, int sequenceIndex, int sequenceCount, bool showDisableHints, string disableHintsText, ExecutionBlock leftButtonPressedBlock, ExecutionBlock rightButtonPressedBlock, ExecutionBlock closeButtonPressedBlock, double preferredWidth)
            :base(relativeView, captureView, new CPBubblePopupView(relativeView.ContextId, title, message, leftButtonText, rightButtonText, sequenceIndex, sequenceCount, showDisableHints, disableHintsText, leftButtonPressedBlock, rightButtonPressedBlock, closeButtonPressedBlock, preferredWidth), -1, -1, null, CPPopupPosition.Below, true, null, true)
        {
            // Stored after the base constructor runs, so nothing in the base constructor can see
            // these blocks yet.
            _captureViewClickAction = captureViewClickAction;
            _closeButtonPressedBlock = closeButtonPressedBlock;
            _leftButtonPressedBlock = leftButtonPressedBlock;
            _rightButtonPressedBlock = rightButtonPressedBlock;
        }

        /// <summary>
        /// Constructs a new CPBubblePopupManager.
        /// </summary>
        /// <param name="relativeView">The view relative to which the popup will be positioned.</param>
        /// <param name="captureView">The view responsible for clearing the popup by user interaction like a press or the same view passed as the relativeView</param>
        /// <param name="captureViewClickAction">The block to be called when the captureView is clicked and the popup is cleared.</param>
        /// <param name="title">The title of the bubble. Supports embedded &lt;b&gt; style tags.</param>
        /// <param name="message">The message of the bubble. Supports embedded &lt;b&gt; style tags.</param>
        /// <param name="leftButtonText">The text for the button on the left side of the bubble.</param>
        /// <param name="rightButtonText">The text for the button on the right side of the bubble.</param>
        /// <param name="sequenceIndex">The index in a sequence of the view captured. This is used to determine if the indexIndicator should be displayed and if the "Prev/Back" button should be disabled.</param>
        /// <param name="sequenceCount">The length of the entire sequence. This is used as the maximum step on the progress indicator.</param>
        /// <param name="showDisableHints">Should the popup include the "Don't show the hints again" row.</param>
        /// <param name="disableHintsText">The text for the toggle "Don't show the hints again" if showDisableHints is true.</param>
        /// <param name="leftButtonPressedBlock">The block called when the user presses the left button.</param>
        /// <param name="rightButtonPressedBlock">The block called when the user presses the right button.</param>
        /// <param name="closeButtonPressedBlock">The block called when the user presses the close button.</param>
        /// <param name="preferredWidth">The preferred width of the bubble popup. The height is calculated based on the interior content.</param>
        /// <param name="x">The x offset from the relativeView left edge to place the popup.</param>
        /// <param name="y">The y offset from the relativeView top edge to place the popup</param>
        public CPBubblePopupManager(CPViewBase relativeView, CPViewBase captureView, ExecutionBlock captureViewClickAction, string title, string message, string leftButtonText, string rightButtonText, int sequenceIndex, int sequenceCount, bool showDisableHints, string disableHintsText, ExecutionBlock leftButtonPressedBlock, ExecutionBlock rightButtonPressedBlock, ExecutionBlock closeButtonPressedBlock, double preferredWidth, double x, double y)
            : base(relativeView, captureView, new CPBubblePopupView(relativeView.ContextId, title, message, leftButtonText, rightButtonText, sequenceIndex, sequenceCount, showDisableHints, disableHintsText, leftButtonPressedBlock, rightButtonPressedBlock, closeButtonPressedBlock, preferredWidth), -1, -1, null, CPPopupPosition.Below, null, x, y, null, true, null, true)
        {
            _captureViewClickAction = captureViewClickAction;
            _closeButtonPressedBlock = closeButtonPressedBlock;
            _leftButtonPressedBlock = leftButtonPressedBlock;
            _rightButtonPressedBlock = rightButtonPressedBlock;
        }

        /// <summary>
        /// A hint bubble never counts as the top-most popup, so other popups opened over it keep
        /// that role.
        /// </summary>
        public override bool ConsiderAsTopMostPopup
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// The bubble is filled with the theme accent color; its labels and buttons use the accent
        /// foreground to stay readable.
        /// </summary>
        protected override CPThemeColor GetBackgroundColor()
        {
            return CurrentTheme.AccentColor;
        }

        /// <summary>
        /// The base clears the popup first, so the click action runs after the bubble is already
        /// dismissed.
        /// </summary>
        protected override void CaptureViewClicked()
        {
            
            base.CaptureViewClicked();

            if (_captureViewClickAction != null)
            {
                _captureViewClickAction();
            }
        }

        /// <summary>
        /// Replaces the base key commands: Close, Right and Left mirror the close, right and left
        /// buttons. A key whose block is null does nothing, even when its button is hidden.
        /// </summary>
        public override CPList GetSupportedKeyCommands()
        {
            CPList commands = new CPList();

            commands.Add(new CPKeyCommand(CPKeyCombo.Close, new CPKeyboardCommandBlock((CPKeyCombo k) =>
            {
                if(_closeButtonPressedBlock != null)
                {
                    _closeButtonPressedBlock();
                }
            })));

            commands.Add(new CPKeyCommand(CPKeyCombo.Right, new CPKeyboardCommandBlock((CPKeyCombo k) =>
            {
                if (_rightButtonPressedBlock != null)
                {
                    _rightButtonPressedBlock();
                }
            })));

            commands.Add(new CPKeyCommand(CPKeyCombo.Left, new CPKeyboardCommandBlock((CPKeyCombo k) =>
            {
                if (_leftButtonPressedBlock != null)
                {
                    _leftButtonPressedBlock();
                }
            })));

            return commands;

        }
    }
}
