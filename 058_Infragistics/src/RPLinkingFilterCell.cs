/*
 * Shows one filter of the target dashboard as a row whose right-hand drop-down button says how
 * that filter is connected in the row's action. DataSet scans the action's parameters for the
 * first one whose namespace equals the filter id, then sets the button text and icon by source
 * type. A state parameter shows a global filter title, a static one shows its raw value, and a
 * field parameter on a click trigger shows a schema field label with a type icon. If no parameter
 * sets it, the button shows a localized connect prompt in transparent style. A click hands the
 * filter and whether it is connected to the row's CellAction.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RPLinkingFilterCell : CPGridViewItemDropDownCell
	{
		private DashboardActionParameterSourceType _type;
		private CPList _schema;
		private DashboardActionTriggerType _trigger;
		/// <summary>
		/// True once DataSet finds a parameter that connects this filter; passed to CellAction on
		/// click.
		/// </summary>
		private bool _isSet;

		public RPLinkingFilterCell(string contextId, string sizingGuide, string id, CPList schema, DashboardActionTriggerType trigger) : base(contextId, sizingGuide, id)
		{
			CapturesTabFocus = true;

			_schema = schema;
			_trigger = trigger;

			this.SetIcon(EMIcons.Icons().GetFilterOutlineIcon());

			RightButtonHitArea = CPGridViewCellItemHitArea.DropDownButton;
			((CPIconButton)RightButton).SetDropDownIcon(UIPathIcons.Icons().GetChevronRightIcon());

			this.SetCornerRadius(0);
		}

		protected override void DataSet()
		{
			base.DataSet();

			// Reset before scanning because a reused cell keeps state from its earlier data.
			_isSet = false;

			RPLinkingCellInfo info = (RPLinkingCellInfo)Data;

			for (int i = 0; i < info.Action.Parameters.Count; i++)
			{
				ActionParameter param = info.Action.Parameters[i];

				if (param.Type == DashboardActionParameterSourceType.State)
				{
					if (param.Namespace == info.Filter.Id)
					{
						if (param.Value != null)
						{
							// Only the text before the first dot names the global filter, so a
							// value "A.B" looks up "A"; if none is found the raw value is shown.
							string lookup = (NativeStringUtility.Split(param.Value, "."))[0];

							GlobalFilter gf = DashboardDocumentUtils.GetGlobalFilter(info.OriginDashboard, lookup);

							if ((object)gf != null)
							{
								SetButtonText(gf.Title);
							}
							else
							{
								SetButtonText(param.Value);
							}

							_type = param.Type;

							_isSet = true;

							SetButtonIcon(EMIcons.Icons().GetFilterOutlineIcon());
						}

						// The loop stops at the matching state parameter even when its value is
						// null, which leaves the cell unset.
						break;
					}
				}
				else if (param.Type == DashboardActionParameterSourceType.Static)
				{
					if (param.Namespace.Equals(info.Filter.Id))
					{
						_type = param.Type;

						_isSet = true;

						SetButtonText(param.Value);

						SetButtonIcon(null);

						break;
					}
				}
				else if (param.Type == DashboardActionParameterSourceType.Field)
				{
					if (param.Namespace.Equals(info.Filter.Id))
					{
						if (param.Value != null)
						{
							// Field parameters count as connected only for click triggers; for
							// other triggers the loop still stops here, so the connect prompt is
							// shown.
							if (_trigger == DashboardActionTriggerType.Click)
							{
								_type = param.Type;

								_isSet = true;

								DashboardDataType type = DashboardLinkingHelper.GetFieldTypeFromSchema(_schema, param.Value);

								string label = DashboardLinkingHelper.GetFieldLabelFromSchema(_schema, param.Value);

								SetButtonText(label);

								if (type == DashboardDataType.Number)
								{
									SetButtonIcon(EMIcons.Icons().GetNumericIcon(ContextId));
								}
								else if (type == DashboardDataType.String)
								{
									SetButtonIcon(EMIcons.Icons().GetStringIcon(ContextId));
								}
								else
								{
									// Any field type other than number or string gets the date
									// icon.
									SetButtonIcon(EMIcons.Icons().GetDateIcon(ContextId));
								}
							}

							break;
						}
					}
				}
			}

			// Unset rows hide the drop-down chevron and use the transparent style; connected rows
			// show it solid.
			if (!_isSet)
			{
				SetButtonText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Connect));
				((CPIconButton)RightButton).HideDropDownButton();
				((CPIconButton)RightButton).ChangeButtonStyle(CPIconButtonStyle.Transparent);
			}
			else
			{
				((CPIconButton)RightButton).ShowDropDownButton();
				((CPIconButton)RightButton).ChangeButtonStyle(CPIconButtonStyle.Solid);
			}
			TextLabel.SetText(info.Filter.Title);
		}

		protected override void HandleClick(double x, double y)
		{
			base.HandleClick(x, y);

			RPLinkingCellInfo info = (RPLinkingCellInfo)Data;

			info.CellAction.Invoke(info.Filter, _isSet);
		}
	}
}
