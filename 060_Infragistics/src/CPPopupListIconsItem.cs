/*
 * A popup-list item that carries a list of icons and a vertical-alignment code, and creates a
 * CPPopupListIconsItemCell to show them. It sizes itself as a row of square slots: the height is
 * Densify(30), and the width is that height times the number of icons.
 */
namespace Infragistics
{
    public class CPPopupListIconsItem : CPPopupListItemBase
    {
        CPList _icons;
        int _vAlignment;

        public CPPopupListIconsItem(string contextId, CPList icons, int verticalAlignment) : base(contextId, null, null)
        {
            _vAlignment = verticalAlignment;
            _icons = icons;
        }

        public int VerticalAlignment
        {
            get
            {
                return _vAlignment;
            }
        }

        public CPList Icons
        {
            get
            {
                return _icons;
            }
        }

        public override string CellIdentifier
        {
            get
            {
                return "icons";
            }
        }

        /// <summary>
        /// Codes for the verticalAlignment argument. The constructor stores any int as given
        /// without checking it against these.
        /// </summary>
        public static int IconAlignMiddle = 0;
        public static int IconAlignTop = 1;
        public static int IconAlignBottom = 2;

        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            CalculatedHeight = NativeUIUtility.Utility().Densify(30);
            // Example: three icons give a width of 3 × Densify(30). An empty list gives 0.
            CalculatedWidth = CalculatedHeight * _icons.Count;
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            return new CPPopupListIconsItemCell(ContextId, identifier);
        }
    }
}
