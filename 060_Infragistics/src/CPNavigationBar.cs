/*
 * Lays out a navigation bar with an optional back button on the left, two button panels, a centred
 * title that can be text or a custom view, and a thin divider along the bottom. NotifyOfChange
 * replaces the title and both panels' buttons for a new screen, while ShowBackButton and
 * HideBackButton toggle the back button. These go through LayoutViews, which only lays out once
 * the bar has a positive size. SizeChanged gives the back button its natural width, splits the
 * remaining width between the panels when their buttons don't fit, and centres the title in what
 * is left.
 */
using System;

using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    public class CPNavigationBar : CPView
    {
        private CPNavBarButtonPanel _left;
        private CPNavBarButtonPanel _right;
        private CPLabel _titleLabel;

        private CPIconLabelButton _backButton;

        private ExecutionBlock _backButtonHandler;

        private Color _barColor;
        private Color _tintColor;

        CPViewBase _titleView;

        /// <summary>
        /// _hidesBackButton holds the latest request from NotifyOfChange, while _backButtonHidden
        /// is the shown state that layout reads.
        /// </summary>
        private bool _hidesBackButton;
        private bool _backButtonHidden;

        private CPViewBase _divider;

        private CPThemeColorSet _interactionColorSet;
        /// <summary>
        /// Creates all subviews. The title, back button and panels must exist before the colour
        /// properties and the AccessibilityName setter run, since those touch them.
        /// </summary>
        public override void Setup()
        {
            base.Setup();

            IsFocusable = true;

            _left = new CPNavBarButtonPanel(ContextId);
            AddSubview(_left);

            _right = new CPNavBarButtonPanel(ContextId);
            AddSubview(_right);

            _titleLabel = new CPLabel(ContextId);
            _titleLabel.ClipToBounds = true;
            _titleLabel.SetTextAlignment(TextAlignment.Center);

            _titleLabel.SetFont(CurrentTheme.FontSizeH2, CurrentTheme.MediumFont);

            AddSubview(_titleLabel);

            _backButtonHidden = true;

            // The click goes through BackButtonClicked, so a handler set later with
            // AddBackButtonHandler is picked up.
            _backButton = CurrentTheme.CreateNavBarButton(null, UIPathIcons.Icons().GetBackArrowIcon(), delegate(double x, double y )
            {
                BackButtonClicked();

            });

            _backButton.IsHidden = true;

            UIUtility.SetAccessibilityName(_backButton, "backButton");

            AddSubview(_backButton);

            BarTintColor = CurrentTheme.MainBackgroundColor.Native;
            TintColor = CurrentTheme.ForegroundColor.Native;

            _divider = new CPViewBase(ContextId);
            _divider.SetBackgroundColor(CurrentTheme.DividerColor.Native);

            AddSubview(_divider);
        }

        public override void FocusManagerRegistered(string sectionId)
        {
            // A bar that has been made unfocusable is kept out of the focus manager section.
            if (IsFocusable == true)
            {
                base.FocusManagerRegistered(sectionId);
            }
        }
        
        public Color BarTintColor
        {
            get
            {
                return _barColor;
            }
            set
            {
                _barColor = value;
                SetBackgroundColor(_barColor);
            }
        }

        public Color TintColor
        {
            get
            {
                return _tintColor;
            }
            set
            {
                _tintColor = value;

                _titleLabel.SetTextColor(_tintColor);
                _backButton.SetColor(_tintColor);
            }
        }

        public CPNavigationBar(string contextId) : base(contextId)
        {

        }

        public void StyleNavigationBar(CPThemeColorSet colorSet, CPThemeColorSet interactionColorSet)
        {
            // The interaction set is stored because buttons added later in NotifyOfChange are
            // coloured with it.
            _interactionColorSet = interactionColorSet;

            BarTintColor = colorSet.Native;
            TintColor = colorSet.Foreground.Native;

            _left.SetTintColor(_interactionColorSet);
            _right.SetTintColor(_interactionColorSet);
        }

        public void NotifyOfChange(string title, Boolean hideBackButton, CPViewBase titleView, CPList leftItems, CPList rightItems)
        {
            _hidesBackButton = hideBackButton;

            // Only hides the back button. Showing it again is left to ShowBackButton, which reads
            // the stored request.
            if (hideBackButton && !_backButtonHidden)
            {
                _backButtonHidden = hideBackButton;

                _backButton.IsHidden = hideBackButton;
            }

            // Any previous custom title view is removed before the new one, if given, is added.
            if (_titleView != null)
            {
                RemoveSubview(_titleView);

                _titleView = null;
            }

            if (titleView != null)
            {
                _titleView = titleView;

                _titleView.ClipToBounds = true;

                AddSubview(_titleView);
            }

            SetTitle(title);

            _left.ClearButtons();
            _right.ClearButtons();

            Boolean tb = false;

            if (leftItems != null)
            {
                for (int i = 0; i < leftItems.Count; i++)
                {
                    CPInteractionView button = (CPInteractionView)leftItems[i];

                    // Buttons without an accessibility name get one built from the panel's name
                    // and their index in the list.
                    if (button.AccessibilityName == null || button.AccessibilityName == "")
                    {
                        UIUtility.SetAccessibilityName(button, _left.AccessibilityName + "button_" + NativeStringUtility.ConvertNumberToString((double)i));
                    }

                    _left.AddButton(button, false, _interactionColorSet);
                }

                tb = true;
            }

            if (rightItems != null)
            {
                // Right items are added in reverse order, yet each is named by its index in the
                // original list.
                for (int i = rightItems.Count - 1; i >= 0; i--)
                {
                    CPInteractionView button = (CPInteractionView)rightItems[i];

                    if (button.AccessibilityName == null || button.AccessibilityName == "")
                    {
                        UIUtility.SetAccessibilityName(button, _right.AccessibilityName + "button_" + NativeStringUtility.ConvertNumberToString((double)i));
                    }

                    _right.AddButton(button, true, _interactionColorSet);
                }

                tb = true;
            }

            // The bar is laid out again only when either list was given. A change to the title or
            // title view alone waits for the next size change.
            if (tb == true)
            {
                LayoutViews();
            }
        }

        private void SetTitle(string title)
        {
            if (title != null)
            {
                _titleLabel.SetText(title);
            }
            else
            {
                _titleLabel.SetText("");
            }
        }

        public void AddBackButtonHandler(ExecutionBlock handler)
        {
            _backButtonHandler = handler;
        }

        private void BackButtonClicked()
        {
            if (_backButtonHandler != null)
            {
                _backButtonHandler();
            }
        }

        public void ShowBackButton(string title)
        {
            if (_hidesBackButton == true)
            {
                _backButton.IsHidden = true;
            }
            else
            {
                _backButton.IsHidden = false;
            }

            _backButtonHidden = _hidesBackButton;

            if (title == null || title.Length == 0)
            {
                // An empty or null title gives the back button the label Back.
                _backButton.SetText("Back");
            }
            else
            {
                _backButton.SetText(title);
            }

            LayoutViews();
        }

        private void LayoutViews()
        {
            // Layout runs only once the bar has a real size, so earlier calls just record state
            // for the first size change.
            if (CurrentWidth > 0 && CurrentHeight > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
                LayoutChildren();
            }
        }

        public void HideBackButton()
        {
            if (!_backButtonHidden)
            {
                _backButton.IsHidden = true;
                _backButtonHidden = true;

                LayoutViews();
            }
        }

        public void RefreshButtons()
        {
            TriggerSizeChanged();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double sepH = NativeUIUtility.Utility().Densify(1);

            MeasureView(_divider, 0, h - sepH, w, sepH);

            // With paddingX at zero the whole width is available, and the right panel is anchored
            // at the right edge.
            double paddingX = 0;
            double maxWidth = w - paddingX * 2;
            double leftPlacement = paddingX;
            double rightPlacement = w - paddingX;

            // A visible back button takes its natural width from the left before the panels are
            // placed.
            if (_backButtonHidden == false)
            {
                _backButton.CalculateSizeToFit();

                double backButtonWidth = _backButton.GetCalculatedWidth();
                double backButtonHeight = _backButton.GetCalculatedHeight();

                MeasureView(_backButton, leftPlacement, h / 2 - backButtonHeight / 2, backButtonWidth, backButtonHeight);

                maxWidth -= backButtonWidth;
                leftPlacement += backButtonWidth;
            }

            double leftWidthUsed = _left.SizeButtons(h);
            double rightWidthUsed = _right.SizeButtons(h);

            // When the panels' natural widths exceed the room, a lone panel takes all of it.
            // Otherwise a panel wider than half gets what the other leaves, and when neither or
            // both exceed half each gets half. For maxWidth 300 with left 200 and right 80, the
            // left panel gets 220 and the right 80.
            if (leftWidthUsed + rightWidthUsed > maxWidth)
            {
                if (leftWidthUsed == 0)
                {
                    MeasurePanel(_right, rightPlacement, maxWidth, h, true);
                }
                else if (rightWidthUsed == 0)
                {
                    MeasurePanel(_left, leftPlacement, maxWidth, h, false);
                }
                else
                {
                    double halfWidth = maxWidth / 2;

                    if (leftWidthUsed > halfWidth && rightWidthUsed < halfWidth)
                    {
                        double adjustedLeftWidth = maxWidth - rightWidthUsed;

                        MeasurePanel(_left, leftPlacement, adjustedLeftWidth, h, false);
                        MeasurePanel(_right, rightPlacement, rightWidthUsed, h, true);
                    }
                    else if (rightWidthUsed > halfWidth && leftWidthUsed < halfWidth)
                    {
                        double adjustedRightWidth = maxWidth - leftWidthUsed;

                        MeasurePanel(_right, rightPlacement, adjustedRightWidth, h, true);

                        MeasurePanel(_left, leftPlacement, leftWidthUsed, h, false);
                    }
                    else
                    {
                        MeasurePanel(_right, rightPlacement, halfWidth, h, true);

                        MeasurePanel(_left, leftPlacement, halfWidth, h, false);
                    }
                }
            }
            else
            {
                // When everything fits, each panel gets exactly its natural width.
                if (leftWidthUsed > 0)
                {
                    MeasurePanel(_left, leftPlacement, leftWidthUsed, h, false);
                }

                if (rightWidthUsed > 0)
                {
                    MeasurePanel(_right, rightPlacement, rightWidthUsed, h, true);
                }
            }

            // The title space is the room left after the natural panel widths, clamped at zero,
            // and it begins right after the left panel's natural width.
            maxWidth -= leftWidthUsed + rightWidthUsed;


            if (maxWidth < 0)
            {
                maxWidth = 0;
            }

            leftPlacement += leftWidthUsed;

            if (_titleView != null)
            {
                _titleLabel.IsHidden = true;
                _titleView.CalculateSizeToFit();

                double calcW = _titleView.GetCalculatedWidth();
                double calcH = _titleView.GetCalculatedHeight();

                //if we don't have a preferred size, fall back to 70% of the available height as an appropriate size.
                if (calcW == 0 || calcH == 0)
                {
                    // For a bar 44 high this gives a 30 by 30 area after truncation.
                    calcW = calcH = (int)(h * .70);
                }

                // The title is centred in the leftover space. With w 400, a 60-wide back button
                // and panels of 100 and 80, the space is 160 wide starting at 160, so a 100-wide
                // title sits at 190.
                calcW = Math.Min(maxWidth, calcW);

                MeasureView(_titleView, leftPlacement + ((maxWidth / 2) - calcW / 2), h / 2 - calcH / 2, calcW, calcH, 1);
            }
            else
            {
                _titleLabel.IsHidden = false;

                _titleLabel.CalculateSizeToFit();

                double labelWidth = _titleLabel.GetCalculatedWidth();
                double labelHeight = _titleLabel.GetCalculatedHeight();

                labelWidth = Math.Min(maxWidth, labelWidth);

                MeasureView(_titleLabel, leftPlacement + (maxWidth / 2) - (labelWidth / 2), h / 2 - labelHeight / 2, labelWidth, labelHeight, CurrentTheme.RestOpacity);
            }
        }

        private void MeasurePanel(CPNavBarButtonPanel panel, double left, double w, double h, Boolean rightAligned)
        {
            panel.RestrictButtons(w, h);

            // Right-aligned panels are passed their right edge, so their left position is that
            // edge minus the width.
            MeasureView(panel, (rightAligned == true) ? left - w : left, 0, w, h);
        }

        public override string AccessibilityName
        {
            get
            {
                return base.AccessibilityName;
            }
            set
            {
                // Setting the name renames the back button and both panels from the value, using a
                // fixed prefix and a suffix for each.
                UIUtility.SetAccessibilityName(_backButton, "button_", value, "_back");
                UIUtility.SetAccessibilityName(_left, "button_", value, "_left");
                UIUtility.SetAccessibilityName(_right, "button_", value, "_right");
            }
        }
    }
}
