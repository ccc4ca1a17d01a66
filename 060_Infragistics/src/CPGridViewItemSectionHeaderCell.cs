/*
 * A section header cell that cannot be focused and is disabled on construction. It uses the
 * theme's main background color and bold font, and it reports whether it can be recycled from a
 * constructor flag.
 */
namespace Infragistics
{
    public class CPGridViewItemSectionHeaderCell : CPGridViewItemCell
    {
        #region Members

        private bool _canBeRecycled;

        #endregion

        #region Constructor

        /// <summary>
        /// The three-argument form always marks the header as recyclable.
        /// </summary>
        public CPGridViewItemSectionHeaderCell(string contextId, string sizingGuide, string identifier) : this(contextId, sizingGuide, identifier, true)
        {
            
        }


        public CPGridViewItemSectionHeaderCell(string contextId, string sizingGuide, string identifier, bool canBeRecycled) : base(contextId, sizingGuide, identifier)
        {
            IsFocusable = false;
            _canBeRecycled = canBeRecycled;
            // Set before Disable() is called in the next step.
            IgnoreDisabledOpacity = true;
            Disable();
            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            Font = CurrentTheme.BoldFont;
        }

        #endregion

        #region Overrides

        public override bool CanBeRecycled()
        {
            return this._canBeRecycled;
        }

        /// <summary>
        /// Always false, matching IsFocusable being cleared in the constructor.
        /// </summary>
        public override bool CapturesFocus()
        {
            return false;
        }

        #endregion
    }
}
