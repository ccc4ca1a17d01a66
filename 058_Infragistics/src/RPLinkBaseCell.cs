/*
 * Base grid cell for the link settings rows. Its Data must be an RPLinkingCellInfo. Setup creates
 * a small filled circle that marks a required setting, and DataSet shows it only when IsRequired
 * is true. Setup must therefore run before DataSet or the label layout, because both read that
 * icon. A mouse click, or the Return key while the cell is enabled, passes
 * ResolveClickActionReturnObject to the info's ItemClickedAction. ShowPopup opens a list popup
 * anchored to PopupRelativeView.
 */
using System.Windows;
using Core.Events;
using Core.NetStandard;
using Core.NetStandard.Utility;
using TorraRix;
using TorraRix.Widget.VectorControl;
using Infragistics.ReportPlus;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.DataLayer;


namespace Infragistics
{
    public class RPLinkBaseCell : CPGridViewItemCheckBoxCell
    {
        private PathIconView _requiredIcon;

        public RPLinkBaseCell(string contextId, string identifier) : base(contextId, RPLinkBaseCell.DefaultItemSizingGuide, identifier)
        {
            // Both constructors set CheckedStateSelectsCell to false, whichever sizing guide is
            // used.
            base.CheckedStateSelectsCell = false;
        }

        public RPLinkBaseCell(string contextId, string sizingGuide, string identifier) : base(contextId, sizingGuide, identifier)
        {
            base.CheckedStateSelectsCell = false;
        }

        public static string DefaultItemSizingGuide
        {
            get
            {
                return CPTheme.ItemGuideStyleLarge;
            }
        }

        public static string TextInputGrouping = "settingsGrid";

        protected override void DataSet()
        {
            base.DataSet();
            RPLinkingCellInfo cellInfo = (RPLinkingCellInfo)base.Data;
            // The icon is hidden when the setting is not required and shown when it is.
            _requiredIcon.IsHidden = !cellInfo.IsRequired;
        }

        public override void Setup()
        {
            base.Setup();
            base.SetCornerRadius(0.0);
            // The icon goes into ContentContainer; TextLabelAreaChanged positions it later.
            _requiredIcon = new PathIconView(base.ContextId);
            _requiredIcon.OutlineOnly = false;
            _requiredIcon.SetIcon(UIPathIcons.Icons().GetFilledCircleIcon());
            // The icon uses the theme's error colour, which sets required settings apart.
            _requiredIcon.IconColor = base.CurrentTheme.ErrorColorTextOnly.Native;
            this.ContentContainer.AddSubview(_requiredIcon);
        }

        protected virtual void ItemDisabledStateSet(bool disabled)
        {
            if (disabled)
            {
                base.Disable();
            }
            else
            {
                base.Enable();
            }
        }

        public override CPList GetSupportedKeyCommands()
        {
            CPList response = new CPList();
            // A disabled cell returns an empty list, so Return does nothing while the cell is
            // disabled.
            if (!base.IsDisabled())
            {
                response.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Return), delegate (CPKeyCombo k)
                {
                    // Return goes through TriggerClick, the same path as a mouse click.
                    this.TriggerClick();
                }));
            }
            return response;
        }

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            TriggerItemClickAction();
        }

        /// <summary>
        /// The disabled check here also covers callers that reach this method without going through
        /// HandleClick.
        /// </summary>
        protected void TriggerItemClickAction()
        {
            if (!base.IsDisabled())
            {
                RPLinkingCellInfo pt = (RPLinkingCellInfo)base.Data;
                pt.ItemClickedAction(ResolveClickActionReturnObject());
            }
        }

        /// <summary>
        /// Returns the cell itself by default; subclasses can override it to hand a different
        /// object to ItemClickedAction.
        /// </summary>
        protected virtual object ResolveClickActionReturnObject()
        {
            return this;
        }

        /// <summary>
        /// Anchor view for popups; RPLinkDropDownCell overrides it to return its button.
        /// </summary>
        public virtual CPViewBase PopupRelativeView
        {
            get
            {
                return this;
            }
        }

        public string ShowCellPopup(CPList items)
        {
            return base.ShowPopup(this.PopupRelativeView, items);
        }

        public string ShowCellPopup(CPList items, CPPopupFooter footer)
        {
            return this.ShowPopup(this.PopupRelativeView, items, footer);
        }

        public string ShowPopup(CPViewBase pointerView, CPList items, CPPopupFooter footerView)
        {
            // Any popup already open from this cell is closed first, so only one stays open.
            base.ClosePopup(false);
            // A null or empty list shows nothing and returns null instead of a popup id.
            if (items != null && items.Count > 0)
            {
                string response = CPPopupManager.ShowList(pointerView, null, items, CPPopupPosition.BottomCenter, null, -1, -1, -1, -1, footerView, delegate ()
                {
                    // When the popup is dismissed, this callback runs the cell's own ClosePopup
                    // with true.
                    base.ClosePopup(true);
                });
                CPPopupManagerBase manager = CPPopupManager.Manager(base.ContextId).GetPopupManagerById(response);
                // Only list popups get CanOptionKeyClosePopup; other manager types are left
                // unchanged.
                if (manager is CPPopupListManager)
                {
                    ((CPPopupListManager) manager).CanOptionKeyClosePopup = true;
                }
                return response;
            }
            return null;
        }

        /// <summary>
        /// Returns the width the text label may use, after placing the required icon when it is
        /// visible. With w=200, label 120, margin 3 and icon 5, the total 128 fits: the icon goes
        /// at x+123 and 120 is returned. With a label of 195, the total 203 does not fit: the icon
        /// is pinned at x+195 and 192 is returned.
        /// </summary>
        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            // When the icon is hidden, the label keeps the full width.
            if (_requiredIcon.IsHidden)
                return w;

            double labelWidth = this.TextLabel.GetCalculatedWidth();
            double marginWidth = base.CurrentTheme.Padding3;
            double iconSize = base.CurrentTheme.Padding5;

            if (labelWidth + marginWidth + iconSize > w)
            {
                this.ContentContainer.MeasureView(this._requiredIcon, x + w - iconSize, y + h / 2f - iconSize / 2f, iconSize, iconSize);
                return w - (iconSize + marginWidth);
            }
            else
            {
                this.ContentContainer.MeasureView(this._requiredIcon, x + labelWidth + marginWidth, y + h / 2 - iconSize / 2, iconSize, iconSize);
                return labelWidth;
            }
        }
    }
}
