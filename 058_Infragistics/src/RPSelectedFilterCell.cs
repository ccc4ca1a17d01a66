/*
 * Grid cell that displays the value chosen for one action parameter, with a type icon on the left
 * and a fixed down-chevron on the right. SetValue picks the text and icon by the parameter's
 * source type. Fixed values show the raw text without an icon. Global filters show a filter icon
 * and the filter's title. Local fields show a data-type icon and the field's label from the
 * schema. ClearValue resets the cell to the select-value prompt.
 */
using Infragistics.Reveal.Sdk.Runtime.WPF;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPSelectedFilterCell : CPGridViewItemIconCell
	{
		PathIconView _arrowIcon;
		public RPSelectedFilterCell(string contextId, string sizingGuide) : base(contextId, sizingGuide, "filCell")
		{
			_arrowIcon = new PathIconView(ContextId);
			_arrowIcon.SetIcon(UIPathIcons.Icons().GetChevronDownIcon());
			_arrowIcon.IconColor = CurrentTheme.ForegroundColor.Native;
			ContentContainer.AddSubview(_arrowIcon);
		}

		public void ClearValue()
		{
			TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValue));
			SetIcon(null);
			LayoutCell();
		}

		public void SetValue(ActionParameter param, CPList schema, IDashboardDocument originDashboard)
		{
			if (param.Type == DashboardActionParameterSourceType.Fixed)
			{
				TextLabel.SetText(param.Value);
				SetIcon(null);
			}
			else if (param.Type == DashboardActionParameterSourceType.Global)
			{
				// A global parameter with a null value leaves the text and icon as they were; only
				// the layout is refreshed.
				if (param.Value != null)
				{
					// The filter id is the part before the first dot, so "f1.Value" gives "f1". If
					// no filter has that id, the parameter name is shown instead.
					string filterId = NativeStringUtility.Split(param.Value, ".")[0];
					GlobalFilter filter = DashboardDocumentUtils.GetGlobalFilter(originDashboard, filterId);
					if(filter != null)
					{
						TextLabel.SetText(filter.Title);
					}
					else
					{
						TextLabel.SetText(param.Name);
					}
					SetIcon(EMIcons.Icons().GetFilterIcon());
					IconView.IconColor = CurrentTheme.ForegroundColor.Native;
					SetIconOutline(true);
				}
			}
			else if(param.Type == DashboardActionParameterSourceType.Local)
			{
				DashboardDataType dataType = DashboardLinkingHelper.GetFieldTypeFromSchema(schema, param.Value);
				string displayName = DashboardLinkingHelper.GetFieldLabelFromSchema(schema, param.Value);
				if (dataType == DashboardDataType.Numeric)
				{
					SetIcon(EMIcons.Icons().GetNumericIcon(ContextId));
					IconView.IconColor = CurrentTheme.NumericTypeColor.Native;
				}
				else if(dataType == DashboardDataType.Text)
				{
					SetIcon(EMIcons.Icons().GetStringIcon(ContextId));
					IconView.IconColor = CurrentTheme.TextTypeColor.Native;
				}
				else
				{
					SetIcon(EMIcons.Icons().GetDateIcon(ContextId));
					IconView.IconColor = CurrentTheme.DateTypeColor.Native;
				}
				TextLabel.SetText(displayName);

				SetIconOutline(false);
			}

			LayoutCell();
		}

		public override bool HasRightContent
		{
			get
			{
				return true;
			}
		}

		protected override void LayoutRightContentArea (int index, double x, CPItemLayoutGuide guide)
		{
			base.LayoutRightContentArea(index, x, guide);
			
			// The arrow is placed after whatever the base lays out in the right area.
			LayoutIcon (_arrowIcon, 0, index, x, guide);
		}
	}
}
