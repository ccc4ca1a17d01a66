/*
 * Renders one column spec from a post-calculation section as a field cell. A spec in a values
 * section that has no identifier becomes a disabled placeholder showing a localized
 * add-aggregation hint. Any other spec shows its field, gets an overflow button only in values
 * sections, and gets a subtext for its calculated state or its aggregation.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;

namespace Infragistics
{
    public class RPCalcFieldEditorPostFieldCell : RPEditorFieldCellBase
    {
        /// <summary>
        /// Set on every DataSet call and true only while the cell shows the placeholder. While
        /// true, the cell reports no UI interaction handling and no left content.
        /// </summary>
        private bool _isDummyCell;

        public RPCalcFieldEditorPostFieldCell(string contextId, ObjectBlock overflowClickedAction) : base(contextId, "RPCalcPostFieldCell")
        {
            OverflowClickedAction = overflowClickedAction;
            ShouldSteaFocusFromTextEditors = false;
            SetCornerRadius(0);
        }

        protected override void DataSet()
        {
            base.DataSet();

            BaseColumnSpec bcs = (BaseColumnSpec)Data;

            // The values-section test decides three things: whether the placeholder can appear,
            // whether the overflow button shows, and whether the aggregation subtext is
            // considered.
            bool hasAggregation = RPCalcFieldEditorView.IsValuesSection(bcs.Location);
            if (hasAggregation && bcs.Identifier == null)
            {
                _isDummyCell = true;
                TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddAggregation));
                TextLabel.SetTextColor(CurrentTheme.HintTextColor.Native);
                TextLabel.SetTextAlignment(TextAlignment.Center);
                SubTextLabel.SetText("");
                Disable();
                // Placeholder text keeps full hint-color visibility even though the cell is
                // disabled.
                IgnoreDisabledOpacity = true;
                return;
            }

            // DataSet can run again on the same cell, so the placeholder's enable state, alignment
            // and text color are set back explicitly here.
            _isDummyCell = false;
            Enable();
            TextLabel.SetTextAlignment(TextAlignment.Left);
            TextLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            SetField(bcs.DisplayType, bcs.Formatting, bcs.ColumnReferenceCaption, bcs.Description);
            SetOverflowVisiblity(hasAggregation);

            // Calculated specs always get the calculated subtext and return before the aggregation
            // label, even in a values section.
            if (bcs.IsCalculated)
            {
                SetIsCalculatedSubText();
                return;
            }

            // Only non-XMLA specs in a values section show their localized aggregation name. Every
            // other case clears the subtext.
            if (hasAggregation && !bcs.IsXmla)
            {
                SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(bcs.Aggregation)));
            }
            else
            {
                SubTextLabel.SetText("");
            }
        }

        protected override bool HandlesUIInteraction()
        {
            return !_isDummyCell;
        }

        public override bool HasLeftContent
        {
            get
            {
                return !_isDummyCell;
            }
        }
    }
}
