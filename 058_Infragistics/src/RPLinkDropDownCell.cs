/*
 * Link settings row with a button on the right edge that acts as a drop-down. Two settings,
 * ButtonIsEditable and ButtonHitArea, decide together whether the button is enabled. When the hit
 * area is Row, the button stays disabled and copies the row's hover and pressed state instead.
 * PopupRelativeView returns the button, so popups from RPLinkBaseCell open under it. The label
 * area is reduced by the button's width plus padding.
 */
using Core.Enums;

namespace Infragistics
{
    public class RPLinkDropDownCell : RPLinkBaseCell
    {
        private CPIconLabelButton     _button             = null;
        /// <summary>
        /// Starts as Cell so that when the constructor sets ButtonIsEditable first, the button is
        /// enabled and shows its arrow before the hit area is switched.
        /// </summary>
        private CPGridViewCellItemHitArea _buttonHitArea     = CPGridViewCellItemHitArea.Cell;
        private bool                      _buttonIsEditable  = false;

        public RPLinkDropDownCell(string contextId, string identifier) : base(contextId, identifier)
        {
            _button = new CPIconLabelButton(this.ContextId, base.SizingGuide.ButtonGuide.Name);
            // IgnoreDisabledOpacity keeps the button at full opacity even though it is usually
            // disabled in Row mode.
            _button.IgnoreDisabledOpacity = true;
            _button.SetCursor(CPCursors.MouseCursorArrow);
            _button.AddClickHandler(delegate (double x, double y) {
                this.ButtonClicked();
            });
            this.ContentContainer.AddSubview(_button);
            // This order matters: making the button editable with the hit area still Cell shows
            // the arrow. Switching to Row then disables the button and gives it the disabled
            // cursor.
            this.ButtonIsEditable = true;
            this.ButtonHitArea = CPGridViewCellItemHitArea.Row;

            UIUtility.SetAccessibilityName(this._button, "linkSettingsDropDownCell");
        }

        public CPIconLabelButton                    Button              { get { return _button;             } }
        /// <summary>
        /// Empty hook called by the button's click handler; subclasses override it to react to the
        /// button.
        /// </summary>
        protected virtual void                      ButtonClicked()     {}
        public    CPGridViewCellItemHitArea         ButtonHitArea       {
            get { return _buttonHitArea;}
            set {
                _buttonHitArea = value;
                // The button is enabled only when the hit area is Cell and the button is editable;
                // every other combination disables it.
                if (_buttonHitArea == CPGridViewCellItemHitArea.Row || !_buttonIsEditable)
                {
                    this.Button.Disable();
                    this.Button.SetCursor(CPCursors.MouseCursorDisabled);
                } 
                else {
                        this.Button.Enable();
                }
            }
        }
        protected virtual bool  ButtonHasDropDownIndicator  { get { return true;} }
        protected       bool    ButtonIsEditable            {
            get { return _buttonIsEditable; }
            set {
                _buttonIsEditable = value;
                if(_buttonIsEditable) {
                    // This runs from the constructor, so an override of ButtonHasDropDownIndicator
                    // is read before the subclass constructor body has run.
                    if(this.ButtonHasDropDownIndicator){
                        this.Button.ShowDropDownButton();
                    }
                    // In Row mode the enabled state is left to the ButtonHitArea setter, so
                    // toggling editability only changes the arrow.
                    if(this.ButtonHitArea == CPGridViewCellItemHitArea.Cell) {
                        this.Button.Enable();
                    }
                } else {
                    this.Button.HideDropDownButton();
                    if(this.ButtonHitArea == CPGridViewCellItemHitArea.Cell) {
                        this.Button.Disable();
                        this.Button.SetCursor(CPCursors.MouseCursorDisabled);
                    }
                }
            }
        }

        public void HideDropDown()                              {   this.Button.HideDropDownButton();               }
        public void ShowDropDown()                              {   this.Button.ShowDropDownButton();               }
        /// <summary>
        /// Changing the text can change the button width, so a size change is triggered to redo the
        /// layout.
        /// </summary>
        public void SetButtonText(string text)                  {   _button.SetText(text); this.TriggerSizeChanged();}
        public void SetButtonIcon(int color, PathIcon icon)     { 
            // A colour of 0 means the theme foreground colour, so a value of 0 can never be passed
            // through as a colour.
            if (color == 0) {
                color = this.CurrentTheme.ForegroundColor.Color;
            }
            this.Button.SetColor(ColorUtility.ConvertToNative(color));
            this.Button.SetIcon(icon);
            this.Button.Update();
        }

        protected override void UpdateInteractionStates(bool over, bool mouseDown)
        {
            base.UpdateInteractionStates(over, mouseDown);
            // In Row mode the button is disabled, so the row's hover and pressed state is copied
            // onto it by force.
            if (this.ButtonHitArea == CPGridViewCellItemHitArea.Row)
            {
                this.Button.ForceInteractionState(this.IsInHoverState, this.IsInMouseDownState);
            }
        }

        public    override  CPViewBase          PopupRelativeView       { get { return this._button;        } }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            // The base call positions the required icon first.
            double response = base.TextLabelAreaChanged(x, y, w, h);
            _button.CalculateSizeToFit();
            double buttonW = _button.GetCalculatedWidth();
            double buttonH = _button.GetCalculatedHeight();
            double padding = base.CurrentTheme.Padding10;
            double bx = x + (w - buttonW);
            // The button is right-aligned in the label area but centred on the full cell height,
            // not on h.
            this.ContentContainer.MeasureView(_button, bx, this.CurrentHeight / 2 - buttonH / 2, buttonW, buttonH, base.ResolveOpacity(ResolveButtonOpacity, false));
            // For example, w=300, buttonW=80 and Padding10=10 leave 300 - (80 + 20) = 200 for the
            // label.
            return w - (buttonW + padding*2);
        }
        /// <summary>
        /// Subclasses can dim the button; the value passes through ResolveOpacity before it is
        /// used.
        /// </summary>
        protected    virtual    double ResolveButtonOpacity
        {
            get { return 1;     }
        }
    }
}
