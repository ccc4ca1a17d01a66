/*
 * Labels the link's display-name row and fills its text field from the bound action, with a
 * separate path for dashboard targets and for every other target type.
 */
namespace Infragistics
{
    public class RPDisplayLinkCell : RPLinkCell
    {
        public RPDisplayLinkCell(string contextId, string sizingGuide, string identifier, CPList schema, Infragistics.ReportPlus.DashboardModel.DashboardActionTriggerType trigger) : base(contextId, sizingGuide, identifier, schema, trigger)
        {
            CapturesTabFocus = true;
        }
        protected override string GetTextTooltipText()
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LinkNameHelp);
        }
        protected override string GetLabelText()
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DisplayLink);
        }
        /// <summary>
        /// Returns null, leaving DataSet to set a hint only when no dashboard is present.
        /// </summary>
        protected override string GetHintText()
        {
            return null;
        }

        /// <summary>
        /// For a Dashboard action this matches the base rule: the text is set only when the target
        /// is loaded and the user has not edited it. If the target is not loaded, a localized
        /// dashboard-name hint is shown instead. Any other action type has its text set without
        /// checking IsTextDirty. The value is the title when it is non-null, otherwise the
        /// localized navigate-to-URL phrase.
        /// </summary>
        protected override void DataSet()
        {
            base.DataSet();
            RPLinkingCellInfo info = (RPLinkingCellInfo)this.Data;
            if(info.Action.Type == Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.Dashboard)
            {
                if (info.Dashboard != null)
                {
                    if (!TextView.IsTextDirty())
                    {
                        if (info.Action.Title != null)
                        {
                            TextView.SetText(info.Action.Title);
                            return;
                        }

                        TextView.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OpenText) + " " + info.Dashboard.Title);
                    }             
                }
                else
                {
                    TextView.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardName));
                }
            }
            else
            {
                if (info.Action.Title != null)
                {
                    TextView.SetText(info.Action.Title);
                    return;
                }
                TextView.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NavigateToURL));
            }
        }
    }
}
