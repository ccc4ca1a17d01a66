/*
 * Edits export branding. The author and company text cells write their edits straight into the
 * context's RVBrandingInfo instance. A set of branding rows (org, team, reveal, custom) act as
 * radio choices keyed by the BRANDING_* values. _selectedBranding holds the current choice: each
 * change copies the chosen color and logo into the dashboard export data, calls
 * brandingChangedBlock and re-syncs every checkbox through UpdateBrandingCheckedStates, which also
 * requests relayout. The custom row stays hidden behind a "custom branding" add button until the
 * custom info has a color or logo.
 */
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPBrandingSettingsView : CPViewBase, CPCheckedItemStateDelegate
    {
        /// <summary>
        /// These values serve both as the branding cells' Data and as indices into _brandingList.
        /// </summary>
        public static readonly int BRANDING_ORG = 0;
        public static readonly int BRANDING_TEAM = 1;
        public static readonly int BRANDING_REVEAL = 2;
        public static readonly int BRANDING_CUSTOM = 3;

        private RPExportDashboardObject _dashboardData;
        private RPEditorSettingsTextInputCell _authorItem;
        private RPEditorSettingsTextInputCell _companyItem;
        private RPExportBrandingCell _teamCell;
        private RPExportBrandingCell _revealCell;
        private RPExportBrandingCell _orgCell; 
        private RPExportBrandingCell _customCell;
        private CPIconLabelButton _newCustomSetting;

        /// <summary>
        /// Index of the chosen branding; every checkbox is derived from it.
        /// </summary>
        private int _selectedBranding;
        private CPList _brandingList;
        private ObjectBlock _brandingChangedBlock;

        public RPBrandingSettingsView(string contextId, RPExportDashboardObject dashboardData,
            string workspaceId, int selectedBranding, ObjectBlock brandingChangedBlock) : base(contextId)
        {
            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            _dashboardData = dashboardData;
            _brandingChangedBlock = brandingChangedBlock;
            ClipToBounds = true;

            _authorItem = new RPEditorSettingsTextInputCell(ContextId, CPTheme.ItemGuideStyleMedium, "author");
            RPEditorSettingsInfo authorInfo = new RPEditorSettingsInfo();
            // Shows the context-wide branding name; the click action below writes the edited
            // string back to the same place.
            authorInfo.DisplayString = RVBrandingInfo.Instance(ContextId).Name;
            authorInfo.DisplayNameLocalizationKey = EMLocalizationKeys.Author;
            authorInfo.ItemClickedAction = new ObjectBlock((object i) =>
                {   
                    RPEditorSettingsInfo newAuthorInfo = (RPEditorSettingsInfo)i;
                    RVBrandingInfo.Instance(ContextId).Name = newAuthorInfo.DisplayString;
                });
            _authorItem.Data = authorInfo;
            AddSubview(_authorItem);

            // Read once here; it supplies both the company field and the custom entry in
            // _brandingList.
            RVCustomBrandingInfo brandingInfo = RVBrandingInfo.Instance(ContextId).CustomBrandingInfo;
            _companyItem = new RPEditorSettingsTextInputCell(ContextId, CPTheme.ItemGuideStyleMedium, "company");
            RPEditorSettingsInfo companyInfo = new RPEditorSettingsInfo();
            companyInfo.DisplayString = brandingInfo.BrandingCompany;
            companyInfo.DisplayNameLocalizationKey = EMLocalizationKeys.Company;
            companyInfo.ItemClickedAction = new ObjectBlock((object i) =>
             {
                 RPEditorSettingsInfo newCompanyInfo = (RPEditorSettingsInfo)i;
                 RVBrandingInfo.Instance(ContextId).CustomBrandingInfo.BrandingCompany = newCompanyInfo.DisplayString;
             });
            _companyItem.Data = companyInfo;
            AddSubview(_companyItem);

            _brandingList = new CPList();
            // Only the custom branding info is in the list; empty placeholders keep it at
            // index BRANDING_CUSTOM (3).
            for (int i = 0; i < BRANDING_CUSTOM; i++)
            {
                _brandingList.Add(null);
            }
            _brandingList.Add(brandingInfo);

            // Runs when the custom cell produces a new RVCustomBrandingInfo. It replaces the
            // context's custom info, copies its color and bitmap-converted logo into the export
            // data, and makes custom the selection.
            _customCell = new RPExportBrandingCell(ContextId, "custom", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Custom), brandingInfo, new ObjectBlock((object o) =>
              {
                  RVCustomBrandingInfo newInfo = (RVCustomBrandingInfo)o;
                  RVBrandingInfo.Instance(ContextId).CustomBrandingInfo = newInfo;
                  _dashboardData.Color = newInfo.BrandingColor;
                  _dashboardData.Logo = NativeImageUtility.ConvertImageToBitmap(newInfo.BrandingLogo);
                  // The callback receives the custom selection, because _selectedBranding is
                  // updated first.
                  _selectedBranding = BRANDING_CUSTOM;
                  _brandingChangedBlock(_selectedBranding);
                  UpdateBrandingCheckedStates();
                  // Relayout lets SizeChanged swap the add button for the custom row now that a
                  // color or logo may exist.
                  TriggerSizeChanged();
              }));
            // The custom cell's Data is 3, which is how the checked-state delegate methods
            // identify it.
            _customCell.Data = BRANDING_CUSTOM;
            _customCell.CheckedStateDelegate = this;
            AddSubview(_customCell);

            _newCustomSetting = new CPIconLabelButton(ContextId,
                CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Flat);
            _newCustomSetting.SetIcon(EMIcons.Icons().GetPlusIcon());
            _newCustomSetting.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomBranding));
            _newCustomSetting.AddClickHandler(new PointExecutionBlock((double x, double y) =>
            {
                // Creating a new brand is handed to the custom cell, which then reports through
                // the block given above.
                _customCell.NewCustomBrand(_newCustomSetting);
            }));
            AddSubview(_newCustomSetting);

            // Reports the initial selection once during construction, so brandingChangedBlock must
            // be non-null.
            _selectedBranding = selectedBranding;
            _brandingChangedBlock(_selectedBranding);
            UpdateBrandingCheckedStates();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double br = CurrentTheme.Padding10;
            // Every row uses the author cell's height. With cellHeight 48 and br 10, author is at
            // 0, company at 48, and the next row at 106.
            double cellHeight = _authorItem.GetCalculatedHeight();
            MeasureView(_authorItem, 0, 0, w, cellHeight);
            double y = cellHeight;
            MeasureView(_companyItem, 0, y, w, cellHeight);
            y = y + cellHeight + br;
            // The org, team and reveal rows each take a row only when their cell exists.
            if (_orgCell != null)
            {
                MeasureView(_orgCell, 0, y, w, cellHeight);
                y = y + cellHeight;
            }
            if (_teamCell != null)
            {
                MeasureView(_teamCell, 0, y, w, cellHeight);
                y = y + cellHeight;
            }
            if (_revealCell != null)
            {
                MeasureView(_revealCell, 0, y, w, cellHeight);
                y = y + cellHeight;
            }

            // Visibility is recomputed on each layout: while the custom info has no color or logo,
            // the add button shows and the custom cell hides.
            _newCustomSetting.IsHidden = RVBrandingInfo.Instance(ContextId).CustomBrandingInfo.HasColorOrLogo;
            _customCell.IsHidden = !_newCustomSetting.IsHidden;
            if (!_customCell.IsHidden)
            {
                MeasureView(_customCell, 0, y, w, cellHeight);
            }
            else
            {
                _newCustomSetting.CalculateSizeToFit();
                double customHeight = _newCustomSetting.GetCalculatedHeight();
                // The button keeps its natural size, is indented by br and is centered vertically
                // in the row; a 48 row with a 32 button sits 8 below y.
                MeasureView(_newCustomSetting, br, y + (cellHeight-customHeight)/2, _newCustomSetting.GetCalculatedWidth(), customHeight);
            }
        }

        public override double GetCalculatedHeight()
        {
            {
                double br = CurrentTheme.Padding10;
                double cellHeight = _authorItem.GetCalculatedHeight();
                // Padding plus six rows when the team cell exists, else five; with br 10 and
                // cellHeight 48 that is 298 or 250.
                return br +cellHeight * (_teamCell != null ? 6 : 5);
            }
        }

        /// <summary>
        /// The cell's Data is the selection index. The RVCustomBrandingInfo at that index in
        /// _brandingList supplies the color and logo. Checkboxes are synced before the block is
        /// called.
        /// </summary>
        public void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
        {
            _selectedBranding = (int)cell.Data;
            RVCustomBrandingInfo info = (RVCustomBrandingInfo)_brandingList[_selectedBranding];
            _dashboardData.Color = info.BrandingColor;
            _dashboardData.Logo = NativeImageUtility.ConvertImageToBitmap(info.BrandingLogo);
            UpdateBrandingCheckedStates();
            _brandingChangedBlock(_selectedBranding);
        }

        public CPCheckedState IsCellChecked(CPGridViewItemCheckBoxCell cell)
        {
            // A cell is checked only when its Data equals the current selection.
            return _selectedBranding == (int)cell.Data ? CPCheckedState.Checked : CPCheckedState.Unchecked;
        }

        /// <summary>
        /// Null cells are skipped, so only the rows that exist are updated.
        /// </summary>
        private void UpdateBrandingCheckedStates()
        {
            if (_orgCell != null)
            {
                _orgCell.CheckBox.SetChecked(_selectedBranding == BRANDING_ORG ?
                    CPCheckedState.Checked : CPCheckedState.Unchecked);
            }
            if (_teamCell != null)
            {
                _teamCell.CheckBox.SetChecked(_selectedBranding == BRANDING_TEAM ?
                    CPCheckedState.Checked : CPCheckedState.Unchecked);
            }
            if (_revealCell != null)
            {
                _revealCell.CheckBox.SetChecked(_selectedBranding == BRANDING_REVEAL ?
                    CPCheckedState.Checked : CPCheckedState.Unchecked);
            }
            if (_customCell != null)
            {
                _customCell.CheckBox.SetChecked(_selectedBranding == BRANDING_CUSTOM ? 
                    CPCheckedState.Checked : CPCheckedState.Unchecked);
            }

            // Ends with relayout so SizeChanged re-evaluates which custom control is visible.
            TriggerSizeChanged();
        }
    }
}
