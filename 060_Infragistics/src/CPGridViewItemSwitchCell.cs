/*
 * An icon cell with a CPSwitch right-aligned in its center area. Changes reported by the switch go
 * to a single registered callback. A click on the cell flips the switch, and SetToggle sets the
 * value from code.
 */
namespace Infragistics
{
    public class CPGridViewItemSwitchCell : CPGridViewItemIconCell
    {
        #region Members

        private CPSwitch _switch;
        /// <summary>
        /// Holds only one handler: AddToggleHandler replaces any previous one rather than adding to
        /// it.
        /// </summary>
        private ExecutionBoolBlock _callback;

        #endregion

        #region Constructor

        public CPGridViewItemSwitchCell(string contextId, string sizingGuide, string identifer) : base(contextId, sizingGuide, identifer)
        {
            this._switch = new CPSwitch(ContextId, delegate(bool b)
            {
                ValChanged(b);
            });
            // The switch starts in the off position.
            this._switch.SetValue(false, false);

            ContentContainer.AddSubview(this._switch);

            SetCornerRadius(0);
        }

        #endregion

        #region Public

        public void AddToggleHandler(ExecutionBoolBlock action)
        {
            this._callback = action;
        }

        public void SetToggle(bool isOn)
        {
            this._switch.SetValue(isOn, false);
        }

        public bool GetToggleState()
        {
            return this._switch.Value;
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Disable and Enable forward to the switch so it follows the cell's enabled state.
        /// </summary>
        public override void Disable()
        {
            base.Disable();
            this._switch.Disable();
        }

        public override void Enable()
        {
            base.Enable();
            this._switch.Enable();
        }

        private void ValChanged(bool val)
        {
            if (this._callback != null)
            {
                this._callback(val);
            }
        }

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            // Flips the switch's current value, using the three-argument SetValue unlike
            // SetToggle.
            this._switch.SetValue(!this._switch.Value, true, true);
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            var skw = this._switch.GetCalculatedWidth();
            var skh = this._switch.GetCalculatedHeight();
            var pd = CurrentTheme.Padding5;

            // Right-aligns the switch within x to x+w and centers it vertically. For example,
            // x=10, w=200 and skw=40 give a left edge of 170; h=44 and skh=24 give a y of 10.
            var swPos = (x + w) - skw;
            var swYpos = (h / 2) - (skh / 2);
            this.ContentContainer.MeasureView(this._switch, swPos, swYpos, skw, skh);

            // Narrows the width by the switch plus Padding5, so the base center content stops
            // short of the switch.
            w -= (skw + pd);
            base.LayoutCenterContentArea(x, w, h, guide);
        }

        #endregion
    }
}
