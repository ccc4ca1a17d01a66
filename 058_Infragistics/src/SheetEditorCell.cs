/*
 * Check-box cell showing an export item's title followed by an edit icon. DataSet fills the label
 * and check state from the item's info. A click opens a text editor popup prefilled with the
 * current title. A non-empty result is written back to the item and the label, the popup is
 * closed, and the cell is laid out again.
 */
using System;
using Infragistics.Shared;

namespace Infragistics
{
    /// <summary>
    ///  Displays a cell in the RVDrawerSheetEditor list
    /// </summary>
    public class SheetEditorCell : CPGridViewItemCheckBoxCell
    {
        private double _smallPadding;
        private PathIconView _editIcon;
        private string _popupId;

        public SheetEditorCell(string contextId, string identifier) : base(contextId, CPTheme.ItemGuideStyleMedium, identifier)
        {
            _smallPadding = NativeUIUtility.Utility().Densify(5);

            SetCornerRadius(0);
            IsRadioButton = false;
            EditMode = CPGridViewCheckBoxEditMode.CHECK_BOX;
            IgnoreDisabledOpacity = true;
            SetOverflowVisiblity(false);
            // Checking the box does not also select the cell.
            CheckedStateSelectsCell = false;
            DisableBackgroundHighlights = true;

            _editIcon = new PathIconView(ContextId);
            _editIcon.SetIcon(EMIcons.Icons().GetEditIcon());
            _editIcon.SetIntColor(CurrentTheme.ForegroundColor.Color);
            _editIcon.ClipToBounds = true;
            ContentContainer.AddSubview(_editIcon);

            AddClickHandler(new PointExecutionBlock(delegate (double x, double y)
            {
                EditSheetName();
            }));
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            base.LayoutCenterContentArea(x, w, h, guide);

            // The icon sits just after the label text. For example, with x 10, label width 100 and
            // padding 5, iconX is 115; with h 40, the icon is a 20 by 20 square at y 10.
            double iconX = x + TextLabel.GetCalculatedWidth() + _smallPadding;
            double iconH = h / 2.0;
            double iconY = (h - iconH) / 2.0;
            ContentContainer.MeasureView(_editIcon, iconX, iconY, iconH, iconH, 0.2);
        }

        public void EditSheetName()
        {
            // The popup id is kept so the callback can close this popup.
            _popupId = CPPopupManager.ShowTextEditorPopup(ContentContainer,
                TextLabel.GetText(),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditVisualizationTitle),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel),
                EMIcons.Icons().GetEditIcon(),
                new StringBlock(delegate (string s)
            {
                string newName = s;

                // Empty input is ignored, and the popup stays open.
                if (!newName.Equals(""))
                {
                    ((RPExportItemInfo)Data).Title = newName;
                    TextLabel.SetText(newName);
                    CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
                    TriggerSizeChanged();
                }
            }));
        }

        protected override void DataSet()
        {
            base.DataSet();

            // Data is assumed to be an RPExportItemInfo; the cast throws if it is not.
            RPExportItemInfo info = (RPExportItemInfo)Data;

            TextLabel.SetText(info.Title);
            SetCheckedState(info.IsIncluded ? CPCheckedState.Checked : CPCheckedState.Unchecked);
        }
    }
}
