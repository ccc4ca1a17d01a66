/*
 * Shows one column of a schema as an entry in a popup list. RPLinkFieldPopupItem holds the column
 * spec and works out the entry's size from the column's display caption. It also creates the
 * RPLinkFieldPopupCell that draws the entry. ProcessItem fills that cell with a data-type icon and
 * the caption, plus the column identifier in brackets aligned to the right. The cell casts every
 * item it receives to RPLinkFieldPopupItem, so it can only be paired with items of that type.
 */
using Core.Enums;
using Infragistics.ReportPlus.DashboardModel;
using System;
using DashboardDataType = Infragistics.ReportPlus.DashboardModel.DashboardDataType;

namespace Infragistics
{
    public class RPLinkFieldPopupItem : CPPopupListItemBase
    {
        /// <summary>
        /// The column this entry stands for; the cell reads its DisplayType, DisplayCaption and
        /// Identifier.
        /// </summary>
        public BaseColumnSpec Spec;

        public RPLinkFieldPopupItem(string contextId, BaseColumnSpec columnSpec, object tag, CancellableObjectBlock actionItem)
            : base(contextId, tag, actionItem)
        {
            this.Spec = columnSpec;
        }

        public override string CellIdentifier { get { return "field"; } }

        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            float textSize = base.CurrentTheme.FontSizeBody;
            measureLabel.SetFont(textSize, base.CurrentTheme.RegularFont);
            measureLabel.SetText(Spec.DisplayCaption);
            measureLabel.CalculateSizeToFit();
            // The label is measured with the theme's body font, the same font the cell uses for
            // its text.
            double w = measureLabel.GetCalculatedWidth();
            this.CalculatedHeight = base.CurrentTheme.LargeHitSize;
            // The caption width is doubled and two row heights are added, leaving room for the
            // icon and the bracketed identifier. For example, caption width 80 and LargeHitSize 44
            // give 160 + 88 = 248.
            this.CalculatedWidth = (int)(w * 2 + this.CalculatedHeight * 2);
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            // Each cell shares the item's context id, so it resolves the same theme and icon set.
            return new RPLinkFieldPopupCell(base.ContextId, identifier);
        }
    }

    public class RPLinkFieldPopupCell : CPPopupListViewCellBase
    {
        private CPLabel _bracketLabel = null;
        public RPLinkFieldPopupCell(string contextId, string identifier) : base(contextId, identifier)
        {
            // Turns off outline-only mode so the type icon is drawn filled.
            base.IconView.OutlineOnly = false;
            _bracketLabel = new CPLabel(this.ContextId);
            // The bracketed identifier is created once per cell and only its text changes when the
            // cell is reused for another item.
            _bracketLabel.SetTextColor(base.CurrentTheme.ForegroundColor.Native);
            _bracketLabel.SetFont(base.CurrentTheme.FontSizeBody, base.CurrentTheme.RegularFont);
            this.AddSubview(this._bracketLabel);
        }
        protected override void ProcessItem(CPPopupListItemBase item)
        {
            base.ProcessItem(item);
            // The cast throws if any other popup item type reaches this cell.
            RPLinkFieldPopupItem castedItem = (RPLinkFieldPopupItem)item;

            // String and Number get their own icon and colour; every other display type falls
            // through to the date icon.
            if (castedItem.Spec.DisplayType == DashboardDataType.String)
            {
                base.IconView.SetIcon(EMIcons.Icons().GetStringIcon(base.ContextId));
                base.IconView.IconColor = base.CurrentTheme.TextTypeColor.Native;
            }
            else if (castedItem.Spec.DisplayType == DashboardDataType.Number)
            {
                base.IconView.SetIcon(EMIcons.Icons().GetNumericIcon(base.ContextId));
                base.IconView.IconColor = base.CurrentTheme.NumericTypeColor.Native;
            }
            else
            {
                base.IconView.SetIcon(EMIcons.Icons().GetDateIcon(base.ContextId));
                base.IconView.IconColor = base.CurrentTheme.DateTypeColor.Native;
            }
            // Render runs only after the icon and colour are set, so both take effect.
            base.IconView.Render(true);

            string cleanedText = castedItem.Spec.DisplayCaption;
            base.TextLabel.SetText(cleanedText);

            // For example, an identifier of Sales shows as [Sales] next to the caption.
            _bracketLabel.SetText("[" + castedItem.Spec.Identifier + "]");
        }

        public override bool HasLeftContent
        {
            get
            {
                return true;
            }
        }

        protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            // If LayoutIcon returns false, the base class lays out the left area instead.
            if (!base.LayoutIcon(base.IconView, 0, index, x, guide))
            {
                base.LayoutLeftContentArea(index, x, guide);
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            // The base class places the caption first; the bracket label is then drawn over the
            // right end of the same area.
            base.LayoutCenterContentArea(x, w, h, guide);
            _bracketLabel.CalculateSizeToFit();
            double labelW = _bracketLabel.GetCalculatedWidth();
            double labelH = _bracketLabel.GetCalculatedHeight();
            // The label sits Padding10 in from the right edge and is centred vertically. For
            // example, x=50, w=200, labelW=60 and padding 10 give x=180; h=44 and labelH=20 give
            // y=12.
            this.MeasureView(_bracketLabel, x + (w - labelW - base.CurrentTheme.Padding10), (h - labelH) / 2, labelW, labelH);
        }
    }
}
