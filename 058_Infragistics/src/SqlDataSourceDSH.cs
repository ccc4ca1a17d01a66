/*
 * Lays out the database section of the grid. Section 1 gets a header cell whose search box sends
 * typed text to the block supplied by the controller. The search box appears once the section
 * holds more than five rows and stays while a search is active; the header's height doubles to
 * make room for it.
 */
namespace Infragistics
{
    public class SqlDataSourceDSH : DataSourceBaseDSH
    {
        ObjectBlock _searchBlock;
        RPMetadataViewSectionHeaderCell _headerCell;
        public SqlDataSourceDSH(string contextId, ObjectBlock searchBlock) : base(contextId)
        {
            _searchBlock = searchBlock;
            SectionHeaderHeightListener = (r, s) =>
            {
                return HeightForSectionHeader(r, s);
            };
        }

        /// <summary>
        /// Staying true during a search keeps the box visible even when the filtered rows drop to
        /// five or fewer.
        /// </summary>
        bool CanFilter()
        {
            if( _headerCell != null && _headerCell.IsSearching() )
            {
                return true;
            }
            else
            {
                return Data != null && ResolveSectionData(1).Count > 5;
            }
        }

        /// <summary>
        /// Example: with LargeHitSize 44, section 1 with 6 rows gives 88, and 5 rows with no active
        /// search gives 44. Every other section gets 0.
        /// </summary>
        public double HeightForSectionHeader(int r, int s)
        {
            if( s == 1 )
            {
                if( CanFilter() )
                {
                    return CurrentTheme.LargeHitSize * 2;
                }
                return CurrentTheme.LargeHitSize;
            }
            return 0;
        }
        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            if( section == 1 )
            {
                // A single header cell is reused across refreshes, so its search state persists.
                if( _headerCell == null )
                {
                    _headerCell = new RPMetadataViewSectionHeaderCell(ContextId, "sectionHeader", _searchBlock);
                }
                _headerCell.Lock = true;
                _headerCell.EnableSearch = CanFilter();
                _headerCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                _headerCell.SetSectionText(HeaderTitle);
                _headerCell.LayoutCell();
                return _headerCell;
            }

            return null;
        }

        protected virtual string HeaderTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.SqlDatabase ); 
            }
        }
    }
}
