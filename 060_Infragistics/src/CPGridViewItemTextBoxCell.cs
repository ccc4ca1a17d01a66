/*
 * A dialog text box cell that can show a placeholder button in place of the text when the value is
 * empty. When SupportsEmptyValueButton is on and the box has no text, no text focus and no edit
 * mode, the button is shown. While it is shown, the text box opacity drops to 0 and the hover
 * background is turned off. A click on the button goes to the cell's HandleClick. Visibility is
 * re-evaluated when the flag changes and each time EnsureTextViewStyles runs. The cell also offers
 * a tooltip with the full text when the text view reports its text as clipped.
 */
using System;

namespace Infragistics
{
    public class CPGridViewItemTextBoxCell : CPDialogTextBox
    {
        #region Members

        private CPIconLabelButton _emptyValueButton;
        /// <summary>
        /// Defaults to false, so the placeholder button stays hidden until a caller enables it.
        /// </summary>
        private bool _supportsEmptyValueButton;

        #endregion

        #region Constructor

        public CPGridViewItemTextBoxCell(string contextId, string sizingGuide, string identifier) : this(contextId, false, sizingGuide, identifier)
        {
            
        }

        public CPGridViewItemTextBoxCell(string contextId, bool multiLine, string sizingGuide, string identifier) : base(contextId, multiLine, sizingGuide, identifier)
        {
            _emptyValueButton = new CPIconLabelButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Standard);
            _emptyValueButton.IsHidden = true;
            _emptyValueButton.RestOpacity = 0;
            // Sends clicks on the placeholder to the cell's own click handling, so tapping it
            // behaves like clicking the cell.
            _emptyValueButton.AddClickHandler((x, y) => { HandleClick(x, y); });
            ContentContainer.AddSubview(_emptyValueButton);
            UIUtility.SetAccessibilityName(_emptyValueButton, "emptyValueButton");
        }

        #endregion

        #region Public

        /// <summary>
        /// The checks run in order and any failing one returns false. For example, with the flag on
        /// and empty text but the field focused, the result is false, so the real text box shows
        /// while the user types.
        /// </summary>
        protected bool ShouldDisplayEmptyValueButton
        {
            get
            {
                if (!_supportsEmptyValueButton)
                {
                    return false;
                }

                if (HasText)
                {
                    return false;
                }

                if (_textHasFocus)
                {
                    return false;
                }

                if (IsInEditMode)
                {
                    return false;
                }

                return true;
            }
        }

        public bool SupportsEmptyValueButton
        {
            get
            {
                return this._supportsEmptyValueButton;
            }
            set
            {
                this._supportsEmptyValueButton = value;
                // Applies the new visibility at once and triggers a size change, so layout
                // accounts for the button appearing or disappearing.
                this._emptyValueButton.IsHidden = !ShouldDisplayEmptyValueButton;
                TriggerSizeChanged();
            }
        }

        public string EmptyValueButtonText
        {
            get
            {
                return this._emptyValueButton.GetText();
            }
            set
            {
                this._emptyValueButton.SetText(value);
            }
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Makes the text box fully transparent while the placeholder button stands in for it.
        /// </summary>
        protected override double TextBoxOpacity
        {
            get
            {
                if (ShouldDisplayEmptyValueButton)
                {
                    return 0;
                }

                return base.TextBoxOpacity;
            }
        }

        protected override bool SupportsHoverBackgroundResolved
        {
            get
            {
                // Hover background is turned off while the placeholder is showing.
                return ShouldDisplayEmptyValueButton ? false : base.SupportsHoverBackgroundResolved;
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            base.LayoutCenterContentArea(x, w, h, guide);

            if (_emptyValueButton != null)
            {
                if (!_emptyValueButton.IsHidden)
                {
                    _emptyValueButton.CalculateSizeToFit();
                    var ht = _emptyValueButton.GetCalculatedHeight();
                    // xPos is always 0, so the button starts at the left edge, and its width is
                    // capped at CurrentWidth. For example, a CurrentWidth of 120 and a calculated
                    // width of 150 give 120. The opacity passed is base.TextBoxOpacity rather than
                    // the overridden value, which is 0 while the button shows.
                    var xPos = 0 + 0;
                    var width = Math.Min(CurrentWidth - xPos, _emptyValueButton.GetCalculatedWidth());
                    this.ContentContainer.MeasureView(_emptyValueButton, xPos, h / 2 - ht / 2, width, ht, base.TextBoxOpacity);
                }
            }
        }

        protected override void EnsureTextViewStyles(bool hasFocus)
        {
            base.EnsureTextViewStyles(hasFocus);

            if (_emptyValueButton != null)
            {
                // Re-evaluates visibility whenever text styles are refreshed with a new focus
                // state.
                _emptyValueButton.IsHidden = !ShouldDisplayEmptyValueButton;
            }
        }

        protected override void OnEnteredEditMode()
        {
            // EnsureStates runs before the base handler here and after it in OnExitedEditMode.
            EnsureStates();

            base.OnEnteredEditMode();
        }

        protected override void OnExitedEditMode()
        {
            base.OnExitedEditMode();
            
            EnsureStates();
        }

        protected override bool SupportsTooltips
        {
            get
            {
                if (base.SupportsTooltips)
                {
                    return true;
                }

                // Tooltips are also enabled when the text view reports its text as clipped, even
                // if the base does not support them.
                return this.TextView.IsTextClipped;
            }
        }

        protected override CPViewBase ResolveTooltipContent()
        {
            // Base tooltip content takes precedence. Otherwise, clipped text gets a label tooltip
            // showing the full GetText value, and anything else gets null.
            var baseResult = base.ResolveTooltipContent();
            if (baseResult != null)
            {
                return baseResult;
            }

            if (this.TextView.IsTextClipped)
            {
                return new CPLabelTooltip(ContextId, GetText(), null, TooltipColorResolved);
            }

            return null;
        }
        #endregion
    }
}
