/*
 * A picker cell that, once its data is set, paints its container with the bound theme colour and
 * names itself for accessibility from that colour.
 */
namespace Infragistics
{
    public class CPUserColorPickerCell : CPPickerCellBase
    {
        #region Constructors (1) 

        public CPUserColorPickerCell(string contextId, string identifier) : base(contextId, identifier) { }

        #endregion Constructors

        #region Methods (1) 

        protected override void DataSet()
        {
            base.DataSet();

            // A direct cast: null Data skips the styling below, but data of any other type throws
            // here.
            var data = (CPThemeColor) this.Data;

            if (data != null)
            {
                base.Container.SetBackgroundColor(data.Native);
                this.SetAccessibilityName("color_", data.Color.ToString());
            }
        }

        #endregion Methods
    }

}
