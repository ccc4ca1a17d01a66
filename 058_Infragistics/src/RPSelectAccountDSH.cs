/*
 * Supplies the account list's grid with its cells and section headers, building on the
 * single-field multi-column grid helper. Paths pass through unchanged in both directions. Section
 * 0 gets no header, and every other section's header is drawn in the theme's regular font.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPSelectAccountDSH : CPGridViewSingleFieldMultiColumnDataSourceHelper
    {
        protected DataSourceContext _context;
        [Weak]
        private CPObjectDelegate _notificationDelegate;

        public RPSelectAccountDSH(string contextId, CPGridViewColumnDefinition columnDefinition, DataSourceContext context, CPObjectDelegate notificationDelegate) : base(contextId, columnDefinition, 1)
        {
            this._notificationDelegate = notificationDelegate;
            _context = context;
        }

        /// <summary>
        /// Identity mapping: grid paths and data paths are the same, so nothing is shifted or
        /// filtered.
        /// </summary>
        public override CPCellPath NormalizePath(CPCellPath path)
        {
            return path;
        }

        public override CPCellPath DeNormalizePath(CPCellPath path)
        {
            return path;
        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            return base.GetCell(gridView,path);
        }

        /// <summary>
        /// Rows in section 0 appear without a header. Every later section (1, 2, …) shows one.
        /// </summary>
        public override bool DisplayHeaderForSection(CPGridView gridView, int section)
        {
            return section != 0;
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            CPGridViewItemSectionHeaderCell cell = (CPGridViewItemSectionHeaderCell)base.GetSectionHeaderCell(gridView, section);
            cell.Font = CurrentTheme.RegularFont;
            cell.Data = cell.Data;
            return cell;
        }
    }
}
