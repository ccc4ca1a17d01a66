using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// This is the item for the target of a link.
    /// </summary>
    public class RPLinkTargetCell : RPLinkDropDownCell
    {
		/// <param name="contextId">The context ID.</param>
		/// <param name="identifier">The identifier.</param>
		public RPLinkTargetCell(string contextId, string identifier) : base(contextId, identifier)
        {
        }
		/// <summary>
		/// Called after the data has been set.
		/// </summary>
        protected override void DataSet()
        {
            base.DataSet();
			// Data must be an RPLinkingCellInfo; any other type throws InvalidCastException before
			// the label, button text or drop-down are set.
			RPLinkingCellInfo info = (RPLinkingCellInfo)this.Data;
            TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Target));

            string val = info.DisplayNameLocalizationKey;
            SetButtonText(NativeEMLocalizeUtil.Localize(val));
            ShowDropDown();
        }
    }
}
