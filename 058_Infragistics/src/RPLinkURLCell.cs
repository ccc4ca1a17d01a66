/*
 * Specializes the link-editing cell for URL actions by supplying URL-specific label, tooltip and
 * placeholder text. When the bound data holds a URL action with a non-null URL, it also fills the
 * text field with that URL.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RPLinkURLCell : RPLinkCell
	{
		public RPLinkURLCell (string contextId, string sizingGuide, string identifier, CPList schema, DashboardActionTriggerType trigger) : base (contextId, sizingGuide, identifier, schema, trigger)
		{
			
		}
		
		protected override string GetTextTooltipText ()
		{
			return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.URLHelp);
		}
		
		protected override string GetLabelText()
		{
			return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.URL);
		}
		
		protected override string GetHintText()
		{
			return "http://www.yoursite.com";
		}
		
		protected override void DataSet ()
		{
			base.DataSet();
			
			RPLinkingCellInfo info = (RPLinkingCellInfo)Data;
			
			if (info.Action.Type == DashboardActionTargetType.URL && info.Action.Url != null)
			{
				// The flag is true only while this programmatic SetText runs.
				_isSettingText = true;
				TextView.SetText(info.Action.Url);
				_isSettingText = false;
			}
		}
	}
}
