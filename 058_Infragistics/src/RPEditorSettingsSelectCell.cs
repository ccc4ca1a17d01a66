/*
 * Adds an icon button to a bool row, placed before the checkbox in the right content area;
 * clicking it passes the cell to the info's TriggerAction. The trigger takes slot 0 and
 * CheckBoxLayoutIndex moves the checkbox to slot 1. The checkbox drops its hover and pressed looks
 * while the trigger is hovered or pressed.
 */
namespace Infragistics
{
    public class RPEditorSettingsSelectCell : RPEditorSettingsBoolCell
    {

        CPIconButton _triggerButton;
        public RPEditorSettingsSelectCell(string contextId, string identifier) : base(contextId, identifier, false)
        {
            _triggerButton = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Cell);
            _triggerButton.AddClickHandler(new PointExecutionBlock((x, y) => { TriggerClicked(); }));
            ContentContainer.AddSubview(_triggerButton);
        }

        void TriggerClicked()
        {
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;
            // Clicking does nothing when no TriggerAction is set.
            if (info.TriggerAction != null)
                info.TriggerAction.Invoke(this);
        }

        protected override void DataSet()
        {
            base.DataSet();

            RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
            // A null TriggerIcon keeps whatever icon the button already has.
            if (info.TriggerIcon != null)
                _triggerButton.SetIcon(info.TriggerIcon);
        }

        protected override int CheckBoxLayoutIndex
        {
            get
            {
                return 1;
            }
        }

        public override bool HasRightContent { get { return true; } }
        public override int NumberOfItemsInRightContentArea
        {
            // One slot is added for the trigger button.
            get { return base.NumberOfItemsInRightContentArea + 1; }
        }
        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            // The trigger is laid out in slot 0 before the base lays out the checkbox.
            base.LayoutButton(_triggerButton, 0, false, false, index, x, guide);
            base.LayoutRightContentArea(index, x, guide);
        }

        protected override bool ShouldCheckBoxHaveHoverPressedStates()
        {
            // Stops the checkbox from showing hover or pressed states that belong to the trigger
            // button.
            return base.ShouldCheckBoxHaveHoverPressedStates() && _triggerButton.IsInHoverState == false && _triggerButton.IsInMouseDownState == false;
        }
    }
}
