/*
 * Builds a settings row on top of the drop-down settings cell, showing an interactive label, an
 * optional numeric text box and a trailing percent sign. DataSet reads an RPEditorSettingsInfo to
 * set the label, choose whether the text box and percent sign appear, and load the number. When
 * the text box loses focus, TextBoxLostFocus writes the value back into the same info and runs its
 * secondary action. LayoutCenterContentArea places the three views left to right, each centered
 * vertically. The text view is registered with the text view manager on every DataSet and
 * unregistered in Cleanup.
 */
using System;
using System.Windows;

using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPEditorSettingsBandCell : RPEditorSettingsDropDownCell
    {
        private InteractiveLabel _interactiveLabel;

        private CPGridViewNumericTextBoxCell _numericTextboxCell;

        private CPLabel _percentLabel;

        public RPEditorSettingsBandCell(String contextId, String identifier) : base(contextId, identifier)
        {
            //the thumb label
            this._interactiveLabel = new InteractiveLabel(this.ContextId);
            // The label uses the body font size, and the regular font name is passed for both font
            // arguments.
            this._interactiveLabel.SetFont((float)(this.CurrentTheme.FontSizeBody), this.CurrentTheme.RegularFontName, this.CurrentTheme.RegularFontName);
            this._interactiveLabel.SetColors(this.CurrentTheme.ForegroundColor.Color, this.CurrentTheme.HintTextColor.Color);
            this.ContentContainer.AddSubview(this._interactiveLabel);
            //the textbox to store the value
            this._numericTextboxCell = new CPGridViewNumericTextBoxCell(this.ContextId, this.SizingGuide.Name, "bandCell", true);
            // This lost-focus callback is the only path by which an edited number reaches the data
            // item. Without it, typed values would stay in the text box.
            CPTextViewBase uiTextview = (CPTextViewBase)this._numericTextboxCell.NumericTextView;
            uiTextview.RegisterLostFocus(() => this.TextBoxLostFocus());
            this.ContentContainer.AddSubview(this._numericTextboxCell);
            //the % label trailing the textbox
            this._percentLabel = new CPLabel(this.ContextId);
            this._percentLabel.SetText("%");
            this._percentLabel.SetFont((float)(this.CurrentTheme.FontSizeBody), this.CurrentTheme.RegularFont);
            this.ContentContainer.AddSubview(this._percentLabel);
            //Hide the textLabel
            this.TextLabel.IsHidden = true;
        }

        protected override void DataSet()
        {
            base.DataSet();
            // Registration under the shared settings grouping runs on every data assignment, so a
            // reused cell registers again. Cleanup is where it is undone.
            CPTextViewManager.Register((CPTextViewBase)this._numericTextboxCell.NumericTextView, RPEditorSettingsBaseCell.TextInputGrouping);
            RPEditorSettingsInfo data = (RPEditorSettingsInfo)base.Data;
            this._interactiveLabel.SetText(data.DisplayNameLocalizationKey, data.DisplayTriggers);
            // A null DisplayNumeric hides both the text box and the percent sign, leaving only the
            // label. LayoutCenterContentArea then skips both views.
            if (NativeDataLayerUtility.IsNull(data.DisplayNumeric))
            {
                this._numericTextboxCell.IsHidden = true;
                this._percentLabel.IsHidden = true;
            }
            else
            {
                // The percent sign follows DisplayBool, so the same cell can show a plain number
                // (false) or a percentage (true).
                this._percentLabel.IsHidden = !data.DisplayBool;
                this._numericTextboxCell.IsHidden = false;
                this._numericTextboxCell.NumericTextView.SetValue(data.DisplayNumeric);
            }
            // The drop-down button icon takes the item's DisplayColor and SelectionIcon.
            this.SetButtonIcon(data.DisplayColor, data.SelectionIcon);
        }

        /// <summary>
        /// Returning true marks this cell as having a center content area, which
        /// LayoutCenterContentArea fills.
        /// </summary>
        public override bool HasCenterContentArea => true;

        public override void Disable()
        {
            base.Disable();
            // The text box follows the cell's disabled state, so a disabled row cannot be edited.
            this._numericTextboxCell.Disable();
        }

        public override void Enable()
        {
            base.Enable();
            // Re-enables the text box together with the cell.
            this._numericTextboxCell.Enable();
        }

        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            // Focus moves into the text box only when it is both enabled and visible. Selecting
            // all of its text lets typing replace the current value.
            if (!this._numericTextboxCell.IsDisabled() && !this._numericTextboxCell.IsHidden)
            {
                this._numericTextboxCell.ElementGotFocus();
                this._numericTextboxCell.NumericTextView.SelectAllText();
            }
        }

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            // Each call releases a different layer in turn: the cell wrapper, its tooltip, the
            // numeric view, and finally the underlying text view.
            this._numericTextboxCell.ElementLostFocus();
            this._numericTextboxCell.HideTooltip();
            this._numericTextboxCell.NumericTextView.LostFocus();
            ((CPTextViewBase)this._numericTextboxCell.NumericTextView).ClearFocus();
        }

        public void TextBoxLostFocus()
        {
            // Without data there is nowhere to store the value, so the edit is dropped.
            if (this.Data != null)
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;
                info.DisplayNumeric = this._numericTextboxCell.NumericTextView.GetValue();
                // ItemSecondaryAction is optional. It receives the info after DisplayNumeric has
                // already been updated.
                if (info.ItemSecondaryAction != null)
                {
                    info.ItemSecondaryAction(info);
                }
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            base.LayoutCenterContentArea(x, w, h, guide);
            // The label is sized to its text first, because its width decides where the text box
            // starts.
            this._interactiveLabel.CalculateSizeToFit();
            double width = this._interactiveLabel.GetCalculatedWidth();
            double height = this._interactiveLabel.GetCalculatedHeight();
            double currXPos = x;
            // Vertical centering example: with h = 60 and a label height of 20, the label sits at
            // y = 20.
            this.ContentContainer.MeasureView(this._interactiveLabel, currXPos, (h / 2) - (height / 2), width, height, this.ResolveOpacity(this.RestOpacity, true));
            this._interactiveLabel.Render(false);
            // currXPos moves past each placed view plus Padding5. For example, x = 16, a label
            // width of 100 and Padding5 = 5 put the text box at 121.
            currXPos += (width + this.CurrentTheme.Padding5);
            if (!this._numericTextboxCell.IsHidden)
            {
                // The text box has a fixed size of 80 by 40 before density scaling.
                double textboxWidth = NativeUIUtility.Utility().Densify(80);
                double textboxHeight = NativeUIUtility.Utility().Densify(40);
                this.ContentContainer.MeasureView(this._numericTextboxCell, currXPos, ((h - textboxHeight) / 2), textboxWidth, textboxHeight, this.ResolveOpacity(1, false));
                currXPos += (textboxWidth + this.CurrentTheme.Padding5);
                this._percentLabel.CalculateSizeToFit();
                double textHeight = this._percentLabel.GetCalculatedHeight();
                double textWidth = this._percentLabel.GetCalculatedWidth();
                // The percent sign is drawn at the theme's DisabledOpacity, so it reads as
                // secondary to the number.
                this.ContentContainer.MeasureView(this._percentLabel, currXPos, ((h - textHeight) / 2), textWidth, textHeight, this.ResolveOpacity(this.CurrentTheme.DisabledOpacity, true));
            }
        }

        protected override void Cleanup()
        {
            base.Cleanup();
            // Pairs with the registration made in DataSet.
            CPTextViewManager.UnregisterTextView((CPTextViewBase)this._numericTextboxCell.NumericTextView);
        }
    }
}
