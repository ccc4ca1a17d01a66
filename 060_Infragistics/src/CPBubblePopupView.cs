using System;
using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// The view used to render the bubble popup.
    /// </summary>
    public class CPBubblePopupView : CPView
    {
        CPIconLabelButton _closeButton;
        CPIconLabelButton _leftButton;
        CPIconLabelButton _rightButton;

        CPLabel _titleLabel;
        CPLabel _messageLabel;

        CPProgressIndexIndicator _indexIndicator;

        ExecutionBlock _leftButtonPressed;
        ExecutionBlock _rightButtonPressed;

        double _preferredWidth;
        double _calcW = 0;

        bool _hasIndexIndicator;
        bool _showDisableHints;

        /// <summary>
        /// Constructs a new CPBubblePopupView
        /// </summary>
        /// <param name="contextId">The context id of the view.</param>
        /// <param name="titleText">The title of the bubble. Supports embedded &lt;b&gt; style tags.</param>
        /// <param name="messageText">The message of the bubble. Supports embedded &lt;b&gt; style tags.</param>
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
        public CPBubblePopupView(string contextId, string titleText, string messageText, string leftButtonText, string rightButtonText, int sequenceIndex, int sequenceCount, bool showDisableHints, string disableHintsText, ExecutionBlock leftButtonPressedBlock, ExecutionBlock rightButtonPressedBlock, ExecutionBlock closeButtonPressedBlock, double preferredWidth)
            : base(contextId)
        {
            // Held in fields because the click handlers read them when clicked, not at
            // construction.
            _leftButtonPressed = leftButtonPressedBlock;
            _rightButtonPressed = rightButtonPressedBlock;
            _preferredWidth = preferredWidth;

            // The showDisableHints argument is not used; the extra row height is always left out
            // of layout.
            _showDisableHints = false;

            // With one step or fewer, the dot indicator is hidden and the left button's enabled
            // state is left as is.
            _hasIndexIndicator = sequenceCount > 1;
            
            SetCornerRadius(CurrentTheme.ContainerCornerRadius);

            _closeButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Standard);
            _closeButton.SetIcon(UIPathIcons.Icons().GetCloseIcon());
            // The close button is hidden when there is no close block, though the Close key still
            // runs the manager's null-checked block.
            _closeButton.IsHidden = closeButtonPressedBlock == null;
            _closeButton.SetColor(CurrentTheme.AccentColor.Foreground.Native);
            _closeButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
            {
                if (closeButtonPressedBlock != null)
                {
                    closeButtonPressedBlock();
                }
            }));
            AddSubview(_closeButton);



            _titleLabel = new CPLabel(ContextId);
            _titleLabel.SetText(titleText);
            _titleLabel.SetTextColor(CurrentTheme.AccentColor.Foreground.Native);
            _titleLabel.SetFont(CurrentTheme.FontSizeH3, CurrentTheme.BoldFont);
            AddSubview(_titleLabel);

            _messageLabel = new CPLabel(ContextId);
            _messageLabel.SetTextWrapping(true);
            _messageLabel.SetText(messageText);
            _messageLabel.SetTextColor(CurrentTheme.AccentColor.Foreground.Native);
            _messageLabel.SetTextAlignment(global::System.Windows.TextAlignment.Center);
           
            _messageLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            AddSubview(_messageLabel);


            _leftButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Standard);
            _leftButton.SetText(leftButtonText);
            _leftButton.SetColor(CurrentTheme.AccentColor.Foreground.Native);
            _leftButton.IsHidden = leftButtonPressedBlock == null;
            AddSubview(_leftButton);
            _leftButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
            {
                if (_leftButtonPressed != null)
                {
                    _leftButtonPressed();
                }
            }));

            _rightButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Standard);
            _rightButton.SetText(rightButtonText);
            _rightButton.SetFont(CurrentTheme.BoldFont);
            _rightButton.SetColor(CurrentTheme.AccentColor.Foreground.Native);
            _rightButton.IsHidden = rightButtonPressedBlock == null;
            AddSubview(_rightButton);
            _rightButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
            {
                if (_rightButtonPressed != null)
                {
                    _rightButtonPressed();
                }
            }));

            // On the first step there is no earlier step, so the left button is disabled and later
            // drawn at the disabled opacity.
            if (_hasIndexIndicator)
            {
                if (sequenceIndex == 0)
                {
                    _leftButton.Disable();
                }
                else
                {
                    _leftButton.Enable(); 
                }
            }

            // Value is the zero-based step and MaxValue the step count; for step 2 of 5, Value is
            // 1 and MaxValue is 5.
            _indexIndicator = new CPProgressIndexIndicator(ContextId);
            _indexIndicator.MaxValue = sequenceCount;
            _indexIndicator.Value = sequenceIndex;
            _indexIndicator.ActiveIndexColor = CurrentTheme.AccentColor.Foreground.Color;
            _indexIndicator.InactiveIndexColor = CurrentTheme.AccentColor.Foreground.Color;
            _indexIndicator.ActiveIndexBubbleRadius = NativeUIUtility.Utility().Densify(6);
            _indexIndicator.InactiveIndexBubbleRadius = NativeUIUtility.Utility().Densify(3);
            _indexIndicator.IsHidden = !_hasIndexIndicator;
            AddSubview(_indexIndicator);

            string commonName = "bubble_";
            UIUtility.SetAccessibilityName(this, "BubblePopupView");
            UIUtility.SetAccessibilityName(_titleLabel, commonName + "title");
            UIUtility.SetAccessibilityName(_messageLabel, commonName + "message");
            UIUtility.SetAccessibilityName(_leftButton, commonName + "leftButton");
            UIUtility.SetAccessibilityName(_rightButton, commonName + "rightButton");
            UIUtility.SetAccessibilityName(_indexIndicator, commonName + "indexIndicator");
            UIUtility.SetAccessibilityName(_closeButton, commonName + "closeButton");
        }

        /// <summary>
        /// Lays out top to bottom: title centered, message below it, then buttons and dots on one
        /// row at the bottom.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double hPad = CurrentTheme.Padding15;
            double vPad = CurrentTheme.Padding20;
            double hit = CurrentTheme.SmallHitSize;
            double botPad = CurrentTheme.Padding10;

            double y = vPad;

            double closeHit = CurrentTheme.VerySmallHitSize;
            // The close button sits in the top-right corner, outside the vPad flow, so it can
            // overlap the title area.
            MeasureView(_closeButton, w - closeHit, 0, closeHit, closeHit, 1);

            _titleLabel.CalculateSizeToFit();
            double pw = _titleLabel.GetCalculatedWidth();
            double ph = _titleLabel.GetCalculatedHeight();
            MeasureView(_titleLabel, w / 2 - pw / 2, y, pw, ph);
            y += botPad + ph;

            // The message wraps within the width less two padding widths on each side, matching
            // the width GetCalculatedHeight uses.
            _messageLabel.CalculateSizeToFit(w - 4 * hPad);
            pw = _messageLabel.GetCalculatedWidth();
            ph = _messageLabel.GetCalculatedHeight();
            MeasureView(_messageLabel, w / 2 - pw / 2, y, pw, ph);

            _leftButton.CalculateSizeToFit();
            _rightButton.CalculateSizeToFit();
            double leftButtonContainerW = _leftButton.GetCalculatedWidth();
            double rightButtonContainerW = _rightButton.GetCalculatedWidth();

            // The buttons are pinned to the bottom edge, so the popup height must leave room below
            // the message.
            double buttonY = h - hit;
            if(_showDisableHints)
            {
                buttonY -= hit;
            }

            MeasureView(_leftButton, hPad, buttonY, leftButtonContainerW, hit, _leftButton.IsDisabled() ? CurrentTheme.DisabledOpacity : 1);
            MeasureView(_rightButton, w - hPad - rightButtonContainerW, buttonY, rightButtonContainerW, hit);

            // The dots take the space between the buttons less three paddings on each side, but
            // never less than their minimum width.
            double indW = Math.Max(w - hPad * 3 - rightButtonContainerW - (hPad * 3) - leftButtonContainerW, _indexIndicator.GetCalculatedWidth());

            MeasureView(_indexIndicator, w / 2 - indW / 2, buttonY, indW, hit, 1);


        }

        /// <summary>
        /// A preferred width of -1 means fit the title plus padding; the result is cached in _calcW
        /// for GetCalculatedHeight.
        /// </summary>
        public override double GetCalculatedWidth()
        {
            if(_preferredWidth != -1)
            {
                _calcW = _preferredWidth;
            }
            else
            {
                _titleLabel.CalculateSizeToFit();
                _calcW = _titleLabel.GetCalculatedWidth() + 4 * CurrentTheme.Padding15;
            }

            return _calcW;
        }

        /// <summary>
        /// Depends on _calcW from GetCalculatedWidth; called first, _calcW is 0 and the message is
        /// measured at a negative width.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            //top, bottom, y padding
            double hPad = CurrentTheme.Padding15;
            double vPad = CurrentTheme.Padding20;
            double botPad = CurrentTheme.Padding10;

            _titleLabel.CalculateSizeToFit();
            _messageLabel.CalculateSizeToFit(_calcW - 4 * hPad);

            // Title, gap, message and one medium hit row for the buttons, with no bottom padding
            // beyond that row.
            double h = vPad + _titleLabel.GetCalculatedHeight() + botPad + _messageLabel.GetCalculatedHeight() + CurrentTheme.MediumHitSize;

            if(_showDisableHints)
            {
                h += CurrentTheme.MediumHitSize;
            }

            return h;
        }

    }
}
