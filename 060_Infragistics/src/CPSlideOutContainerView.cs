using System;

namespace Infragistics
{
    /// <summary>
    /// Panel that slides in from the right over a shade. Clicking the shade, back or close all run
    /// the closed callback and then animate out.
    /// </summary>
    public class CPSlideOutContainerView : CPViewBase
    {
        private ExecutionBlock _closedBlock;
        private CPViewBase _childView;
        private CPInteractionView _interceptView;
        private CPViewBase _toolbar;
        private CPIconButton _backButton;
        private CPIconButton _closeButton;
        private CPOverflowLabel _titleLabel;
        private CPInteractionView _containerView;
        public CPSlideOutContainerView(String contextId, ExecutionBlock closedBlock) : base(contextId)
        {
            _closedBlock = closedBlock;
            // initialize in a "hidden" state so we don't animate in until we show
            IsHidden = true;

            _interceptView = new CPInteractionView(ContextId);
            _interceptView.SetBackgroundColor(CurrentTheme.PopupShadeColor.Native);
            _interceptView.AddClickHandler((x, y) =>
            {
                Dismiss();
            });
            _interceptView.SupportsInteractionOpacity = false;
            _interceptView.SetCursor(CPCursors.Default);
            AddSubview(_interceptView);

            _containerView = new CPInteractionView(ContextId);
            _containerView.SetCursor(CPCursors.Default);
            AddSubview(_containerView);

            _toolbar = new CPViewBase(ContextId);
            _toolbar.SetBackgroundColor(CurrentTheme.AppBackgroundColor.Native);
            _containerView.AddSubview(_toolbar);

            _backButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Standard);
            _backButton.SetIcon(UIPathIcons.Icons().GetBackButtonArrowIcon());
            _backButton.AddClickHandler((x, y) =>
            {
                Dismiss();
            });
            _toolbar.AddSubview(_backButton);
            _closeButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Standard);
            _closeButton.SetIcon(UIPathIcons.Icons().GetCloseIcon());
            _closeButton.AddClickHandler((x, y) =>
            {
                Dismiss();
            });
            _toolbar.AddSubview(_closeButton);

            // by default we show back
            _closeButton.IsHidden = true;

            _titleLabel = new CPOverflowLabel(ContextId);
            _titleLabel.SetFont(CurrentTheme.FontSizeH4, CurrentTheme.MediumFont);
            _toolbar.AddSubview(_titleLabel);

            UIUtility.SetAccessibilityName(_backButton, "slide_back_button");
            UIUtility.SetAccessibilityName(_closeButton, "slide_close_button");
        }

        /// <summary>
        /// The back and close buttons are mutually exclusive; LayoutToolbar branches on which one
        /// is hidden.
        /// </summary>
        public void SetCloseButtonVisible(Boolean v)
        {
            _backButton.IsHidden = v;
            _closeButton.IsHidden = !v;
        }

        public void Show(CPViewBase view, String title)
        {
            // A running hide is finished first, so its completion cannot hide the panel or detach
            // the new child later.
            this.EnsurePreviousAnimationStopped();

            // if we are showing, make visible
            IsHidden = false;
            _titleLabel.SetText(title);

            // show/hide title section depending on whether or not we have a title
            _toolbar.IsHidden = CPStringUtility.IsBlank(title);

            // The previous child is removed before the new one is added, so only one child is ever
            // in the container.
            RemoveChildView();

            _childView = view;
            _containerView.AddSubview(view);

            // here we start with the view off screen, which will be w of the actual content width
            LayoutViews(CurrentWidth, 0, CurrentWidth, CurrentHeight, 0);

            // we animate to show the view, and fade in the child view
            Animate(CurrentTheme.VisualizeAnimationDuration, new ExecutionBlock(() =>
            {
                LayoutViews(0, 0, CurrentWidth, CurrentHeight, 1);
            }), null);
        }

        public void Hide(Boolean animated)
        {
            if (animated)
            {
                // Stops a running show animation so its completion cannot override the hide.
                this.EnsurePreviousAnimationStopped();
                Animate(CurrentTheme.VisualizeAnimationDuration, new ExecutionBlock(() =>
                {
                    // here we hide the view by moving it offscreen
                    LayoutViews(CurrentWidth, 0, CurrentWidth, CurrentHeight, 0);
                }), new ExecutionBoolBlock((bool b) =>
                {
                    // The completion hides the panel and detaches the child only when the
                    // animation finished.
                    if (b)
                    {
                        CompleteHiding();
                    }
                }));
            }
            else
            {
                CompleteHiding();
            }
        }

        private void CompleteHiding()
        {
            IsHidden = true;

            // remove our last child view
            RemoveChildView();
        }

        public override void SizeChanged(Double w, Double h)
        {
            base.SizeChanged(w, h);
            if (IsHidden)
            {
                return;
            }

            LayoutViews(0, 0, w, h, 1);
        }

        private void LayoutViews(Double x, Double y, Double w, Double h, Double interceptOpacity)
        {
            // layout our intercept behind everything
            MeasureView(_interceptView, 0, 0, w, h, interceptOpacity);

            if (_childView != null)
            {
                // calculate the natural size of the child to determine the width
                _childView.CalculateSizeToFit();

                // this is our resulting width based on the natural width of the child we have to show
                Double cw = Math.Min(w, _childView.GetCalculatedWidth());
                LayoutContainerView(cw, h);

                // we position the content view off screen to the right, where it is really overflowing allowing the container view to clip
                MeasureView(_containerView, x + w - cw, y, cw, h);
            }
        }

        private void LayoutContainerView(Double w, Double h)
        {
            Double toolbarHeight = CurrentTheme.ResolveItemGuide(CPTheme.ButtonGuideStyleMedium).Height;
            Double y = 0;

            if (!_toolbar.IsHidden)
            {
                LayoutToolbar(w, toolbarHeight);
                _containerView.MeasureView(_toolbar, 0, y, w, toolbarHeight, 1);
                y += toolbarHeight;
            }

            if (this._childView != null)
            {
                // The child gets the height left below the toolbar, or the full height when there
                // is no title.
                _containerView.MeasureView(_childView, 0, y, w, h - y);
            }
        }

        private void LayoutToolbar(Double w, Double h)
        {
            // default spacing from edge
            Double padding = CurrentTheme.Padding5;
            Double runningX = padding;

            Double buttonWidth;

            if (_backButton.IsHidden)
            {
                // start our button width at 0 for placement of the button
                buttonWidth = 0;
                _closeButton.CalculateSizeToFit();
                Double closeWidth = _closeButton.GetCalculatedWidth();
                Double closeHeight = _closeButton.GetCalculatedHeight();
                // Close sits at the right edge with padding and is centered vertically.
                _toolbar.MeasureView(_closeButton, w - closeWidth - padding, h / 2 - closeHeight / 2, closeWidth, closeHeight, 1);

                // right padding which is just the running x updated for the left padding plus padding of the button itself
                runningX += padding * 2;

                // available width for the label is just our total width minus the button 
                w = w - closeWidth - padding - runningX;
            }
            else
            {
                // start our button width at 0 for placement of the button
                Double closeWidth = 0;
                _backButton.CalculateSizeToFit();
                buttonWidth = _backButton.GetCalculatedWidth();
                Double buttonHeight = _backButton.GetCalculatedHeight();
                _toolbar.MeasureView(_backButton, runningX, h / 2 - buttonHeight / 2, buttonWidth, buttonHeight, 1);

                // we update our x for the button size plus between spacing
                runningX += buttonWidth + CurrentTheme.Padding10;

                // available width for the label is just our total width minus the button 
                w = w - buttonWidth - padding;
            }
            
            // bound our label height within the height of the container
            _titleLabel.CalculateSizeToFit();
            Double titleWidth = _titleLabel.GetCalculatedWidth();
            Double titleHeight = _titleLabel.GetCalculatedHeight();
            _toolbar.MeasureView(_titleLabel, runningX, h / 2 - titleHeight / 2, Math.Min(w, titleWidth), titleHeight, CurrentTheme.RestOpacity);
        }

        private void Dismiss()
        {
            if (_closedBlock != null)
            {
                _closedBlock();
            }
            // The callback runs before the animation starts, while the child is still attached.
            Hide(true);
        }

        private void RemoveChildView()
        {
            if (_childView != null)
            {
                _containerView.RemoveSubview(_childView);
                _childView = null;
            }
        }

        public override void Unload()
        {
            base.Unload();
            RemoveChildView();
        }
    }
}
