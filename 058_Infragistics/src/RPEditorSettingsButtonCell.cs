/*
 * A settings row whose main content is a button on the left, with the cell's own text label
 * hidden. The constructor creates the button through the overridable CreateLeftButton. DataSet
 * copies text, color, style and icon from the item, and points the button's click action at the
 * item's ItemClickedAction. IsEditable and LeftButtonHitArea together decide whether the button is
 * enabled: it is enabled only when the row is editable and the hit area is not LabelArea. With
 * LabelArea, the cell's hover and pressed states are mirrored onto the button.
 * TextLabelAreaChanged places the button at the left and returns the remaining label width.
 */
using System;

using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPEditorSettingsButtonCell : RPEditorSettingsBaseCell
    {
        private CPIconLabelButton _leftButton;
        private PointExecutionBlock _leftButtonClickAction;
        private bool _isEditable;
        /// <summary>
        /// True when the item's style is Bordered. TextLabelAreaChanged then uses no edge padding.
        /// </summary>
        private bool _isBordered = false;
        private CPGridViewCellItemHitArea _leftButtonHitArea;

        public RPEditorSettingsButtonCell(String contextId, String cellId) : base(contextId, cellId)
        {
            this._leftButton = this.CreateLeftButton();
            // The button keeps full opacity even while disabled.
            this._leftButton.IgnoreDisabledOpacity = true;
            this._leftButton.AddClickHandler((x,y)=>
            {
                this.LeftButtonClicked(x, y);
            });
            this.ContentContainer.AddSubview(this._leftButton);
            // The setter enables or disables the button depending on the hit area, and may show
            // the drop-down indicator.
            this.IsEditable = true;
            //Making sure highlights don't flicker 
            this.LeftButtonHitArea = CPGridViewCellItemHitArea.InnerCell;
            this.DisableBackgroundHighlights = true;
        }

        protected override void DataSet()
        {
            base.DataSet();
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;
            // A null key or a zero color leaves the button's current text or color in place.
            if (info.DisplayNameLocalizationKey != null)
            {
                this.SetButtonText(NativeEMLocalizeUtil.Localize(info.DisplayNameLocalizationKey));
            }
            if (info.DisplayColor != 0)
            {
                this.SetButtonColor(info.DisplayColor);
            }
            // Non-bordered styles are applied to the button. Bordered is only recorded for layout,
            // so the button keeps the style it was created with.
            if (info.ButtonStyle != CPIconButtonStyle.Bordered)
            {
                this._leftButton.ChangeButtonStyle(info.ButtonStyle);
                _isBordered = false;
            }
            else
            {
                _isBordered = true;
            }
            // A null DisplayIcon leaves the button's current icon in place.
            if (info.DisplayIcon != null)
            {
                this.SetButtonIcon(info.DisplayIcon);
            }
            this.TextLabel.IsHidden = true;
            // A disabled item disables the button; otherwise the hit-area and editability rule is
            // reapplied so a reused cell does not keep a disabled button.
            if (info.IsDisabled)
            {
                this._leftButton.Disable();
            }
            else
            {
                this.LeftButtonHitArea = this.LeftButtonHitArea;
            }
            // Refreshes the button after the changes above.
            this._leftButton.Update();
            // The click action captures this info, so each click reports the item bound at the
            // latest DataSet.
            this.SetButtonClickAction((x,y) =>
            {
                info.ItemClickedAction(info);
            });
        }

        protected virtual CPIconLabelButton CreateLeftButton()
        {
            // Overridable factory. It uses the button guide of the cell's sizing guide and the
            // ButtonStyle property.
            return new CPIconLabelButton(this.ContextId, this.SizingGuide.ButtonGuide.Name, this.ButtonStyle);
        }

        protected virtual CPIconButtonStyle ButtonStyle => CPIconButtonStyle.Bordered;

        /// <summary>
        /// Subclasses return true to show a drop-down indicator while editable.
        /// </summary>
        protected virtual bool ButtonHasDropDownIndicator => false;

        protected bool IsEditable
        {
            get { return this._isEditable; }
            set
            {
                this._isEditable = value;
                if (this._isEditable)
                {
                    if (this.ButtonHasDropDownIndicator)
                    {
                        this._leftButton.ShowDropDownButton();
                    }
                    // Enable and Disable apply here only for InnerCell. With LabelArea, the button
                    // stays disabled as the hit area setter left it.
                    if (this.LeftButtonHitArea == CPGridViewCellItemHitArea.InnerCell)
                    {
                        this._leftButton.Enable();
                    }
                }
                else
                {
                    // The drop-down indicator is hidden whenever the row is not editable.
                    this._leftButton.HideDropDownButton();
                    if (this.LeftButtonHitArea == CPGridViewCellItemHitArea.InnerCell)
                    {
                        this._leftButton.Disable();
                        this._leftButton.SetCursor(CPCursors.Default);
                    }
                }
            }
        }

        public void SetButtonText(String text)
        {
            this._leftButton.SetText(text);
            // New text changes the button's width, so the cell is told its size changed.
            this.TriggerSizeChanged();
        }
        
        public void SetButtonIcon(PathIcon icon)
        {
            this._leftButton.SetIcon(icon);
            this._leftButton.Update();
        }

        public void SetButtonColor(int color)
        {
            this._leftButton.SetColor(ColorUtility.ConvertToNative(color));
            this._leftButton.SetIconColor(ColorUtility.ConvertToNative(color));
            this._leftButton.Update();
            this.TriggerSizeChanged();
        }

        public void SetButtonClickAction(PointExecutionBlock action)
        {
            // Stored here and invoked by LeftButtonClicked. A null action makes clicks do nothing.
            this._leftButtonClickAction = action;
        }

        public CPGridViewCellItemHitArea LeftButtonHitArea
        {
            get
            {
                return this._leftButtonHitArea;
            }
            set
            {
                this._leftButtonHitArea = value;
                // The button is enabled only when the hit area is not LabelArea and the row is
                // editable. Otherwise it is disabled with the default cursor.
                if (this._leftButtonHitArea == CPGridViewCellItemHitArea.LabelArea || !this._isEditable)
                {
                    this._leftButton.Disable();
                    this._leftButton.SetCursor(CPCursors.Default);
                }
                else
                {
                    this._leftButton.Enable();
                }
            }
        }

        protected override void UpdateInteractionStates(bool over, bool mouseDown)
        {
            base.UpdateInteractionStates(over, mouseDown);
            this.EnsureExpansionInteractionState();
        }

        private void EnsureExpansionInteractionState()
        {
            // With LabelArea, the button mirrors the cell's hover and pressed states, so the whole
            // row acts as the button. While the overflow button is hovered, the button's hover is
            // cleared instead, so the two do not highlight together.
            if (this.LeftButtonHitArea == CPGridViewCellItemHitArea.LabelArea)
            {
                if (this.IsOverflowVisible && this.OverFlowButton.IsInHoverState)
                {
                    this._leftButton.ClearHover();
                }
                else
                {
                    this._leftButton.ForceInteractionState(this.IsInHoverState, this.IsInMouseDownState);
                }
            }
        }

        protected virtual void LeftButtonClicked(double x, double y)
        {
            if (this._leftButtonClickAction != null)
            {
                this._leftButtonClickAction(x, y);
            }
        }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            // set up padding constants
            this._leftButton.CalculateSizeToFit();
            // Example: a button width of 120 with Padding10 = 10 and w = 300 leaves 300 - 140 =
            // 160 for the label.
            double leftButtonWidth = this._leftButton.GetCalculatedWidth();
            double leftButtonHeight = this._leftButton.GetCalculatedHeight();
            double textPadding = this.CurrentTheme.Padding10;
            double edgePadding = 0;
            if (_isBordered)
            {
                edgePadding = 0;
            }
            else
            {
                // for borderless icon buttons, the button width takes into account the inset area that is 'hidden' with 
                // no background
                edgePadding = (_leftButton.HInset/2) + _leftButton.SizingGuide.LabelEdgePadding;
            }

            // label width
            w -= (leftButtonWidth + (textPadding * 2));
            
            // position accommodating for inset of button style and label edge padding, if needed
            this.ContentContainer.MeasureView(this._leftButton,
                x - edgePadding,
                this.CurrentHeight / 2 - leftButtonHeight / 2,
                leftButtonWidth,
                leftButtonHeight,
                this.ResolveLeftButtonOpacity);

            return w;
            
        }

        /// <summary>
        /// Overridable opacity for the button, fully opaque by default.
        /// </summary>
        protected virtual double ResolveLeftButtonOpacity => 1;
        
        public override String AccessibilityName
        {
            get => base.AccessibilityName;
            set
            {
                base.AccessibilityName = value;
                // The button gets its own accessibility name, with a prefix plus the cell's name.
                UIUtility.SetAccessibilityName(this._leftButton, "buttonSetting_", value);
            }
        }
    }
}
