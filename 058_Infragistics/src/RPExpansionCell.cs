/*
 * Grid cell that, when indentation is on, adds a chevron button and a loading indicator beside it;
 * the button asks the delegate to change the row's expansion. SetIndentation is the per-row entry
 * point: it records level and expanded state, creates the button, indicator and timer once, and
 * relays out only when something changed. ToggleExpansionButton flips the expanded flag and
 * rotates the chevron with animation, then the timer shows the indicator after the theme's
 * animation duration. Clicks on the cell body report the text, path and drill-down flag to the
 * delegate.
 */
using Infragistics.ReportPlus.Resources;
using System;

namespace Infragistics
{
    /// <summary>
    /// A grid expansion cell that supports a label and an expansion button if the indentation
    /// setting is on.
    /// </summary>
    public class RPExpansionCell : CPGridViewItemIconCell
    {
        CPIconButton _expandButton;
        ProgressDisplayView _loadingIndicator;
        CPTimer _timer;
        int _indentLevel;
        bool _isLoading;
        bool _isExpanded;
        bool _canDrillDown;

        /// <summary>
        /// Receives cell clicks and expansion requests; when it is null, both are ignored.
        /// </summary>
        [Weak]
        public GridVisualizationCellDelegate Delegate;

        public RPExpansionCell(string contextId, string sizingGuideName, string id) : base(contextId, sizingGuideName, id)
        {
            base.SetCornerRadius(0);
            IgnoreDisabledOpacity = true;
            RestOpacity = 1;

        }

        protected override void HandleClick(double x, double y)
        {
            if (Delegate != null)
            {
                Delegate.CellClicked(TextLabel.GetText(), Path, _canDrillDown);
            }
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        /// <summary>
        /// Setting the property also shows and starts, or hides and stops, the indicator. Writing
        /// _isLoading directly, as ToggleExpansionButton does, defers that until the property is
        /// set again.
        /// </summary>
        public bool IsLoading {
            get { return _isLoading; }
            set {
                _isLoading = value;
                ToggleLoadingIndicator(_isLoading);
            }
        }

        public bool GetIsExpanded()
        {
            return _isExpanded;
        }

        public override bool HasIndentContent => Indent;

        public override int IndentLevel => _indentLevel;

        /// <summary>
        /// Each call first clears the loading state. hasChanges compares the incoming values with
        /// the stored ones, so it has to be computed before the fields are overwritten.
        /// </summary>
        public void SetIndentation(bool hasIndent, int level, bool isExpanded, bool canExpand, int iconColor)
        {
            IsLoading = false;
            var hasChanges = Indent != hasIndent || _indentLevel != level || _isExpanded != isExpanded;
            // Drill-down is allowed only for top-level rows (level 0) that can expand.
            _canDrillDown = canExpand && level==0;
            _indentLevel = level;
            _isExpanded = isExpanded;
            Indent = hasIndent;

            // A top-level row that cannot expand loses its indent entirely, and this always forces
            // a relayout.
            if (!canExpand && level == 0)
            {
                this.Indent = false;
                hasChanges = true;
            }

            // The button, indicator and timer are built once and reused as the cell is
            // reconfigured for other rows. An indented row that cannot expand keeps its button,
            // but hidden.
            if (this.Indent)
            {
                if(_expandButton == null)
                {
                    _expandButton = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Fill);
                    _expandButton.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
                    _expandButton.AddClickHandler((x, y) => ExpandButtonClicked());
                    AddSubview(_expandButton);
                }

                if(_loadingIndicator == null)
                {
                    _loadingIndicator = new ProgressDisplayView(ContextId, true, "");
                    _loadingIndicator.IsHidden = true;
                    _timer = new CPTimer(ContextId);
                    AddSubview(_loadingIndicator);
                }

                _expandButton.SetColor(NativeColorUtility.ConvertIntToNativeColor(iconColor));
                _expandButton.IsHidden = !canExpand;
                // Without animation the chevron snaps to 90 degrees when expanded and 0 when
                // collapsed.
                RotateExpansionButton(false);
            }
            else if(_expandButton != null)
            {
                _expandButton.IsHidden = true;
            }

            if (hasChanges)
            {
                LayoutCell();

                if(_expandButton != null)
                {
                    _expandButton.Update();
                }
            }
        }

        void ToggleLoadingIndicator(bool isShowing)
        {
            if(_loadingIndicator != null)
            {
                _loadingIndicator.IsHidden = !isShowing;
                if (isShowing)
                {
                    _loadingIndicator.Start();
                }
                else
                {
                    _loadingIndicator.Stop();
                }
            }
        }


        /// <summary>
        /// Requests the opposite of the current state but does not change it; the stored flag flips
        /// only when ToggleExpansionButton is called.
        /// </summary>
        void ExpandButtonClicked()
        {
            if (Delegate != null)
            {
                Delegate.RowExpansionChanged(!_isExpanded, Path.ColumnIndex, Path.RowIndex);
            }
        }

        public void ToggleExpansionButton()
        {
            _isLoading = true;
            _isExpanded = !_isExpanded;
            RotateExpansionButton(true);
        }

        /// <summary>
        /// Needs _expandButton to exist; with animate it also needs _timer, which is created
        /// together with the loading indicator.
        /// </summary>
        void RotateExpansionButton(bool animate)
        {
            if (_isExpanded)
            {
                _expandButton.SetIconRotation(90, animate);
            }
            else
            {
                _expandButton.SetIconRotation(0, animate);
            }

            if (animate)
            {
                // Once the rotation has had time to finish, reassigning IsLoading through the
                // property applies the stored flag to the indicator, so the spinner appears after
                // the chevron turns.
                _timer.StartAndFireOnce(CurrentTheme.AnimationDuration, () => {
                    IsLoading = _isLoading;
                    _timer.Stop();
                });
            }
        }

        /// <summary>
        /// Stops any pending timer so its callback cannot run after the cell is cleaned up.
        /// </summary>
        protected override void Cleanup()
        {
            base.Cleanup();
            _timer?.Stop();
        }

        protected override void LayoutIndentContentArea(double x, CPItemLayoutGuide guide)
        {
            base.LayoutIndentContentArea(x, guide);

            // The button sits at x and the loading indicator immediately to its right, offset by
            // one button width.
            LayoutButton(_expandButton, true, true, x, guide);
            LayoutIcon(_loadingIndicator, 0, 0, x + guide.ButtonGuide.Size, guide);
        }

        public bool CanDrillDown => _canDrillDown;
    }
}
