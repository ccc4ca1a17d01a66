namespace Infragistics
{
    /// <summary>
    /// Provides a header cell for filter sections.
    /// </summary>
    public class RPEditorFilterSectionHeaderCell : CPGridViewItemExpandableCell
    {
        /// <summary>
        /// One add button per header, created in the constructor and placed second in the right
        /// content area.
        /// </summary>
        private CPIconLabelButton _addButtonn;

        /// <summary>
        /// Constructor for this cell.
        /// </summary>
        /// <param name="contextId">Mobile context.</param>
        /// <param name="identifier">Identifier for this cell.</param>
        public RPEditorFilterSectionHeaderCell(string contextId, string identifier) : base(contextId, CPTheme.ItemGuideStyleLarge, identifier)
        {
            _addButtonn = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleLarge, CPIconButtonStyle.Plain);
            _addButtonn.SetIcon(EMIcons.Icons().GetPlusIcon());
            AddSubview(_addButtonn);
        }

        /// <summary>
        /// Always reports two right-side items, the base item and the add button, regardless of
        /// what the base class counts.
        /// </summary>
        public override int NumberOfItemsInRightContentArea
        {
            get
            {
                return 2;
            }
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);
            LayoutButton(_addButtonn, 1, false, false, index, x, guide);
        }
    }
}
