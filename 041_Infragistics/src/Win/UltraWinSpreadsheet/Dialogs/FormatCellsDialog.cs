/*
 * Drives the Format Cells dialog by binding WinForms controls to a FormatCellsDialogViewModel in
 * both directions. Control events write the user's choices into view-model properties, and the
 * view model's PropertyChanged events, along with those of its CellBorderInfo, push derived state
 * back into the controls and the preview spreadsheets. Setup waits for the first Shown event,
 * which localizes the dialog, removes the tabs the view model hides and selects the starting tab.
 * Each tab's controls are then built lazily the first time that tab is selected, guarded by a
 * per-tab flag. Nothing is committed until OK calls ApplySettings, and the dialog stays open if
 * the view model reports the apply as canceled.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Controls.Grids.Core;
using Infragistics.Documents.Excel;
using System.Resources;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Grids;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
	/// <summary>
	/// Format Cells Dialog
	/// </summary>
    internal partial class FormatCellsDialog : Form
    {
        #region Member Variables
        // FormatCellsDialog view model
        FormatCellsDialogViewModel _formatCellsDialogViewModel;

        // Strings that indicate the specific tab page
        string _numberTabKey;
        /// <summary>
        /// Like _numberTabKey, these hold the designer Name of each tab page. InitializeTabs
        /// captures them before any page is removed, so lookups and comparisons by name still work
        /// after the indices shift.
        /// </summary>
        string _alignmentTabKey;
        string _fontTabKey;
        string _borderTabKey;
        string _fillTabKey;
        string _protectionTabKey;

        // Preview Spreadsheet for Number tab
        UltraSpreadsheet _numberTabPreviewSpreadsheet;

        // Boolean for ignoring number of columns value Changed event while initializing for number Tab
        bool _ignoreNUmberOfColumnsValueChanged;

        // Boolean to indicate if UI controls in Font tab have been initialized
        bool _fontControlInitialized;

        // used for background color picker in fill tab
        ExcelColorPalette _fillBackgroundColorPalette;  

        // used for fill pattern color picker in fill tab
        ExcelColorPicker _fillPatternColorPicker;

        // Preview Spreadsheet for fill tab
        UltraSpreadsheet _fillTabPreviewSpreadsheet;

        // Preview Spreadsheet for border tab
        UltraSpreadsheet _borderTabPreviewSpreadsheet;

        // used for border line color picker in border tab
        ExcelColorPicker _borderLineColorPicker;

        // used for border line button control like the presets in border tab
        BorderLineButtonControl _borderLineButtonNonePreset;

        // used for border line button control like the presets in border tab
        BorderLineButtonControl _borderLineButtonOutlinePreset;

        // used for border line button control like the presets in border tab
        BorderLineButtonControl _borderLineButtonInsidePreset;

        // used for border line button control like the top border in border tab
        BorderLineButtonControl _borderLineButtonTopBorder;

        // used for border line button control like the inside horizontal border in border tab
        BorderLineButtonControl _borderLineButtonInsideHorizontalBorder;

        // used for border line button control like the bottom border in border tab
        BorderLineButtonControl _borderLineButtonBottomBorder;

        // used for border line button control like the diagonal up border in border tab
        BorderLineButtonControl _borderLineButtonDiagonalUpBorder;

        // used for border line button control like the left border in border tab
        BorderLineButtonControl _borderLineButtonLeftBorder;

        // used for border line button control like the inside vertical border in border tab
        BorderLineButtonControl _borderLineButtonInsideVerticalBorder;

        // used for border line button control like the right border in border tab
        BorderLineButtonControl _borderLineButtonRightBorder;

        // used for border line button control like the diagonal down border in border tab
        BorderLineButtonControl _borderLineButtonDiagonalDownBorder;

        // Boolean to indicate if UI controls in Number tab have been initialized
        bool _numberTabControlsInitialized;

        // Boolean to indicate if UI controls in Alignent tab have been initialized
        bool _alignmentTabControlsInitialized;

        // Boolean to indicate if UI controls in Font tab have been initialized
        bool _fontTabControlsInitialized;

        // Boolean to indicate if UI controls in Border tab have been initialized
        bool _borderTabControlsInitialized;

        // Boolean to indicate if UI controls in Fill tab have been initialized
        bool _fillTabControlsInitialized;

        // Boolean to indicate if UI controls in Protection tab have been initialized
        bool _protectionTabControlsInitialized;

        #endregion

        #region FormatCellsDialog Constructor
        /// <summary>
        /// Only builds the designer controls and stores the view model. The tab control stays
        /// hidden and no bindings exist until FormatCellsDialog_Shown runs InitializeUI.
        /// </summary>
        public FormatCellsDialog(FormatCellsDialogViewModel formatCellsDialogViewModel)
		{
			this.InitializeComponent();
			_formatCellsDialogViewModel = formatCellsDialogViewModel;
                        Shown += FormatCellsDialog_Shown;
		}
		#endregion

        #region Member methods
        private void ApplySettings()
        {
            // Commits the edited settings through the view model; FormatCellsDialog_OK_Click reads
            // the outcome from the view model's DialogResult afterwards.
            _formatCellsDialogViewModel.ApplySettings();
        }

        /// <summary>
        /// Builds one border button and wires both its Toggled and Clicked events to shared
        /// handlers that switch on ButtonType, so each handler ignores the types it does not map.
        /// The enabled argument defaults to true; only the inside preset and the inside edge
        /// buttons pass a view-model flag.
        /// </summary>
        private BorderLineButtonControl CreateBorderLineButtonControl(int width, int height, bool isToggleButton, BorderLineButtonControl.BorderLineButtonType buttonType, string name, bool enabled=true)
        {
            BorderLineButtonControl borderLineButtonControl = new BorderLineButtonControl() { Name = name, Width = width, Height = height, IsToggleButton = isToggleButton, ButtonType = buttonType };
            borderLineButtonControl.Toggled += BorderLineButton_Toggled;
            borderLineButtonControl.Clicked += BorderLineButton_Clicked;
            borderLineButtonControl.Enabled = enabled;
            return borderLineButtonControl;
        }

        private string GetResourceString(string name)
        {
            string text = SpreadsheetUtilities.GetResourceString(name);
            // Every caption set through this helper goes through AdjustMnemonics after lookup, so
            // access-key markers in resource text are treated the same way for all controls.
            text = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.AdjustMnemonics(text);
            return text;
        }

        private void InitializeAlignmentTabControls()
        {
            // Initialization runs once per dialog. The flag is set at the end, so later selections
            // of the Alignment tab return here without rebinding or attaching handlers a second
            // time.
            if (_alignmentTabControlsInitialized == true)
            {
                return;
            }
            LocalizeStringsForAlignmentTab();
            // Each combo gets its DataSource and initial SelectedItem before its
            // SelectedIndexChanged handler is attached, so filling the list and selecting the
            // current value does not write back into the view model. With no ValueMember set,
            // SelectedValue later returns the EnumWrapper item itself, which the handler casts.
            cmbHorizontalTextAlignment.DataSource = _formatCellsDialogViewModel.HorizontalCellAlignments;
            cmbHorizontalTextAlignment.SelectedItem =  EnumWrapper<HorizontalCellAlignment>.FindMatchingEnumEntryByValue(_formatCellsDialogViewModel.HorizontalCellAlignments, _formatCellsDialogViewModel.SelectedHorizontalCellAlignment);
            cmbHorizontalTextAlignment.SelectedIndexChanged += cmbHorizontalTextAlignment_SelectedIndexChanged;
            cmbVerticalTextAlignment.DataSource = _formatCellsDialogViewModel.VerticalCellAlignments;
            cmbVerticalTextAlignment.SelectedItem = EnumWrapper<VerticalCellAlignment>.FindMatchingEnumEntryByValue(_formatCellsDialogViewModel.VerticalCellAlignments, _formatCellsDialogViewModel.SelectedVerticalCellAlignment);
            cmbVerticalTextAlignment.SelectedIndexChanged += cmbVerticalTextAlignment_SelectedIndexChanged;
            // A negative Indent cannot be shown by the spinner, whose Minimum is 0 and Maximum
            // 1000, so its text is cleared instead. For example, -1 leaves the box blank while 3
            // shows 3.
            if (_formatCellsDialogViewModel.Indent < 0)
            {
                spinIndent.Text = ""; // To trigger UpDown to get to empty value state
            }
            else
            {
                spinIndent.Value = _formatCellsDialogViewModel.Indent;
            }
            spinIndent.ValueChanged += spinIndent_ValueChanged;
            // Nullable settings map to three check states; a null WrapText, for example, shows as
            // Indeterminate.
            SetCheckboxStateFromNullableBool(chkWrapText, _formatCellsDialogViewModel.WrapText);
            chkWrapText.CheckedChanged += chkWrapText_CheckedChanged;
            SetCheckboxStateFromNullableBool(TESTID_AT_ShrinkToFit, _formatCellsDialogViewModel.ShrinkToFit);
            TESTID_AT_ShrinkToFit.CheckedChanged += TESTID_AT_ShrinkToFit_CheckedChanged;
            // ShrinkToFit enablement is kept current later through the
            // IsShrinkToFitSelectionEnabled notification, whereas MergeCells enablement is read
            // only here.
            TESTID_AT_ShrinkToFit.Enabled = _formatCellsDialogViewModel.IsShrinkToFitSelectionEnabled;
            SetCheckboxStateFromNullableBool(TESTID_AT_MergeCells, _formatCellsDialogViewModel.MergeCells);
            TESTID_AT_MergeCells.CheckedChanged += TESTID_AT_MergeCells_CheckedChanged;
            TESTID_AT_MergeCells.Enabled = _formatCellsDialogViewModel.IsMergeCellsSelectionEnabled;
            _alignmentTabControlsInitialized = true;
        }

        private void InitializeBorderTabControls()
        {
            if (_borderTabControlsInitialized == true)
            {
                return;
            }
            LocalizeStringsForBorderTab();

            // The border preview is a CellBordersPreviewControl held in the UltraSpreadsheet
            // field, and it receives the view model itself. This dialog does not refresh it
            // afterwards.
            _borderTabPreviewSpreadsheet = new CellBordersPreviewControl(_formatCellsDialogViewModel) { Name = "TESTID_BT_BordersPreview" };
            _borderTabPreviewSpreadsheet.Font = this.Font;
            BT_PreviewPanel.Controls.Add(_borderTabPreviewSpreadsheet);
            _borderTabPreviewSpreadsheet.Dock = DockStyle.Fill;

            // As with the alignment combos, the list is filled and preselected before its handler
            // is attached.
            TESTID_BT_LineStyles.DataSource = _formatCellsDialogViewModel.CellBorderLineStyles;
            TESTID_BT_LineStyles.SelectedItem = EnumWrapper<CellBorderLineStyle>.FindMatchingEnumEntryByValue(_formatCellsDialogViewModel.CellBorderLineStyles, _formatCellsDialogViewModel.SelectedCellBorderLineStyle);
            TESTID_BT_LineStyles.SelectedIndexChanged += TESTID_BT_LineStyles_SelectedIndexChanged;

            _borderLineColorPicker = new ExcelColorPicker() { Name="TESTID_BT_LineColor"};
            _borderLineColorPicker.Dock = DockStyle.Fill;
            _borderLineColorPicker.DropDownStyle = DropDownStyle.DropDown;
            borderColorPanel.Controls.Add(_borderLineColorPicker);
            // The picker's palette comes from the shared theme color view model. The current line
            // color is turned into a palette key and wrapped with Color.FromName, so the picker's
            // Color carries that key as its Name. TESTID_BT_LineColor_ColorChanged later looks the
            // entry up by that same name.
            _borderLineColorPicker.InitializeFromViewModel(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel);
            _borderLineColorPicker.Color = Color.FromName(ExcelColorPickerUtils.GetPaletteColorKeyFromColor(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel, _formatCellsDialogViewModel.CellBorderLineColor));
            _borderLineColorPicker.ColorChanged += TESTID_BT_LineColor_ColorChanged;

            
            // Preset buttons are 50 by 50 and are not toggles, so they raise Clicked and drive
            // ApplyCellBorderPreset. The eight edge buttons are 40 by 40 toggles that raise
            // Toggled and drive ToggleCellBorderVisibility. The inside preset and the inside
            // horizontal and vertical edges start disabled when CellBorderInfo says those borders
            // are not editable.
            BT_NonePresetPanel.Controls.Add(_borderLineButtonNonePreset = CreateBorderLineButtonControl(50, 50, false, BorderLineButtonControl.BorderLineButtonType.NonePreset, "TESTID_BT_NonePreset"));
            BT_OutlinePresetPanel.Controls.Add(_borderLineButtonOutlinePreset = CreateBorderLineButtonControl(50, 50, false, BorderLineButtonControl.BorderLineButtonType.OutlinePreset, "TESTID_BT_OutlinePreset"));
            BT_InsidePresetPanel.Controls.Add(_borderLineButtonInsidePreset = CreateBorderLineButtonControl(50, 50, false, BorderLineButtonControl.BorderLineButtonType.InsidePreset, "TESTID_BT_InsidePreset", _formatCellsDialogViewModel.CellBorderInfo.IsInsideCellBordersEditable));
            BT_TopBorderPanel.Controls.Add(_borderLineButtonTopBorder = CreateBorderLineButtonControl(40, 40, true, BorderLineButtonControl.BorderLineButtonType.TopBorder, "TESTID_BT_AddTopLine"));
            BT_InsideHorzBorderPanel.Controls.Add(_borderLineButtonInsideHorizontalBorder = CreateBorderLineButtonControl(40, 40, true, BorderLineButtonControl.BorderLineButtonType.InsideHorizontalBorder, "TESTID_BT_AddInsideHorizontalLine", _formatCellsDialogViewModel.CellBorderInfo.IsInsideHorizontalCellBorderEditable));
            BT_BottomBorderPanel.Controls.Add(_borderLineButtonBottomBorder= CreateBorderLineButtonControl(40, 40, true, BorderLineButtonControl.BorderLineButtonType.BottomBorder, "TESTID_BT_AddBottomLine"));
            BT_DiagonalUpBorderPanel.Controls.Add(_borderLineButtonDiagonalUpBorder = CreateBorderLineButtonControl(40, 40, true, BorderLineButtonControl.BorderLineButtonType.DiagonalUpBorder, "TESTID_BT_AddDiagonalUpLine"));
            BT_LeftBorderPanel.Controls.Add(_borderLineButtonLeftBorder = CreateBorderLineButtonControl(40, 40, true, BorderLineButtonControl.BorderLineButtonType.LeftBorder, "TESTID_BT_AddLeftLine"));
            BT_InsideVertBorderPanel.Controls.Add(_borderLineButtonInsideVerticalBorder = CreateBorderLineButtonControl(40, 40, true, BorderLineButtonControl.BorderLineButtonType.InsideVerticalBorder, "TESTID_BT_AddInsideVerticalLine", _formatCellsDialogViewModel.CellBorderInfo.IsInsideVerticalCellBorderEditable));
            BT_RightBorderPanel.Controls.Add(_borderLineButtonRightBorder = CreateBorderLineButtonControl(40, 40, true, BorderLineButtonControl.BorderLineButtonType.RightBorder, "TESTID_BT_AddRightLine"));
            BT_DiagonalDownBorderPanel.Controls.Add(_borderLineButtonDiagonalDownBorder = CreateBorderLineButtonControl(40, 40, true, BorderLineButtonControl.BorderLineButtonType.DiagonalDownBorder, "TESTID_BT_AddDiagonalDownLine"));

            // Sets each toggle's checked state from CellBorderInfo now that all eight edge buttons
            // exist; later changes arrive through CellBorderInfo_PropertyChanged.
            UpdateBorderLineButtonsCheckedState();
            _borderTabControlsInitialized = true;
        }

        private void InitializeFillTabControls()
        {
            if (_fillTabControlsInitialized == true)
            {
                return;
            }

            LocalizeStringsForFillTab();

            _fillTabPreviewSpreadsheet = new UltraSpreadsheet();
            // The fill preview is a plain UltraSpreadsheet, configured by the helper with left and
            // center alignment and borders, then given the view model's preview fill.
            // FormatCellsDialogViewModel_PropertyChanged refreshes it when the pattern style,
            // background color or pattern color changes.
            SpreadsheetPreviewControlHelper.Initialize(_fillTabPreviewSpreadsheet, HorizontalCellAlignment.Left, VerticalCellAlignment.Center, drawBorders:true);
            SpreadsheetPreviewControlHelper.SetFill(_fillTabPreviewSpreadsheet, _formatCellsDialogViewModel.SelectedFillForPreview);
            
            TESTID_FILLT_PreviewPanel.Controls.Add(_fillTabPreviewSpreadsheet); 
            _fillTabPreviewSpreadsheet.Dock = DockStyle.Fill;

            // Initialize fill background color picker
            _fillBackgroundColorPalette = new ExcelColorPalette() { Name = "TESTID_FILLT_Background" };
            _fillBackgroundColorPalette.Dock = DockStyle.Fill;
            backgroundColorPanel.Controls.Add(_fillBackgroundColorPalette);
            _fillBackgroundColorPalette.InitializeFromViewModel(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel);
            // A null BackgroundColorInfo means no fill color: the palette is left without a
            // selection and the No Color button is highlighted LightBlue instead. Otherwise the
            // resolved workbook color becomes a palette key carried in the Color's Name.
            if (_formatCellsDialogViewModel.BackgroundColorInfo != null)
            {
                _fillBackgroundColorPalette.Color = Color.FromName(ExcelColorPickerUtils.GetPaletteColorKeyFromColor(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel, _formatCellsDialogViewModel.BackgroundColorInfo.GetResolvedColor(_formatCellsDialogViewModel.Workbook)));
            }
            _fillBackgroundColorPalette.ColorChanged += TESTID_FILLT_Background_ColorChanged;
            TESTID_FILLT_NoColor.BackColor = _formatCellsDialogViewModel.BackgroundColorInfo == null ? Color.LightBlue : Color.Transparent;
            // The No Color button is stretched to the palette's width after the palette has been
            // docked into its panel.
            TESTID_FILLT_NoColor.Width = _fillBackgroundColorPalette.Width;
            TESTID_FILLT_NoColor.Click += TESTID_FILLT_NoColor_Click;



            // Initialize fill pattern color picker
            _fillPatternColorPicker = new ExcelColorPicker() { Name="TESTID_FILLT_PatternColor"};
            _fillPatternColorPicker.Dock = DockStyle.Fill;
            _fillPatternColorPicker.DropDownStyle = DropDownStyle.DropDown;
            patternColorPanel.Controls.Add(_fillPatternColorPicker);
            _fillPatternColorPicker.InitializeFromViewModel(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel);
            // A null pattern color and one flagged IsAutomatic both show as the named color
            // "Automatic", which the pattern color handler recognizes by a lower-cased name
            // comparison.
            if (_formatCellsDialogViewModel.FillPatternColorInfo != null)
            {
                if (_formatCellsDialogViewModel.FillPatternColorInfo.IsAutomatic)
                {
                    _fillPatternColorPicker.Color = Color.FromName("Automatic");
                }
                else
                {
                    _fillPatternColorPicker.Color = Color.FromName(ExcelColorPickerUtils.GetPaletteColorKeyFromColor(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel, _formatCellsDialogViewModel.FillPatternColorInfo.GetResolvedColor(_formatCellsDialogViewModel.Workbook)));
                }
            }
            else
            {
                _fillPatternColorPicker.Color = Color.FromName("Automatic");
            }
            _fillPatternColorPicker.ColorChanged += TESTID_FILLT_PatternColor_ColorChanged;

            TESTID_FILLT_PatternStyle.DataSource = _formatCellsDialogViewModel.FillPatternStyles;
            TESTID_FILLT_PatternStyle.SelectedItem = EnumWrapper<FillPatternStyle>.FindMatchingEnumEntryByValue(_formatCellsDialogViewModel.FillPatternStyles, _formatCellsDialogViewModel.SelectedFillPatternStyle);
            TESTID_FILLT_PatternStyle.SelectedIndexChanged += TESTID_FILLT_PatternStyle_SelectedIndexChanged;

            _fillTabControlsInitialized = true;
        }

        private void InitializeFontTabControls()
        {
            if (_fontTabControlsInitialized == true)
            {
                return;
            }
            // The font tab is handled entirely by the font control, which takes its own view model
            // from the dialog's view model.
            spreadsheetFontControl1.Initialize(_formatCellsDialogViewModel.FontControlViewModel);
            _fontTabControlsInitialized = true;
        }

        private void InitializeNumberTabControls()
        {
            if (_numberTabControlsInitialized == true)
            {
                return;
            }
            LocalizeStringsForNumberTab();

            // The number preview shows the current cell value formatted with the resolved format
            // mask, left and center aligned, with borders.
            _numberTabPreviewSpreadsheet = new UltraSpreadsheet();
            SpreadsheetPreviewControlHelper.Initialize(_numberTabPreviewSpreadsheet, HorizontalCellAlignment.Left, VerticalCellAlignment.Center, drawBorders :true);
            SpreadsheetPreviewControlHelper.SetCellFormatMask(_numberTabPreviewSpreadsheet, _formatCellsDialogViewModel.SelectedFormatResolved);
            SpreadsheetPreviewControlHelper.SetCellValue(_numberTabPreviewSpreadsheet, _formatCellsDialogViewModel.CellValue);
            _numberTabPreviewSpreadsheet.Font = this.Font;
            TESTID_NT_PreviewPanel.Controls.Add(_numberTabPreviewSpreadsheet); 
            _numberTabPreviewSpreadsheet.Dock = DockStyle.Fill;

            
            // DisplayMember is set before DataSource so the list shows each category's
            // CategoryName from the first binding.
            TESTID_NT_Category.DisplayMember = "CategoryName";
            TESTID_NT_Category.DataSource = _formatCellsDialogViewModel.FormatCategories;
            // Here the handler is attached before SelectedItem is assigned. If that assignment
            // moves the selection, TESTID_NT_Category_SelectedIndexChanged pushes the category
            // into the view model's SelectedFormatCategory.
            TESTID_NT_Category.SelectedIndexChanged += TESTID_NT_Category_SelectedIndexChanged;
            TESTID_NT_Category.SelectedItem = _formatCellsDialogViewModel.SelectedFormatCategory;
            // This handler is attached before ProcessFormatCategoryChange fills the mask box, so
            // that fill also reaches the view model's CustomizedFormatMask.
            TESTID_NT_CustomizedFormatMask.TextChanged += TESTID_NT_CustomizedFormatMask_TextChanged;
            TESTID_NT_Formats.SelectedIndexChanged += TESTID_NT_Formats_SelectedIndexChanged;
            // Called directly so the category-dependent controls match the selected category even
            // when assigning SelectedItem changed nothing.
            ProcessFormatCategoryChange();
            // A DecimalPlaces of -1 marks a category without decimal places. Math.Max turns it
            // into 0 for the spinner, and ProcessFormatCategoryChange has already hidden the panel
            // that holds it.
            NumberOfColumns.Value = Math.Max(0, _formatCellsDialogViewModel.SelectedFormatCategory.DecimalPlaces);
            NumberOfColumns.ValueChanged += NumberOfColumns_ValueChanged;
            _numberTabControlsInitialized = true;
        }

        private void InitializeProtectionTabControls()
        {
            if (_protectionTabControlsInitialized == true)
            {
                return;
            }
            LocalizeStringsForProtectionTab();
            // Same pattern as the alignment tab: the state comes from the nullable bools first,
            // and the handlers are attached afterwards.
            SetCheckboxStateFromNullableBool(TESTID_PT_Locked, _formatCellsDialogViewModel.Locked);
            TESTID_PT_Locked.CheckedChanged += TESTID_PT_Locked_CheckedChanged;
            SetCheckboxStateFromNullableBool(TESTID_PT_Hidden, _formatCellsDialogViewModel.Hidden);
            TESTID_PT_Hidden.CheckedChanged += TESTID_PT_Hidden_CheckedChanged;
            _protectionTabControlsInitialized = true;
        }

        private void InitializeUI()
        {
            // Order matters here. The view-model subscriptions come first, then InitializeTabs
            // removes hidden tabs and sets SelectedIndex before the tab handler is attached. The
            // handler is therefore called directly at the end to build the initially selected
            // tab's controls and report that tab back.
            LocalizeStringsForDialog();
            _formatCellsDialogViewModel.PropertyChanged += FormatCellsDialogViewModel_PropertyChanged;
            _formatCellsDialogViewModel.CellBorderInfo.PropertyChanged += CellBorderInfo_PropertyChanged;
            InitializeTabs();
            mainTabControl.SelectedIndexChanged += MainTabControl_SelectedIndexChanged;
            MainTabControl_SelectedIndexChanged(mainTabControl, EventArgs.Empty);
        }

        private void InitializeTabs()
        {
            // Store the keys before we start removing the desired tabs
            _numberTabKey = mainTabControl.TabPages[0].Name;
            _alignmentTabKey = mainTabControl.TabPages[1].Name;
            _fontTabKey = mainTabControl.TabPages[2].Name;
            _borderTabKey = mainTabControl.TabPages[3].Name;
            _fillTabKey = mainTabControl.TabPages[4].Name;
            _protectionTabKey = mainTabControl.TabPages[5].Name;

            // Hide the tabs as desired and set the tab page text
            if (_formatCellsDialogViewModel.IsNumberTabVisible == false)
            {
                // Removal is by key because indices shift; after the Number tab is removed, for
                // example, Alignment moves from index 1 to index 0.
                mainTabControl.TabPages.RemoveByKey(_numberTabKey);
            }
            else
            {
                mainTabControl.TabPages[_numberTabKey].Text = GetResourceString("FormatCellsDialog_NumberTabCaption");
            }
            if (_formatCellsDialogViewModel.IsAlignmentTabVisible == false)
            {
                mainTabControl.TabPages.RemoveByKey(_alignmentTabKey);
            }
            else
            {
                mainTabControl.TabPages[_alignmentTabKey].Text = GetResourceString("FormatCellsDialog_AlignmentTabCaption");
            }
            if (_formatCellsDialogViewModel.IsFontTabVisible == false)
            {
                mainTabControl.TabPages.RemoveByKey(_fontTabKey);
            }
            else
            {
                mainTabControl.TabPages[_fontTabKey].Text = GetResourceString("FormatCellsDialog_FontTabCaption");
            }
            if (_formatCellsDialogViewModel.IsBorderTabVisible == false)
            {
                mainTabControl.TabPages.RemoveByKey(_borderTabKey);
            }
            else
            {
                mainTabControl.TabPages[_borderTabKey].Text = GetResourceString("FormatCellsDialog_BorderTabCaption");
            }
            if (_formatCellsDialogViewModel.IsFillTabVisible == false)
            {
                mainTabControl.TabPages.RemoveByKey(_fillTabKey);
            }
            else
            {
                mainTabControl.TabPages[_fillTabKey].Text = GetResourceString("FormatCellsDialog_FillTabCaption");
            }
            if (_formatCellsDialogViewModel.IsProtectionTabVisible == false)
            {
                mainTabControl.TabPages.RemoveByKey(_protectionTabKey);
            }
            else
            {
                mainTabControl.TabPages[_protectionTabKey].Text = GetResourceString("FormatCellsDialog_ProtectionTabCaption");
            }

            // The tab control is hidden in the designer and shown only now, after the unwanted
            // pages are gone and their captions are localized.
            mainTabControl.Visible = true;

            // Select the active tab
            TabControl.TabPageCollection tabPageCollection = mainTabControl.TabPages;
            // Maps the requested tab to its index among the remaining pages. With the Number and
            // Font tabs removed, for example, Border sits at index 1. A SelectedTab value outside
            // these six cases leaves the selection at its current index.
            switch (_formatCellsDialogViewModel.SelectedTab)
            {
                case FormatCellsDialogTab.Number:
                    mainTabControl.SelectedIndex = tabPageCollection.IndexOf(tabPageCollection[_numberTabKey]);
                    break;
                case FormatCellsDialogTab.Alignment:
                    mainTabControl.SelectedIndex = tabPageCollection.IndexOf(tabPageCollection[_alignmentTabKey]);
                    break;
                case FormatCellsDialogTab.Font:
                    mainTabControl.SelectedIndex = tabPageCollection.IndexOf(tabPageCollection[_fontTabKey]);
                    break;
                case FormatCellsDialogTab.Border:
                    mainTabControl.SelectedIndex = tabPageCollection.IndexOf(tabPageCollection[_borderTabKey]);
                    break;
                case FormatCellsDialogTab.Fill:
                    mainTabControl.SelectedIndex = tabPageCollection.IndexOf(tabPageCollection[_fillTabKey]);
                    break;
                case FormatCellsDialogTab.Protection:
                    mainTabControl.SelectedIndex = tabPageCollection.IndexOf(tabPageCollection[_protectionTabKey]);
                    break;
            }
        }

        private void LocalizeStringsForDialog()
        {
            // Only the dialog-level captions are localized up front; each tab's texts are
            // localized in its Initialize method on first selection.
            this.Text = GetResourceString("FormatCellsDialog_Title");
            TESTID_DIALOG_OK.Text = GetResourceString("FormatCellsDialog_OK");
            TESTID_DIALOG_Cancel.Text = GetResourceString("FormatCellsDialog_Cancel");
        }

        private void LocalizeStringsForAlignmentTab()
        {
            AT_TextAlignment.Text = GetResourceString("FormatCellsDialog_AlignmentTab_Text_TextAlignment");
            AT_Horizontal.Text = GetResourceString("FormatCellsDialog_AlignmentTab_Text_Horizontal");
            AT_Vertical.Text = GetResourceString("FormatCellsDialog_AlignmentTab_Text_Vertical");
            AT_Indent.Text = GetResourceString("FormatCellsDialog_AlignmentTab_Text_Indent");
            AT_TextControl.Text = GetResourceString("FormatCellsDialog_AlignmentTab_Text_TextControl");
            chkWrapText.Text = GetResourceString("FormatCellsDialog_AlignmentTab_Text_WrapText");
            TESTID_AT_ShrinkToFit.Text = GetResourceString("FormatCellsDialog_AlignmentTab_Text_ShrinkToFit");
            TESTID_AT_MergeCells.Text = GetResourceString("FormatCellsDialog_AlignmentTab_Text_MergeCells");
        }

        private void LocalizeStringsForBorderTab()
        {
            BT_Line.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_Line");
            BT_Style.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_Style");
            BT_Presets.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_Presets");
            BT_NonePreset.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_PresetNone");
            BT_OutlinePreset.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_PresetOutline");
            BT_InsidePreset.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_PresetInside");
            BT_Border.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_Border");
            BT_Color.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_Color");
            BT_Description.Text = GetResourceString("FormatCellsDialog_BorderTab_Text_Description");
        }

        private void LocalizeStringsForFillTab()
        {
            FILLT_BackgroundColor.Text = GetResourceString("FormatCellsDialog_FillTab_Text_BackgroundColor");
            FILLT_PatternColor.Text = GetResourceString("FormatCellsDialog_FillTab_Text_PatternColor");
            FILLT_PatternStyle.Text = GetResourceString("FormatCellsDialog_FillTab_Text_PatternStyle");
            FILLT_Sample.Text = GetResourceString("FormatCellsDialog_FillTab_Text_Sample");
            // The No Color caption comes from the theme color picker's resources rather than from
            // a Fill tab key.
            TESTID_FILLT_NoColor.Text = GetResourceString("SpreadsheetThemeColorPickerControl_Text_NoColor");
            
        }

        private void LocalizeStringsForNumberTab()
        {
            NT_Category.Text = GetResourceString("FormatCellsDialog_NumberTab_CategoryLabel");
            NT_Sample.Text = GetResourceString("FormatCellsDialog_NumberTab_SampleLabel");
            NT_DecimalPlaces.Text = GetResourceString("FormatCellsDialog_NumberTab_DecimalPlaces");
        }

        private void LocalizeStringsForProtectionTab()
        {
            TESTID_PT_Locked.Text = GetResourceString("FormatCellsDialog_ProtectionTab_Text_Locked");
            TESTID_PT_Hidden.Text = GetResourceString("FormatCellsDialog_ProtectionTab_Text_Hidden");
            TESTID_PT_Description.Text = GetResourceString("FormatCellsDialog_ProtectionTab_Text_Summary");
        }

        private void ProcessFormatCategoryChange()
        {
            // Every control here is derived from SelectedFormatCategory. The formats list shows
            // when AreFormatsVisible is set, the mask box only for custom categories, and the
            // header only when its text is non-empty.
            TESTID_NT_Formats.Visible = _formatCellsDialogViewModel.SelectedFormatCategory.AreFormatsVisible;
            TESTID_NT_CustomizedFormatMask.Visible = _formatCellsDialogViewModel.SelectedFormatCategory.IsCustom;
            TESTID_NT_FormatsHeader.Visible = !string.IsNullOrEmpty(_formatCellsDialogViewModel.SelectedFormatCategory.FormatsHeader);
            TESTID_NT_Description.Text = _formatCellsDialogViewModel.SelectedFormatCategory.Description;
            TESTID_NT_FormatsHeader.Text = _formatCellsDialogViewModel.SelectedFormatCategory.FormatsHeader;
            // Setting this text raises TextChanged, which, once attached, writes the same mask
            // back into the view model's CustomizedFormatMask.
            TESTID_NT_CustomizedFormatMask.Text = _formatCellsDialogViewModel.SelectedFormatResolved;
            // For example, DecimalPlaces 2 shows the decimal places panel and -1 hides it.
            NumberOfColumnsPanel.Visible = _formatCellsDialogViewModel.SelectedFormatCategory.DecimalPlaces > -1;
            // The list is refilled and its selection set to SelectedFormat only when the category
            // shows formats. Otherwise the list is hidden and its items are left as they were.
            if (_formatCellsDialogViewModel.SelectedFormatCategory.AreFormatsVisible == true)
            {
                ListViewHelper.AddFormatInfoItemsFromList(TESTID_NT_Formats, _formatCellsDialogViewModel.SelectedFormatCategory.Formats);
                ListViewHelper.SelectFormatInfoInListView(TESTID_NT_Formats, _formatCellsDialogViewModel.SelectedFormat);
            }
        }

        private void SetCheckboxStateFromNullableBool(CheckBox checkbox, bool? setting)
        {
            // Maps true to Checked, false to Unchecked and null to Indeterminate.
            if (setting.HasValue)
            {
                checkbox.CheckState = setting.Value ? CheckState.Checked : CheckState.Unchecked;
            }
            else
            {
                checkbox.CheckState = CheckState.Indeterminate;
            }
        }

        private void UpdateBorderLineButtonsCheckedState()
        {
            // Only the eight edge toggles carry a checked state; the three presets are plain
            // buttons and are not updated here.
            FormatCellsDialogBorderInfo cellBorderInfo = _formatCellsDialogViewModel.CellBorderInfo;
            _borderLineButtonTopBorder.IsChecked = cellBorderInfo.IsTopCellBorderVisible;
            _borderLineButtonInsideHorizontalBorder.IsChecked = cellBorderInfo.IsInsideHorizontalCellBorderVisible;
            _borderLineButtonBottomBorder.IsChecked = cellBorderInfo.IsBottomCellBorderVisible;
            _borderLineButtonDiagonalUpBorder.IsChecked = cellBorderInfo.IsDiagonalUpCellBorderVisible;
            _borderLineButtonLeftBorder.IsChecked = cellBorderInfo.IsLeftCellBorderVisible;
            _borderLineButtonInsideVerticalBorder.IsChecked = cellBorderInfo.IsInsideVerticalCellBorderVisible;
            _borderLineButtonRightBorder.IsChecked = cellBorderInfo.IsRightCellBorderVisible;
            _borderLineButtonDiagonalDownBorder.IsChecked = cellBorderInfo.IsDiagonalDownCellBorderVisible;
        }
        #endregion

        #region Event handlers
        private void BorderLineButton_Clicked(object sender, EventArgs e)
        {
            // Handles only the three preset types. Edge buttons reaching this handler fall to
            // default and do nothing, since their effect comes through Toggled.
            BorderLineButtonControl borderLineButtonControl = sender as BorderLineButtonControl;
            switch (borderLineButtonControl.ButtonType)
            {
                case BorderLineButtonControl.BorderLineButtonType.NonePreset:
                    _formatCellsDialogViewModel.ApplyCellBorderPreset(CellBorderPresetType.None);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.OutlinePreset:
                    _formatCellsDialogViewModel.ApplyCellBorderPreset(CellBorderPresetType.Outline);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.InsidePreset:
                    _formatCellsDialogViewModel.ApplyCellBorderPreset(CellBorderPresetType.Inside);
                    break;
                default:
                    break;
            }
        }

        private void BorderLineButton_Toggled(object sender, EventArgs e)
        {
            // Maps each of the eight edge button types to the matching CellBorderType so the view
            // model can flip that border's visibility. The buttons' checked states are refreshed
            // from CellBorderInfo when it raises PropertyChanged.
            BorderLineButtonControl borderLineButtonControl = sender as BorderLineButtonControl;
            switch (borderLineButtonControl.ButtonType)
            {
                case BorderLineButtonControl.BorderLineButtonType.TopBorder:
                    _formatCellsDialogViewModel.ToggleCellBorderVisibility(CellBorderType.Top);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.InsideHorizontalBorder:
                    _formatCellsDialogViewModel.ToggleCellBorderVisibility(CellBorderType.InsideHorizontal);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.BottomBorder:
                    _formatCellsDialogViewModel.ToggleCellBorderVisibility(CellBorderType.Bottom);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.DiagonalUpBorder:
                    _formatCellsDialogViewModel.ToggleCellBorderVisibility(CellBorderType.DiagonalUp);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.LeftBorder:
                    _formatCellsDialogViewModel.ToggleCellBorderVisibility(CellBorderType.Left);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.InsideVerticalBorder:
                    _formatCellsDialogViewModel.ToggleCellBorderVisibility(CellBorderType.InsideVertical);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.RightBorder:
                    _formatCellsDialogViewModel.ToggleCellBorderVisibility(CellBorderType.Right);
                    break;
                case BorderLineButtonControl.BorderLineButtonType.DiagonalDownBorder:
                    _formatCellsDialogViewModel.ToggleCellBorderVisibility(CellBorderType.DiagonalDown);
                    break;
                default:
                    break;
            }
        }

        private void CellBorderInfo_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Any property change on CellBorderInfo, whatever its name, re-syncs all eight edge
            // toggles rather than only the one that changed.
            UpdateBorderLineButtonsCheckedState();
        }

        private void chkWrapText_CheckedChanged(object sender, EventArgs e)
        {
            // CheckBox.Checked is true for both Checked and Indeterminate, so the view model
            // always receives a plain bool here.
            _formatCellsDialogViewModel.WrapText = chkWrapText.Checked;
        }

        private void cmbHorizontalTextAlignment_SelectedIndexChanged(object sender, EventArgs e)
        {
            // SelectedValue is the selected EnumWrapper because no ValueMember is set, and its
            // EnumValue is what the view model stores.
            _formatCellsDialogViewModel.SelectedHorizontalCellAlignment = ((EnumWrapper<HorizontalCellAlignment>)cmbHorizontalTextAlignment.SelectedValue).EnumValue;
        }

        private void cmbVerticalTextAlignment_SelectedIndexChanged(object sender, EventArgs e)
        {
            _formatCellsDialogViewModel.SelectedVerticalCellAlignment = ((EnumWrapper<VerticalCellAlignment>)cmbVerticalTextAlignment.SelectedValue).EnumValue;
        }

        /// <summary>
        /// Closing on Cancel comes from the button's DialogResult of Cancel, set in the designer.
        /// ApplySettings is not called on this path.
        /// </summary>
        private void FormatCellsDialog_Cancel_Click(object sender, EventArgs e)
        {

        }

        private void FormatCellsDialog_Load(object sender, EventArgs e)
        {

        }

        private void FormatCellsDialog_OK_Click(object sender, EventArgs e)
        {
            // Settings are applied first and the result is inspected afterwards. A Canceled result
            // shows the view model's error message under the localized dialog title and keeps the
            // dialog open; any other result closes it.
            ApplySettings();
            if (_formatCellsDialogViewModel.DialogResult.Canceled == true)
            {
                // The title is fetched from the core utilities directly, without the
                // AdjustMnemonics step that GetResourceString adds.
                MessageBox.Show(_formatCellsDialogViewModel.DialogResult.ErrorMessage, Infragistics.Controls.Grids.Core.SpreadsheetUtilities.GetResourceString(null, "FormatCellsDialog_Title", new object[0]), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1);
            }
            else
            {
                 this.Close();
            }
            
        }

        private void FormatCellsDialog_Shown(object sender, EventArgs e)
        {
            // Unsubscribing first means the one-time setup runs only on the first Shown, by which
            // point the form and its controls have been created.
            this.Shown -= FormatCellsDialog_Shown;
            InitializeUI();
        }

        private void FormatCellsDialogViewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Routes each view-model notification by property name; names not listed fall to
            // default and are ignored.
            switch (e.PropertyName)
            {
                case "SelectedFormatCategory":
                    ProcessFormatCategoryChange();
                    break;
                case "DecimalPlacesInSelectedNumberFormat":
                    // The same -1 convention applies: a DecimalPlacesInSelectedNumberFormat of -1
                    // hides the spinner's panel, and Math.Max shows 0 because the spinner cannot
                    // go below 0.
                    NumberOfColumnsPanel.Visible = _formatCellsDialogViewModel.DecimalPlacesInSelectedNumberFormat > -1;
                    // The flag brackets the programmatic assignment so
                    // NumberOfColumns_ValueChanged does not write the value straight back into the
                    // category's DecimalPlaces while the view model is the source of the change.
                    _ignoreNUmberOfColumnsValueChanged = true;
                    NumberOfColumns.Value = Math.Max(0, _formatCellsDialogViewModel.DecimalPlacesInSelectedNumberFormat);
                    _ignoreNUmberOfColumnsValueChanged = false;
                    // A new decimal count changes the resolved mask, so both the preview and the
                    // listed format entries are refreshed.
                    SpreadsheetPreviewControlHelper.SetCellFormatMask(_numberTabPreviewSpreadsheet, _formatCellsDialogViewModel.SelectedFormatResolved);
                    ListViewHelper.UpdateFormatInfoListItems(TESTID_NT_Formats, _formatCellsDialogViewModel.SelectedFormatCategory.Formats);
                    break;
                case "SelectedFormat":
                    // Assigning the mask box text raises TextChanged, which forwards the text to
                    // CustomizedFormatMask as well.
                    TESTID_NT_CustomizedFormatMask.Text = _formatCellsDialogViewModel.SelectedFormatResolved;
                    SpreadsheetPreviewControlHelper.SetCellFormatMask(_numberTabPreviewSpreadsheet, _formatCellsDialogViewModel.SelectedFormatResolved);
                    break;
                case "IsShrinkToFitSelectionEnabled":
                        TESTID_AT_ShrinkToFit.Enabled = _formatCellsDialogViewModel.IsShrinkToFitSelectionEnabled;
                    break;
                case "SelectedFillPatternStyle":
                case "BackgroundColorInfo":
                case "FillPatternColorInfo":
                    // All three fill properties refresh the preview; only a pattern style change
                    // also re-selects the matching combo entry.
                    if (e.PropertyName == "SelectedFillPatternStyle")
                    {
                        TESTID_FILLT_PatternStyle.SelectedItem = EnumWrapper<FillPatternStyle>.FindMatchingEnumEntryByValue(_formatCellsDialogViewModel.FillPatternStyles, _formatCellsDialogViewModel.SelectedFillPatternStyle);
                    }
                    SpreadsheetPreviewControlHelper.SetFill(_fillTabPreviewSpreadsheet, _formatCellsDialogViewModel.SelectedFillForPreview);
                    break;
                case "SelectedFormatResolved":
                    // An empty or null resolved mask leaves the preview with its previous mask.
                    if ((string.IsNullOrEmpty(_formatCellsDialogViewModel.SelectedFormatResolved) == false))
                    {
                        SpreadsheetPreviewControlHelper.SetCellFormatMask(_numberTabPreviewSpreadsheet, _formatCellsDialogViewModel.SelectedFormatResolved);
                    }
                    break;
                case "SelectedHorizontalCellAlignment":
                    // These cases keep the alignment combos and the indent spinner in step when
                    // the view model changes those values itself.
                    cmbHorizontalTextAlignment.SelectedItem = EnumWrapper<HorizontalCellAlignment>.FindMatchingEnumEntryByValue(_formatCellsDialogViewModel.HorizontalCellAlignments, _formatCellsDialogViewModel.SelectedHorizontalCellAlignment);
                    break;
                case "SelectedVerticalCellAlignment":
                    cmbVerticalTextAlignment.SelectedItem = EnumWrapper<VerticalCellAlignment>.FindMatchingEnumEntryByValue(_formatCellsDialogViewModel.VerticalCellAlignments, _formatCellsDialogViewModel.SelectedVerticalCellAlignment);
                    break;
                case "Indent":
                    spinIndent.Value = _formatCellsDialogViewModel.Indent;
                    break;
                default:
                    break;
            }
        }

        private void MainTabControl_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Starts as None, which remains the result when no tab is selected, for example when
            // every tab was removed.
            FormatCellsDialogTab newSelectedTab = FormatCellsDialogTab.None;
            if (mainTabControl.SelectedTab != null)
            {
                // Tabs are identified by the Name captured in InitializeTabs. The first selection
                // of each tab builds its controls, and later selections only report the tab.
                if (mainTabControl.SelectedTab.Name == _numberTabKey)
                {
                    InitializeNumberTabControls();
                    newSelectedTab = FormatCellsDialogTab.Number;
                }
                else if (mainTabControl.SelectedTab.Name == _alignmentTabKey)
                {
                    InitializeAlignmentTabControls();
                    newSelectedTab = FormatCellsDialogTab.Alignment;
                }
                else if (mainTabControl.SelectedTab.Name == _fontTabKey)
                {
                    InitializeFontTabControls();
                    newSelectedTab = FormatCellsDialogTab.Font;
                }
                else if (mainTabControl.SelectedTab.Name == _borderTabKey)
                {
                    InitializeBorderTabControls();
                    newSelectedTab = FormatCellsDialogTab.Border;
                }
                else if (mainTabControl.SelectedTab.Name == _fillTabKey)
                {
                    InitializeFillTabControls();
                    newSelectedTab = FormatCellsDialogTab.Fill;
                }
                else if (mainTabControl.SelectedTab.Name == _protectionTabKey)
                {
                    InitializeProtectionTabControls();
                    newSelectedTab = FormatCellsDialogTab.Protection;
                }
            }
            // The view model's SelectedTab is written only when it differs, so reselecting the
            // same tab makes no assignment.
            if (newSelectedTab != _formatCellsDialogViewModel.SelectedTab)
            {
                _formatCellsDialogViewModel.SelectedTab = newSelectedTab;
            }
        }

        private void NumberOfColumns_ValueChanged(object sender, EventArgs e)
        {
            // Suppressed while FormatCellsDialogViewModel_PropertyChanged sets the spinner itself.
            if (_ignoreNUmberOfColumnsValueChanged == false)
            {
                // Writes into the selected category object itself, not into a property of the view
                // model.
                _formatCellsDialogViewModel.SelectedFormatCategory.DecimalPlaces = (int)NumberOfColumns.Value;
            }
        }

        private void TESTID_AT_MergeCells_CheckedChanged(object sender, EventArgs e)
        {
            _formatCellsDialogViewModel.MergeCells = TESTID_AT_MergeCells.Checked;
        }

        private void TESTID_AT_ShrinkToFit_CheckedChanged(object sender, EventArgs e)
        {
            _formatCellsDialogViewModel.ShrinkToFit = TESTID_AT_ShrinkToFit.Checked;
        }

        private void spinIndent_ValueChanged(object sender, EventArgs e)
        {
            // The cast truncates the decimal Value; the designer limits that value to the range 0
            // through 1000.
            _formatCellsDialogViewModel.Indent = (int)spinIndent.Value;
        }

        private void TESTID_BT_LineColor_ColorChanged(object sender, EventArgs e)
        {
            // The picker's "Automatic" entry is recognized by name, ignoring case, and maps to
            // WorkbookColorInfo.Automatic. Any other name is looked up as a palette key.
            if ("automatic" == _borderLineColorPicker.Color.Name.ToLower())
            {
                _formatCellsDialogViewModel.CellBorderLineColorInfo = WorkbookColorInfo.Automatic;
                return;
            }
            PaletteEntry paletteEntry = ExcelColorPickerUtils.GetPaletteEntry(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel, _borderLineColorPicker.Color.Name);
            // A name with no matching palette entry leaves CellBorderLineColorInfo unchanged.
            if (paletteEntry != null)
            {
                _formatCellsDialogViewModel.CellBorderLineColorInfo  = paletteEntry.ColorInfo;
            }
        }

        private void TESTID_BT_LineStyles_SelectedIndexChanged(object sender, EventArgs e)
        {
            _formatCellsDialogViewModel.SelectedCellBorderLineStyle = ((EnumWrapper<CellBorderLineStyle>)TESTID_BT_LineStyles.SelectedValue).EnumValue;
        }

        private void TESTID_FILLT_Background_ColorChanged(object sender, EventArgs e)
        {
            // Same name-based mapping as the border line color, applied to BackgroundColorInfo.
            if ("automatic" == _fillBackgroundColorPalette.Color.Name.ToLower())
            {
                _formatCellsDialogViewModel.BackgroundColorInfo = WorkbookColorInfo.Automatic;
                return;
            }
            PaletteEntry paletteEntry = ExcelColorPickerUtils.GetPaletteEntry(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel, _fillBackgroundColorPalette.Color.Name);
            if (paletteEntry != null)
            {
                _formatCellsDialogViewModel.BackgroundColorInfo = paletteEntry.ColorInfo;
            }
            // Any palette choice other than Automatic clears the No Color highlight, even one
            // without a matching palette entry. The Automatic path returns before reaching this
            // line.
            TESTID_FILLT_NoColor.BackColor = Color.Transparent;
        }

        private void TESTID_FILLT_NoColor_Click(object sender, EventArgs e)
        {
            // The LightBlue highlight marks "no color" as the current background choice, the same
            // state InitializeFillTabControls shows for a null BackgroundColorInfo.
            TESTID_FILLT_NoColor.BackColor = Color.LightBlue;
            _formatCellsDialogViewModel.BackgroundColorInfo = null;
            // NoColorVersion goes up by one on every click, for example from 0 to 1, including
            // repeat clicks when BackgroundColorInfo is already null.
            _formatCellsDialogViewModel.NoColorVersion = _formatCellsDialogViewModel.NoColorVersion + 1;
        }

        private void TESTID_FILLT_PatternColor_ColorChanged(object sender, EventArgs e)
        {
            // Same Automatic and palette lookup as the other color handlers, applied to
            // FillPatternColorInfo.
            if ("automatic" == _fillPatternColorPicker.Color.Name.ToLower())
            {
                _formatCellsDialogViewModel.FillPatternColorInfo = WorkbookColorInfo.Automatic;
                return;
            }
            PaletteEntry paletteEntry = ExcelColorPickerUtils.GetPaletteEntry(_formatCellsDialogViewModel.ThemeColorPickerControlViewModel, _fillPatternColorPicker.Color.Name);
            if (paletteEntry != null)
            {
                _formatCellsDialogViewModel.FillPatternColorInfo = paletteEntry.ColorInfo;
            }
        }

        private void TESTID_FILLT_PatternStyle_SelectedIndexChanged(object sender, EventArgs e)
        {
            _formatCellsDialogViewModel.SelectedFillPatternStyle = ((EnumWrapper<FillPatternStyle>)TESTID_FILLT_PatternStyle.SelectedValue).EnumValue;
        }

        private void TESTID_NT_Category_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The as cast yields null when nothing is selected, and that null is passed on as the
            // selected category.
            _formatCellsDialogViewModel.SelectedFormatCategory = TESTID_NT_Category.SelectedItem as SpreadsheetDialogFormatCategory;
        }

        private void TESTID_NT_CustomizedFormatMask_TextChanged(object sender, EventArgs e)
        {
            // Fires both for typing and for programmatic updates from ProcessFormatCategoryChange
            // and from the SelectedFormat notification.
            _formatCellsDialogViewModel.CustomizedFormatMask = TESTID_NT_CustomizedFormatMask.Text;
        }

        private void TESTID_NT_Formats_SelectedIndexChanged(object sender, EventArgs e)
        {
            // ListView also raises SelectedIndexChanged while the old item is being deselected,
            // with no items selected, and the count check skips that case. Tag is read as a
            // SpreadsheetDialogFormat; any other Tag gives null.
            if (TESTID_NT_Formats.SelectedItems.Count > 0)
            {
                _formatCellsDialogViewModel.SelectedFormat = TESTID_NT_Formats.SelectedItems[0].Tag as SpreadsheetDialogFormat;
            }
        }

        private void TESTID_PT_Locked_CheckedChanged(object sender, EventArgs e)
        {
            // The sender is the Locked check box, since this handler is attached only to it. As
            // with the other check boxes, Indeterminate reads as true.
            _formatCellsDialogViewModel.Locked = ((CheckBox)sender).Checked;
        }

        private void TESTID_PT_Hidden_CheckedChanged(object sender, EventArgs e)
        {
            _formatCellsDialogViewModel.Hidden = ((CheckBox)sender).Checked;
        }
        #endregion
    }
}
