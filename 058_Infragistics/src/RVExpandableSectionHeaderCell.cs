/*
 * Section header cell whose text switches between two labels as the section expands or collapses,
 * and which passes each change to a listener. The constructor sets it up as an always-expandable
 * chevron item in the accent color, starting with the expand label. It registers one expansion
 * listener that swaps the text and then calls the supplied block with the cell's Data and the
 * collapsed flag.
 */
namespace Infragistics
{
    public class RVExpandableSectionHeaderCell : CPGridViewItemExpandableCell
    {
        string _expandLabel;
        string _collapseLabel;
        protected ObjectBoolBlock _expansionChangeListener;

        public RVExpandableSectionHeaderCell(string contextId, string expandLabel, string collapseLabel, ObjectBoolBlock expansionChangeListener, string identifier) : base(contextId, CPTheme.ItemGuideStyleSmall, identifier)
        {
            _expandLabel = expandLabel;
            _collapseLabel = collapseLabel;
            _expansionChangeListener = expansionChangeListener;
            IsExpandable = true;
            UseChevronIconForTreeType = true;
            ExpansionType = CPGridViewItemExpandableType.Expand;
            ExpansionIndicator.DisableBackgroundHighlights = true;
            SetColor(CurrentTheme.AccentColorTextOnly);
            SetCornerRadius(0);

            TextLabel.SetFont((float)base.CurrentTheme.FontSizeSecondary, base.CurrentTheme.RegularFont);
            TextLabel.SetTextColor(base.CurrentTheme.AccentColorTextOnly.Native);
            TextLabel.SetText(_expandLabel);
            CustomLeftEdgePadding = CurrentTheme.Padding10;
            // A non-collapsed section shows the expand label and a collapsed one shows the
            // collapse label.
            AddExpansionChangedListener((o, collapsed) => { 
                if (!collapsed)
                {
                    TextLabel.SetText(_expandLabel);
                }
                else
                {
                    TextLabel.SetText(_collapseLabel);
                }
                // The block is called without a null check, so a listener must be supplied.
                _expansionChangeListener((((CPGridViewCellBase)o).Data), collapsed);
            });
        }

        /// <summary>
        /// Uses a tiny, mouse-only guide for the expansion indicator and the theme's tiny icon size
        /// for the indent area.
        /// </summary>
        public override string ExpansionIndicatorSizingGuide => CPTheme.ButtonGuideStyleTinyMouseOnly;

        protected override double IndentContentSize => CurrentTheme.TinyIconSize;
    }
}
