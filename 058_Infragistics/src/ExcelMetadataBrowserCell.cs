using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Description cell of the spreadsheet setup screen. Shows a check box
    /// to set whether the first row holds the column titles.
    /// </summary>
    public class ExcelMetadataBrowserCell : MetadataBrowserCellBase, CPCheckedItemStateDelegate
    {
        #region Vars

        CPGridViewItemCheckBoxCell _firstRowHasTitlesCell;
        /// <summary>
        /// Set during layout, so the height reported before the first layout does not include the
        /// check box row.
        /// </summary>
        double _cellHeight; // Bottom area height to be displayed for a specific item ( the only one showing it )
        bool _firstRowHasTitles;

        #endregion

        #region Initialization

        /// <summary>
        /// The checked state is given at construction; later toggles are written back into this
        /// field and reported to the notification delegate.
        /// </summary>
        public ExcelMetadataBrowserCell(string contextId, string identifier, string setupDescription, 
            string title, string subTitle, string providerKey, string resourceProvider, bool firstRowHasTitles,
            MetadataItem metadataItem, BaseDataSource resourceSource, ExecutionBlock changeDataSourceClicked)
            : base(contextId, identifier, setupDescription, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataForVis), title, subTitle, providerKey, resourceProvider, null, metadataItem, resourceSource, null)
        {
            _firstRowHasTitles = firstRowHasTitles;

            _firstRowHasTitlesCell = new CPGridViewItemCheckBoxCell(ContextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, "FirstRowHasTitles");
            _firstRowHasTitlesCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TheFirstRowHasTitles));
            _firstRowHasTitlesCell.EditMode = CPGridViewCheckBoxEditMode.OnAccessoryTap;
            // Toggling the check box must not select the row, so the sheet or range selection
            // stays the same.
            _firstRowHasTitlesCell.CheckedStateSelectsCell = false;
            _firstRowHasTitlesCell.CheckedStateDelegate = this;
            _firstRowHasTitlesCell.Enable();
            // Asks the check box for its initial state, which IsCellChecked answers from the value
            // passed in.
            _firstRowHasTitlesCell.EnsureChecked(_firstRowHasTitlesCell.EditMode);

            _firstRowHasTitlesCell.SetCornerRadius(0);
            UIUtility.SetAccessibilityName(_firstRowHasTitlesCell, "checkBox_FirstRowLabels");

            AddSubview(_firstRowHasTitlesCell);
        }

        #endregion
        #region Measurement/Layout

        public override void LayoutBottomArea(double x, double y, double w, double h)
        {
            _cellHeight = CurrentTheme.LargeHitSize;

            // The check box row begins one density-scaled unit below the top of the bottom area,
            // leaving room for a separator.
            MeasureView(_firstRowHasTitlesCell, x, y + NativeUIUtility.Utility().Densify(1), w, _cellHeight);
        }

        public override double GetCalculatedHeight()
        {
            // Adds the check box row and its one-unit gap to the base height; this matches the
            // offsets used in LayoutBottomArea.
            return base.GetCalculatedHeight() + _cellHeight + NativeUIUtility.Utility().Densify(1);
        }

        #endregion

        #region CPCheckedItemStateDelegate delegate implementation
        /// <summary>
        /// Allows to take action when the check state was changed
        /// </summary>
        /// <param name="cell">The cell to retrieve the state for</param>
        /// <param name="isSelected">The new state of the selection</param>
        public void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
        {
            // Only Checked counts as true; any other state, including an indeterminate one, is
            // sent as false.
            _firstRowHasTitles = isSelected == CPCheckedState.Checked;
            NotificationDelegate.ActionOccurred(RPExcelMetadataBrowserViewController.FirstRowHasTitlesParameter, isSelected == CPCheckedState.Checked);
        }

        /// <summary>
        /// Allows to retrieve an item check box current state. Called when cell is rendered
        /// </summary>
        /// <param name="cell">The cell to retrieve the state for</param>
        /// <returns>the state of the selection</returns>
        public CPCheckedState IsCellChecked(CPGridViewItemCheckBoxCell cell)
        {
            // Gives the stored value, so when the cell is drawn again the box keeps the state the
            // user last set.
            if (_firstRowHasTitles)
                return CPCheckedState.Checked;
            else return CPCheckedState.NotChecked;
        }
        #endregion
    }
}
