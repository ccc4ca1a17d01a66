/*
 * A settings row that picks a color from the item's Colors list, in one of two modes fixed at
 * construction. Inline mode builds a color list view in the constructor, lays it out at the right
 * of the row and hides the drop-down. Popup mode shows the current color on the drop-down button
 * and builds a fresh color list inside a popup on every click. Both modes report a pick through
 * ColorChanged. It stores the index in ColorIndex, calls ItemClickedAction, and closes the popup
 * if one was opened.
 */
using System;
using System.Windows;

using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPEditorSettingsColorCell : RPEditorSettingsDropDownCell
    {
        private CPColorListView _colorPicker;
        private String _colorPickerPopupId;
        /// <summary>
        /// Chosen once in the constructor and never changed. It decides whether _colorPicker exists
        /// from the start or is created per click.
        /// </summary>
        private bool _showPopupPicker;

        public RPEditorSettingsColorCell(String contextId, String identifier, bool showPopupPicker) : base(contextId, identifier)
        {
            this._showPopupPicker = showPopupPicker;
            if (!this._showPopupPicker)
            {
                this._colorPicker = new CPColorListView(this.ContextId, this.CurrentTheme.Colors, () =>
                {
                    this.ColorChanged();
                });
                this._colorPicker.ColumnSpacing = this.CurrentTheme.Padding10;
                // Inline mode starts at four columns. DataSet lowers this when there are fewer
                // colors.
                this._colorPicker.NumberOfColumns = 4;
                this._colorPicker.ItemHeight = this.CurrentTheme.SmallHitSize;
                this.ContentContainer.AddSubview(this._colorPicker);
            }
        }

        private void ColorChanged()
        {
            if (this.Data != null)
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;
                // The picker's selected index is written into the item before the click action
                // runs.
                info.ColorIndex = this._colorPicker.GetColorIndex();
                info.ItemClickedAction(info);
            }
            if (this._colorPickerPopupId != null)
            {
                CPPopupManager.Manager(this.ContextId).ClosePopup(this._colorPickerPopupId, true);
            }
        }

        protected override void HandleClick(double x, double y)
        {
            //To take of the case when the user calls this from a bottom editor panel
            if (!this._showPopupPicker) { 
                // Inline mode ignores row clicks, because selection happens in the embedded list.
                return;
            }
            this._colorPicker = new CPColorListView(this.ContextId, this.CurrentTheme.Colors, () =>
            {
                this.ColorChanged();
            });
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;
            this._colorPicker.SetColors(info.Colors);
            this._colorPicker.SetColorAtIndex(info.ColorIndex);
            this._colorPicker.ColumnSpacing = this.CurrentTheme.Padding10;
            // With fewer colors than the default column count, columns shrink to match. For
            // example, 3 colors give 3 columns; otherwise 4 are used.
            if(info.Colors.Length < this._colorPicker.NumberOfColumns)
            {
                this._colorPicker.NumberOfColumns = info.Colors.Length;
            }
            else
            {
                this._colorPicker.NumberOfColumns = 4;
            }
            this._colorPicker.ItemHeight = this.CurrentTheme.SmallHitSize;
            this._colorPicker.SidePadding = this.CurrentTheme.Padding10;
            // The popup size follows the column count, and its height follows the computed width.
            double popupWidth = this._colorPicker.CalculateWidth(this._colorPicker.NumberOfColumns);
            double popupHeight = this._colorPicker.CalculateHeight(popupWidth);
            // The popup is anchored to the drop-down button and opens to its right. Its id is kept
            // so that ColorChanged can close it.
            this._colorPickerPopupId = CPPopupManager.ShowContentPopup(this.Button, this.Button, this._colorPicker, popupWidth, popupHeight, CPPopupPosition.Right, null, null);
        }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            if (this._showPopupPicker)
            {
                return this.BaseTextLabelAreaChanged(x, y, w, h);
            }
            // Width is n item squares plus n + 1 gaps. For example, 4 columns with ItemHeight 30
            // and spacing 10 give 120 + 50 = 170.
            double colorPickerWidth = this._colorPicker.NumberOfColumns * this._colorPicker.ItemHeight + (this._colorPicker.NumberOfColumns + 1) * this._colorPicker.ColumnSpacing;
            // Row spacing centers a single row vertically. For example, h = 50 with ItemHeight 30
            // gives 10.
            this._colorPicker.RowSpacing = (int)((h - this._colorPicker.ItemHeight) / 2);
            this.ContentContainer.MeasureView(this._colorPicker, x + w - colorPickerWidth, 0, colorPickerWidth, h);
            // The label keeps what is left after the picker and one more column gap.
            w = w - colorPickerWidth - this._colorPicker.ColumnSpacing;
            return w;
        }

        /// <summary>
        /// Gives the override above a way to reach the drop-down cell's own label layout.
        /// </summary>
        private double BaseTextLabelAreaChanged(double x, double y, double w, double h)
        {
            return base.TextLabelAreaChanged(x, y, w, h);
        }

        protected override void DataSet()
        {
            base.DataSet();
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;
            if (this._showPopupPicker)
            {
                // The button shows the color at ColorIndex, so ColorIndex must be a valid index
                // into Colors.
                this.SetButtonIcon(info.Colors[info.ColorIndex], UIPathIcons.Icons().GetFilledCircleIcon());
                this.ShowDropDown();
            }
            else
            {
                this.HideDropDown();
                this._colorPicker.SetColors(info.Colors);
                this._colorPicker.SetColorAtIndex(info.ColorIndex);
                // The column count is reduced to the number of colors when there are fewer colors
                // than columns.
                if(info.Colors.Length < this._colorPicker.NumberOfColumns)
                {
                    this._colorPicker.NumberOfColumns = info.Colors.Length;
                }
            }
        }
        
    }
}
