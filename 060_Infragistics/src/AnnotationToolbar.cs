/*
 * Lays out a toolbar whose buttons fall into four groups: shape buttons on the left and right, and
 * action buttons on the left and right. AddButton puts each button in one group's list and adds it
 * as a subview. UpdateLayout positions the visible buttons each time the size changes or
 * UpdateToolbarLayout is called. On large screens every group shares one row. Otherwise the height
 * is split into two rows, with action buttons on the top row and shape buttons on the bottom row.
 * Setup creates the lists, so it must run before AddButton.
 */
using System.Windows;
using System.Windows.Shapes;
using System.Windows.Controls;
using Core;

namespace Infragistics
{
    public class AnnotationToolbar : CPHorizontalElementsContainer
    {
        private CPList _shapeLeftButtons;
        private CPList _shapeRightButtons;
        private CPList _actionLeftButtons;
        private CPList _actionRightButtons;

        /// <summary>
		/// Initializes a new instance of <see cref="AnnotationToolbar"/>
		/// </summary>
		/// <param name="contextId">The context id.</param>
		public AnnotationToolbar(string contextId)
            : base(contextId)
        {
        }

        public override void Setup()
        {
            base.Setup();
            // The lists are created here rather than in the constructor, so they stay null until
            // Setup has run.
            _shapeLeftButtons = new CPList();
            _shapeRightButtons = new CPList();
            _actionLeftButtons = new CPList();
            _actionRightButtons = new CPList();

            // Switching clipping off lets anything drawn past the toolbar's bounds stay visible.
            this.ClipToBounds = false;
        }

        public void AddButton(CPViewBase button, AnnotationToolbarButtonLocation location)
        {
            // A location that matches none of the four cases is still added as a subview, but
            // UpdateLayout never positions it.
            if (location == AnnotationToolbarButtonLocation.ShapeLeft)
            {
                _shapeLeftButtons.Add(button);
            }
            else if (location == AnnotationToolbarButtonLocation.ShapeRight)
            {
                _shapeRightButtons.Add(button);
            }
            else if (location == AnnotationToolbarButtonLocation.ActionLeft)
            {
                _actionLeftButtons.Add(button);
            }
            else if (location == AnnotationToolbarButtonLocation.ActionRight)
            {
                _actionRightButtons.Add(button);
            }

            this.AddSubview(button);
        }

        public void UpdateToolbarLayout()
        {
            // Runs the layout again at the current size without waiting for a size change, for
            // example after a button's IsHidden changes.
            this.UpdateLayout(this.CurrentWidth, this.CurrentHeight);
        }

        private void UpdateLayout(double w, double h)
        {
            bool isLargeScreen = this.CurrentTheme.IsLargeScreen;
            double toolbarHeight = h;

            if (!isLargeScreen)
            {
                // With h = 100 on a small screen, each row is 50 high. Action buttons are centered
                // at 25 and shape buttons at 75.
                toolbarHeight = h / 2.0;
            }

            double spacing = this.CurrentTheme.ToolbarButtonSpacing;
            double xOffset = spacing;
            double buttonWidth = 0.0;
            double buttonHeight = 0.0;

            // Right-side placement starts one spacing in from the right edge and moves leftward.
            xOffset = w - spacing;

            // Right aligned buttons
            for (int i = _actionRightButtons.Count - 1; i >= 0; i--)
            {
                // The loop walks backward, so the last button added ends up rightmost.
                var button = (CPIconButton)_actionRightButtons[i];
                // Hidden buttons are skipped and take up no space or spacing.
                if (button.IsHidden)
                    continue;

                button.CalculateSizeToFit();
                buttonWidth = button.GetCalculatedWidth();
                buttonHeight = button.GetCalculatedHeight();

                xOffset -= buttonWidth;

                // With w = 400, spacing = 8 and a 40-wide button, xOffset goes from 392 to 352.
                // The button spans 352–392, and the next one ends at 344.
                this.MeasureView(button, xOffset, toolbarHeight / 2.0 - buttonHeight / 2.0, buttonWidth, buttonHeight, 1.0);

                xOffset -= spacing;
            }

            // For large screens left align action buttons after that
            if (isLargeScreen)
            {
                // Spacer
                xOffset -= NativeUIUtility.Utility().Densify(50);

                // On large screens the left action group keeps moving leftward after a 50-unit
                // density-scaled gap, so it sits just left of the right action group, not at the
                // toolbar's left edge.
                for (int i = _actionLeftButtons.Count - 1; i >= 0; i--)
                {
                    var button = (CPIconButton)_actionLeftButtons[i];
                    if (button.IsHidden)
                        continue;
                    
                    button.CalculateSizeToFit();
                    buttonWidth = button.GetCalculatedWidth();
                    buttonHeight = button.GetCalculatedHeight();

                    xOffset -= buttonWidth;

                    this.MeasureView(button, xOffset, toolbarHeight / 2.0 - buttonHeight / 2.0, buttonWidth, buttonHeight, 1.0);

                    xOffset -= spacing;
                }
            }
            else  // For small screens left align action buttons to left side
            {
                // On small screens the left action group starts again from the left edge and is
                // laid out left to right.
                xOffset = spacing;

                for (int i = 0; i < _actionLeftButtons.Count; i++)
                {
                    var button = (CPIconButton)_actionLeftButtons[i];
                    if (button.IsHidden)
                        continue;

                    button.CalculateSizeToFit();
                    buttonWidth = button.GetCalculatedWidth();
                    buttonHeight = button.GetCalculatedHeight();

                    this.MeasureView(button, xOffset, toolbarHeight / 2.0 - buttonHeight / 2.0, buttonWidth, buttonHeight, 1.0);

                    xOffset += buttonWidth + spacing;
                }
            }

            // Shape related actions
            double shapeRightEdge = isLargeScreen ? xOffset : w - spacing;
            // shapeRightEdge is taken before this reset. On large screens, right shape buttons end
            // where the action buttons stopped. On small screens, they have the whole bottom row
            // up to w - spacing.
            xOffset = spacing;
            for (int i = 0; i < _shapeLeftButtons.Count; i++)
            {
                var button = (CPIconButton)_shapeLeftButtons[i];
                if (button.IsHidden)
                    continue;

                button.CalculateSizeToFit();
                buttonWidth = button.GetCalculatedWidth();
                buttonHeight = button.GetCalculatedHeight();

                double yOffset = (toolbarHeight / 2.0) - (buttonHeight / 2.0);
                if (!isLargeScreen)
                {
                    // Moves shape buttons down to the second row on small screens.
                    yOffset += toolbarHeight;
                }

                this.MeasureView(button, xOffset, yOffset, buttonWidth, buttonHeight, 1.0);

                // Shape buttons get no spacing between them, so they sit edge to edge.
                xOffset += buttonWidth;
            }

            xOffset = shapeRightEdge;
            for (int i = _shapeRightButtons.Count - 1; i >= 0; i--)
            {
                var button = (CPIconButton)_shapeRightButtons[i];
                if (button.IsHidden)
                    continue;

                button.CalculateSizeToFit();
                buttonWidth = button.GetCalculatedWidth();
                buttonHeight = button.GetCalculatedHeight();

                double yOffset = (toolbarHeight / 2.0) - (buttonHeight / 2.0);
                if (!isLargeScreen)
                {
                    yOffset += toolbarHeight;
                }

                // The left shift happens before placement, so xOffset is each button's left edge.
                // No spacing is subtracted between buttons.
                xOffset -= buttonWidth;

                this.MeasureView(button, xOffset, yOffset, buttonWidth, buttonHeight, 1.0);
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The base handles the size change first, then the buttons are placed for the new
            // width and height.
            UpdateLayout(w, h);
        }
    }
}
