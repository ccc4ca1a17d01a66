/*
 * Provides the shared behavior for settings grid rows: a check-box-capable cell whose content
 * comes from an RPEditorSettingsInfo. Setup adds a filled circle in the theme's error color that
 * marks a required item. DataSet first runs the item's setup action, then applies background and
 * text color, localized labels, accessibility names, title icon, sub text, disabled state, tab
 * capture, the required marker and the tooltip. Both clicks and the Return key lead to the item's
 * ItemClickedAction, which receives whatever ResolveClickActionReturnObject gives. The popup
 * helpers open a list anchored to PopupRelativeView, and TextLabelAreaChanged reserves room for
 * the required marker beside the label.
 */
using System;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPEditorSettingsBaseCell : CPGridViewItemCheckBoxCell
    {
        /// <summary>
        /// Group name that settings cells pass when registering text views with the text view
        /// manager.
        /// </summary>
        public static string TextInputGrouping = "settingsGrid";
        private PathIconView _requiredIcon;

        public RPEditorSettingsBaseCell(String contextId, String identifier) : base(contextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, identifier)
        {
            // Checking the box does not select the cell, so check state and selection stay
            // independent.
            this.CheckedStateSelectsCell = false;
        }

        public RPEditorSettingsBaseCell(String contextId, String sizingGuide, String identifier) : base(contextId, sizingGuide, identifier)
        {
            this.CheckedStateSelectsCell = false;
        }

        /// <summary>
        /// Used by the two-argument constructor: the theme's large item guide style.
        /// </summary>
        public static string DefaultItemSizingGuide => CPTheme.ItemGuideStyleLarge;

        public override void Setup()
        {
            base.Setup();
            // Settings rows are square-cornered.
            this.SetCornerRadius(0);
            this._requiredIcon = new PathIconView(this.ContextId);
            this._requiredIcon.OutlineOnly = false;
            // The marker is always created here; DataSet decides whether it is visible through
            // IsRequired.
            this._requiredIcon.SetIcon(UIPathIcons.Icons().GetFilledCircleIcon());
            this._requiredIcon.IconColor = this.CurrentTheme.ErrorColorTextOnly.Native;
            this.ContentContainer.AddSubview(this._requiredIcon);
        }

        protected override void DataSet()
        {
            base.DataSet();
            RPEditorSettingsInfo listItem = (RPEditorSettingsInfo)this.Data;
            // SetupCellAction runs before any property is read, so it can adjust the item that the
            // rest of DataSet applies.
            if (listItem != null && listItem.SetupCellAction != null)
            {
                listItem.SetupCellAction(listItem);
            }
            // A BackgroundColor of 0 selects the theme's item background. A TextColor of 0 leaves
            // the current text color unchanged.
            if (listItem.BackgroundColor != 0)
            {
                this.SetBackgroundColor(NativeColorUtility.ConvertIntToNativeColor(listItem.BackgroundColor));
            }
            else
            {
                this.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            }
            if (listItem.TextColor != 0)
            {
                this.SetColor(new CPThemeColor(listItem.TextColor));
            }
            this.TextLabel.SetText(NativeEMLocalizeUtil.Localize(listItem.DisplayNameLocalizationKey));
            // Accessibility names are built from a fixed prefix plus the item's localization key,
            // one for the label and one for the cell.
            UIUtility.SetAccessibilityName(this.TextLabel, "label_EditorSettings_", listItem.DisplayNameLocalizationKey);
            UIUtility.SetAccessibilityName(this, "EditorSettingsCell_", listItem.DisplayNameLocalizationKey);
            // The icon view is hidden when there is no title icon. When there is one, an icon
            // Color of 0 falls back to the theme foreground.
            this.IconView.IsHidden = (listItem.TitleIcon == null);
            this.SetIcon(listItem.TitleIcon);
            if (listItem.TitleIcon != null)
            {
                if (listItem.TitleIcon.Color != 0)
                {
                    this.IconView.IconColor = ColorUtility.ConvertToNative(listItem.TitleIcon.Color);
                }
                else
                {
                    this.IconView.IconColor = this.CurrentTheme.ForegroundColor.Native;
                }
            }
            // A null sub key sets the sub text to null, so a reused cell does not show the
            // previous item's sub text.
            if (listItem.DisplaySubNameLocalizationKey != null)
            {
                this.SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(listItem.DisplaySubNameLocalizationKey));
            }
            else
            {
                this.SubTextLabel.SetText(null);
            }
            // Goes through ItemDisabledStateSet so that subclasses can change how the disabled
            // flag is applied.
            this.ItemDisabledStateSet(listItem.IsDisabled);
            // DisableCapturesTab inverts into CapturesTabFocus: true means Tab skips this cell.
            this.CapturesTabFocus = !listItem.DisableCapturesTab;
            this._requiredIcon.IsHidden = !listItem.IsRequired;
            // The tooltip is only set when the item has one.
            if (listItem.Tooltip != null)
            {
                this.SetTooltip(listItem.Tooltip, listItem.TooltipSubtitle);
            }
        }

        /// <summary>
        /// Default mapping from the flag: true calls Disable, false calls Enable.
        /// </summary>
        protected virtual void ItemDisabledStateSet(bool disabled)
        {
            if (disabled)
            {
                this.Disable();
                return;
            }
            this.Enable();
        }

        public override CPList GetSupportedKeyCommands()
        {
            CPList keyCommands = new CPList();
            // The Return key command is offered only while the cell is enabled. Otherwise the
            // returned list is empty.
            if (!this.IsDisabled())
            {
                keyCommands.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Return), (CPKeyCombo k) =>
                {
                    this.TriggerClick();
                }));
            }
            return keyCommands;
        }

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            // Base click handling runs first, then the item's click action.
            this.TriggerItemClickAction();
        }

        protected void TriggerItemClickAction()
        {
            // Disabled cells ignore clicks. For enabled cells, ItemClickedAction receives the cell
            // itself by default, or whatever a subclass returns instead.
            if (!this.IsDisabled())
            {
                RPEditorSettingsInfo editorInfo = (RPEditorSettingsInfo)this.Data;
                editorInfo.ItemClickedAction(this.ResolveClickActionReturnObject());
            }
        }

        protected virtual Object ResolveClickActionReturnObject()
        {
            return this;
        }

        /// <summary>
        /// The view that popups point at. Subclasses can override it to anchor popups elsewhere.
        /// </summary>
        public virtual CPViewBase PopupRelativeView => this;

        public String ShowCellPopup(CPList items)
        {
            return this.ShowPopup(this.PopupRelativeView, items);
        }

        public String ShowCellPopup(CPList items, CPPopupFooter footer)
        {
            return this.ShowPopup(this.PopupRelativeView, items, footer);
        }

        public String ShowPopup(CPViewBase pointerView, CPList items, CPPopupFooter footerView)
        {
            // Any popup already open from this cell is closed before a new one is shown.
            this.ClosePopup(false);
            // A null or empty list shows nothing and returns null.
            if (items != null && items.Count > 0)
            {
                // The popup's dismissal callback calls ClosePopup(true) on this cell.
                String popupId = CPPopupManager.ShowList(pointerView, null, items, CPPopupPosition.Below, null, -1, -1, -1, -1, footerView, () =>
                {
                    this.ClosePopup(true);
                });
                CPPopupManagerBase manager = CPPopupManager.Manager(this.ContextId).GetPopupManagerById(popupId);
                // For list popups, the option key is allowed to close the popup.
                if (manager is CPPopupListManager)
                {
                    ((CPPopupListManager)manager).CanOptionKeyClosePopup = true;
                }
                return popupId;
            }
            return null;
        }

        /// <summary>
        /// Returns the width left for the text label. Example with text width 100, Padding3 = 4,
        /// Padding5 = 10: for w = 200, 114 fits, so the icon goes at x + 104 and 100 is returned.
        /// For w = 110 it does not fit, so the icon goes at x + 100 and 110 - 14 = 96 is returned.
        /// </summary>
        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            // Determine size and position for the required icon if present
            if (this._requiredIcon.IsHidden)
            {
                // With no required marker, the label keeps the full width.
                return w;
            }
            // If the icon shows, then lay it out to the right of the text
            double calculatedWidth = this.TextLabel.GetCalculatedWidth();
            double gap = this.CurrentTheme.Padding3;
            double iconSize = this.CurrentTheme.Padding5;
            if (calculatedWidth + gap + iconSize <= w)
            {
                //Put the icon to the right of the text with a spacing
                this.ContentContainer.MeasureView(this._requiredIcon, x + calculatedWidth + gap, y + (h / 2) - (iconSize / 2), iconSize, iconSize, 1);
                return calculatedWidth;
            }
            else
            {
                //Put the icon to the right of the full cell
                this.ContentContainer.MeasureView(this._requiredIcon, x + w - iconSize, y + (h / 2) - (iconSize / 2), iconSize, iconSize, 1);
                return w - (iconSize + gap);
            }
        }
    }
}
