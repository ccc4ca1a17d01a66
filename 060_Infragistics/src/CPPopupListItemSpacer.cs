/*
 * A popup-list item that only takes up vertical space between other entries, optionally drawn as a
 * separator. Its height is chosen in CalculateSizeToFit from a custom size, the theme's border
 * width or the theme's padding. CreateNewCell returns a separator cell only when the item was
 * built with hasSeparator set to true, and null otherwise.
 */
namespace Infragistics
{
    public class CPPopupListItemSpacer : CPPopupListItemBase
    {
        private bool _hasSeparator = false;

        public CPPopupListItemSpacer(string contextId) : this(contextId, false)
        {
        }

        public CPPopupListItemSpacer(string contextId, bool hasSeparator) : base(contextId, null, null)
        {
            _hasSeparator = hasSeparator;
        }

        public bool SepOnly { get; set; }
        public bool SpacerIsBackgroundColored { get; set; }
        public double CustomSpacerSize { get; set; }

        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            // A positive CustomSpacerSize takes precedence over SepOnly, and zero or a negative
            // value falls through. For example, a size of 4 gives a height of 4 even when SepOnly
            // is true.
            if(CustomSpacerSize > 0)
            {
                CalculatedHeight = CustomSpacerSize;
            }
            else if (SepOnly)
            {
                CalculatedHeight = this.CurrentTheme.BorderWidth1;
            }
            else
            {
                CalculatedHeight = this.CurrentTheme.Padding10;
            }
        }
        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            // The identifier argument is ignored, and the new cell is keyed by CellIdentifier,
            // "spacer".
            if  (_hasSeparator)
            {
                return new CPPopupSeparatorViewCell(ContextId, CellIdentifier);
            }
            else
            {
                return null;
            }
        }
        public override string CellIdentifier
        {
            get { return "spacer"; }
        }
    }
}
