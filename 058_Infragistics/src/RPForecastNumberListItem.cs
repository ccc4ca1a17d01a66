/*
 * A popup list entry that shows a number as centered text and carries it as a wrapped int value
 * with single selection. After the base sizing, its width is set to the measuring label's
 * calculated width.
 */
using System;
using TorraRix;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.EMSecurity;
using Infragistics.ReportPlus.Shared;
namespace Infragistics
{
	public class RPForecastNumberListItem : CPPopupListItem
	{
		public RPForecastNumberListItem(string contextId, int number, bool selected, CancellableObjectBlock actionItem) : base(contextId, null, CPViewAlignment.Leading, number.ToString(), selected, CPPopupListItemSelectionMode.Single, NativeDataLayerUtility.WrapInt(number), actionItem)
		{
			this.TextAlignment = System.Windows.TextAlignment.Center;
		}

		public override void CalculateSizeToFit(CPLabel measureLabel)
		{
			base.CalculateSizeToFit(measureLabel);
			this.CalculatedWidth = measureLabel.GetCalculatedWidth();
		}
	}
}
