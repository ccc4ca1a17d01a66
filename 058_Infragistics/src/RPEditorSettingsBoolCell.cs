/*
 * A settings row that binds a check box or radio button to the item's DisplayBool. DataSet sets
 * the check state from DisplayBool, and CheckStateChanged writes every change back. Clicks pass
 * the data item, rather than the cell, to ItemClickedAction.
 */
using System;

using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPEditorSettingsBoolCell : RPEditorSettingsBaseCell
    {
        public RPEditorSettingsBoolCell(String contextId, String identifier, bool isCheckbox) : base(contextId, identifier)
        {
            // When isCheckbox is false, the row uses a radio button.
            this.IsRadioButton = !isCheckbox;
            this.EditMode = CPGridViewCheckBoxEditMode.TextAndCheckbox;
        }

        protected override void CheckStateChanged(CPCheckedState state)
        {
            base.CheckStateChanged(state);
            RPEditorSettingsInfo infoData = (RPEditorSettingsInfo)this.Data;
            // Only Checked maps to true. Any other state stores false.
            infoData.DisplayBool = (state == CPCheckedState.Checked);
        }

        protected override Object ResolveClickActionReturnObject()
        {
            return this.Data;
        }

        protected override void DataSet()
        {
            base.DataSet();
            RPEditorSettingsInfo infoData = (RPEditorSettingsInfo)this.Data;
            this.SetCheckedState(infoData.DisplayBool ? CPCheckedState.Checked : CPCheckedState.Unchecked);
        }
    }
}
