/*
 * Color picker popup built on CPPickerBaseView: its grid shows the theme's UserColorSets in five
 * columns, one CPUserColorPickerCell per entry, with the IntBlock callback and starting
 * selectedIndex handed to the base class.
 */
namespace Infragistics
{
    public class CPUserColorPickerView : CPPickerBaseView
    {
        public CPUserColorPickerView(string contextId, IntBlock callback, int selectedIndex) : base(contextId, callback, selectedIndex)
        {
        }

        /// <summary>
        /// Shows the picker below relview and returns the string ShowContentPopup gives back.
        /// </summary>
        public static string Show(CPViewBase relview, CPViewBase captureView, IntBlock callback, int selectedIndex)
        {
            CPUserColorPickerView content = new CPUserColorPickerView(relview.ContextId, callback, selectedIndex);
            return CPPopupManager.ShowContentPopup(relview, captureView, content, -1, -1, CPPopupPosition.Below, null, null);
        }

        protected override CPPickerCellBase CreateCell(string i)
        {
            return new CPUserColorPickerCell(ContextId, i);
        }

        protected override CPList ResolveData()
        {
            return CurrentTheme.UserColorSets;
        }

        protected override int NumberOfColumns
        {
            get
            {
                return 5;
            }
        }
    }
}
