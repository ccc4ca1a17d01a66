/*
 * Binds the designer-built font dialog controls to a FontControlViewModel and keeps both sides in
 * step. Initialize fills the lists, check boxes and underline combo from the view model, then
 * hosts a preview UltraSpreadsheet and an ExcelColorPicker, and only then attaches the change
 * handlers. User edits flow from those handlers into view model properties. View model changes
 * come back through viewModel_PropertyChanged, which updates the matching control and redraws cell
 * A1 of the preview. The shared _settingIsNormalFont flag makes the other handlers ignore control
 * events raised while the Normal font check box is pushing its value, and Initialize must run
 * before any handler or PropertyChanged event fires.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Win.UltraWinSpreadsheet;
using Infragistics.Win.UltraWinSpreadsheet.Dialogs;
using System.Windows.Forms;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// A UserControl to show dialog for changing fonts in a worksheet.
    /// </summary>
    public partial class SpreadsheetFontControl : UserControl
    {
        /// <summary>
        /// Source and target of every value shown; null until Initialize assigns it.
        /// </summary>
        FontControlViewModel _viewModel;

        /// <summary>
        /// Construct an instance of SpreadsheetFontControl.
        /// </summary>
        public SpreadsheetFontControl()
        {
            // Builds only layout and default texts; no data, localized text or handlers exist
            // until Initialize is called.
            this.InitializeComponent();
        }

        /// <summary>
        /// Looks the text up by resource name and passes it through AdjustMnemonics before it
        /// becomes control text, since these labels carry access-key markers such as "&amp;Font:".
        /// </summary>
        private string GetResourceString(string name)
        {
            string result = Infragistics.Win.UltraWinSpreadsheet.SpreadsheetUtilities.GetResourceString(name);

            result = Core.SpreadsheetUtilities.AdjustMnemonics(result);

            return result;
        }

        /// <summary>
        /// Created in Initialize; cell A1 of its first worksheet is the preview cell, fetched again
        /// on each view model change.
        /// </summary>
        private UltraSpreadsheet _fontPreviewSpreadsheet;
        /// <summary>
        /// Created in Initialize and hosted in fontColorPanel; its Color is identified by Name,
        /// which maps to a palette entry or to "Automatic".
        /// </summary>
        private Infragistics.Win.UltraWinSpreadsheet.Dialogs.ExcelColorPicker _fontColorPicker;

        /// <summary>
        /// Order matters for each control: DataSource first so the item exists, then SelectedItem,
        /// then the handler. Attaching handlers last means filling in the initial values is not
        /// written back into the view model. PropertyChanged is subscribed before anything else.
        /// </summary>
        internal void Initialize(FontControlViewModel viewModel)
        {
            this.LocalizeStrings();

            _viewModel = viewModel;

            _viewModel.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.viewModel_PropertyChanged);

            _fontPreviewSpreadsheet = new UltraSpreadsheet()
            {
                Name = "FontPreviewControl"
            };

            SpreadsheetPreviewControlHelper.Initialize(_fontPreviewSpreadsheet, HorizontalCellAlignment.Center, VerticalCellAlignment.Center, true);
            // The preview shows the font on this single cell, centered by the helper call above.
            WorksheetCell cell = _fontPreviewSpreadsheet.Workbook.Worksheets[0].GetCell("A1");

            // update the cell only when the font name is not empty
            if (!String.IsNullOrEmpty(_viewModel.SelectedFontName))
            {
                // Skipped for a null or empty font name, leaving A1 as the helper set it up.
                _viewModel.UpdateFontPreviewCellFontInfo(cell);
            }
            // Fill makes the preview take the whole preview panel inside the Preview group box.
            _fontPreviewSpreadsheet.Dock = DockStyle.Fill;
            TESTID_FT_PreviewPanel.Controls.Add(_fontPreviewSpreadsheet);

            this.TESTID_FT_FontNames.DataSource = _viewModel.FontNames;
            this.TESTID_FT_FontNames.SelectedItem = _viewModel.SelectedFontName;
            this.TESTID_FT_FontNames.Enabled = _viewModel.IsFontNameSelectionEnabled;
            this.TESTID_FT_FontNames.SelectedIndexChanged += new System.EventHandler(this.TESTID_FT_FontNames_SelectedIndexChanged);

            this.TESTID_FT_FontStyles.DataSource = _viewModel.FontStyles;
            this.TESTID_FT_FontStyles.SelectedItem = _viewModel.SelectedFontStyle;
            this.TESTID_FT_FontStyles.SelectedIndexChanged += new System.EventHandler(this.TESTID_FT_FontStyles_SelectedIndexChanged);

            this.TESTID_FT_FontSizes.DataSource = _viewModel.FontSizes;
            // A size of -1 means no size to select, so the list is cleared rather than searched
            // for -1.
            if (-1 == _viewModel.SelectedFontSize)
            {
                this.TESTID_FT_FontSizes.SelectedItem = null;
            }
            else
            {
                this.TESTID_FT_FontSizes.SelectedItem = _viewModel.SelectedFontSize;
            }
            this.TESTID_FT_FontSizes.Enabled = _viewModel.IsFontSizeSelectionEnabled;
            this.TESTID_FT_FontSizes.SelectedIndexChanged += new System.EventHandler(this.TESTID_FT_FontSizes_SelectedIndexChanged);

            this.TESTID_FT_NormalFont.Checked = _viewModel.IsNormalFont;
            this.TESTID_FT_NormalFont.CheckedChanged += new System.EventHandler(this.TESTID_FT_NormalFont_CheckedChanged);

            this.cmbFontUnderlineStyles.DataSource = _viewModel.FontUnderlineStyles;
            this.cmbFontUnderlineStyles.SelectedItem = _viewModel.SelectedFontUnderlineStyle;
            this.cmbFontUnderlineStyles.SelectedIndexChanged += new System.EventHandler(this.cmbFontUnderlineStyles_SelectedIndexChanged);

            // A null Strikeout shows as an indeterminate box; the same mapping is used for
            // superscript and subscript below.
            this.SetCheckboxStateFromNullableBool(this.TESTID_FT_Strikethrough, _viewModel.Strikeout);
            this.TESTID_FT_Strikethrough.CheckedChanged += new System.EventHandler(this.TESTID_FT_Strikethrough_CheckedChanged);
            this.SetCheckboxStateFromNullableBool(this.TESTID_FT_Superscript, _viewModel.Superscript);
            // Superscript and subscript can be disabled independently of their checked state, as
            // the view model decides.
            this.TESTID_FT_Superscript.Enabled = _viewModel.IsSuperscriptSelectionEnabled;
            this.TESTID_FT_Superscript.CheckedChanged += new System.EventHandler(this.TESTID_FT_Superscript_CheckedChanged);
            this.SetCheckboxStateFromNullableBool(this.TESTID_FT_Subscript, _viewModel.Subscript);
            this.TESTID_FT_Subscript.Enabled = _viewModel.IsSubscriptSelectionEnabled;
            this.TESTID_FT_Subscript.CheckedChanged += new System.EventHandler(this.TESTID_FT_Subscript_CheckedChanged);

            // The picker is created at run time, not in the designer, and gets its name and
            // palette from the view model.
            _fontColorPicker = new Win.UltraWinSpreadsheet.Dialogs.ExcelColorPicker();
            _fontColorPicker.Name = "TESTID_FT_FontColor";
            _fontColorPicker.Dock = DockStyle.Fill;
            _fontColorPicker.DropDownStyle = Win.DropDownStyle.DropDown;
            this.fontColorPanel.Controls.Add(_fontColorPicker);
            _fontColorPicker.InitializeFromViewModel(_viewModel.ThemeColorPickerControlViewModel);

            // A null or automatic color info selects the picker's "Automatic" entry. Any other
            // color is turned into its palette key, and Color.FromName builds a named Color
            // carrying that key.
            if (_viewModel.SelectedFontColorInfo == null || _viewModel.SelectedFontColorInfo.IsAutomatic)
            {
                _fontColorPicker.Color = Color.FromName("Automatic");
            }
            else
            {
                _fontColorPicker.Color = Color.FromName(ExcelColorPickerUtils.GetPaletteColorKeyFromColor(_viewModel.ThemeColorPickerControlViewModel, _viewModel.SelectedFontColor));
            }
            // Attached after the initial Color is set, so that assignment is not sent back to the
            // view model.
            _fontColorPicker.ColorChanged += new System.EventHandler(this.TESTID_FT_FontColor_ColorChanged);
        }

        /// <summary>
        /// Replaces each designer default text with the localized resource string; a null control
        /// is left untouched.
        /// </summary>
        private void LocalizeStrings()
        {
            if (this.FT_FontName != null)
            {
                this.FT_FontName.Text = GetResourceString("SpreadsheetFontControl_FontLabel"); 
            }

            if (this.FT_FontStyle != null)
            {
                this.FT_FontStyle.Text = GetResourceString("SpreadsheetFontControl_FontStyleLabel");
            }

            if (this.FT_FontSize != null)
            {
                this.FT_FontSize.Text = GetResourceString("SpreadsheetFontControl_SizeLabel");
            }

            if (this.FT_Color != null)
            {
                this.FT_Color.Text = GetResourceString("SpreadsheetFontControl_ColorLabel");
            }

            if (this.TESTID_FT_NormalFont != null)
            {
                this.TESTID_FT_NormalFont.Text = GetResourceString("SpreadsheetFontControl_NormalFontLabel");
            }

            if (this.FT_Underline != null)
            {
                this.FT_Underline.Text = GetResourceString("SpreadsheetFontControl_UnderlineLabel");
            }

            if (this.FT_Effects != null)
            {
                this.FT_Effects.Text = GetResourceString("SpreadsheetFontControl_Text_Effects");
            }

            if (this.TESTID_FT_Strikethrough != null)
            {
                this.TESTID_FT_Strikethrough.Text = GetResourceString("SpreadsheetFontControl_StrikethroughLabel");
            }

            if (this.TESTID_FT_Superscript != null)
            {
                this.TESTID_FT_Superscript.Text = GetResourceString("SpreadsheetFontControl_SuperscriptLabel");
            }

            if (this.TESTID_FT_Subscript != null)
            {
                this.TESTID_FT_Subscript.Text = GetResourceString("SpreadsheetFontControl_SubscriptLabel");
            }

            if (this.FT_Preview != null)
            {
                this.FT_Preview.Text = GetResourceString("SpreadsheetFontControl_Text_Preview");
            }
        }

        /// <summary>
        /// Maps true to Checked, false to Unchecked and null to Indeterminate; for example, a null
        /// setting gives Indeterminate.
        /// </summary>
        private void SetCheckboxStateFromNullableBool(CheckBox checkbox, bool? setting)
        {
            if (setting.HasValue)
            {
                if (setting.Value)
                {
                    checkbox.CheckState = CheckState.Checked;
                }
                else
                {
                    checkbox.CheckState = CheckState.Unchecked;
                }
            }
            else
            {
                checkbox.CheckState = CheckState.Indeterminate;
            }
        }

        /// <summary>
        /// Each control handler returns early while the Normal font change is being applied, so
        /// control updates it causes are not written back.
        /// </summary>
        private void cmbFontUnderlineStyles_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this._settingIsNormalFont)
                return;

            // The combo's items come from FontUnderlineStyles, so SelectedItem is cast straight to
            // FontUnderlineStyle.
            _viewModel.SelectedFontUnderlineStyle = (FontUnderlineStyle)this.cmbFontUnderlineStyles.SelectedItem;
        }

        /// <summary>
        /// The picker name is compared in lower case against "automatic".
        /// WorkbookColorInfo.Automatic is assigned only when the view model is not already
        /// automatic, which avoids a needless PropertyChanged round trip. Any other name is looked
        /// up as a palette entry, and a name with no entry leaves the view model unchanged.
        /// </summary>
        private void TESTID_FT_FontColor_ColorChanged(object sender, EventArgs e)
        {
            if (this._settingIsNormalFont)
                return;

            // check if the color is automatic and set the info accordingly.
            if (_fontColorPicker.Color.Name.ToLower() == "automatic")
            {
                if (_viewModel.SelectedFontColorInfo == null || !(_viewModel.SelectedFontColorInfo.IsAutomatic))
                {
                    _viewModel.SelectedFontColorInfo = WorkbookColorInfo.Automatic;
                }
                return;
            }

            PaletteEntry entry = ExcelColorPickerUtils.GetPaletteEntry(_viewModel.ThemeColorPickerControlViewModel, _fontColorPicker.Color.Name);
            if (entry != null)
            {
                _viewModel.SelectedFontColorInfo = entry.ColorInfo;
            }
        }

        private void TESTID_FT_FontNames_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this._settingIsNormalFont)
                return;

            // SelectedItem is a string from FontNames, or null when nothing is selected.
            _viewModel.SelectedFontName = (string)this.TESTID_FT_FontNames.SelectedItem;
        }

        private void TESTID_FT_FontStyles_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this._settingIsNormalFont)
                return;

            _viewModel.SelectedFontStyle = (DialogFontStyleInfo)this.TESTID_FT_FontStyles.SelectedItem;
        }

        private void TESTID_FT_FontSizes_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this._settingIsNormalFont)
                return;

            // The list is bound to FontSizes, so SelectedItem is unboxed to int.
            _viewModel.SelectedFontSize = (int)this.TESTID_FT_FontSizes.SelectedItem;
        }

        /// <summary>
        /// True only for the duration of the IsNormalFont assignment below.
        /// </summary>
        private bool _settingIsNormalFont = false;

        /// <summary>
        /// The finally block clears the flag even if the view model setter throws; otherwise every
        /// other handler would stay muted.
        /// </summary>
        private void TESTID_FT_NormalFont_CheckedChanged(object sender, EventArgs e)
        {
            _settingIsNormalFont = true;
            try
            {
                _viewModel.IsNormalFont = this.TESTID_FT_NormalFont.Checked;
            }
            finally
            {
                _settingIsNormalFont = false;
            }
        }

        private void TESTID_FT_Strikethrough_CheckedChanged(object sender, EventArgs e)
        {
            if (this._settingIsNormalFont)
                return;

            _viewModel.Strikeout = this.TESTID_FT_Strikethrough.Checked;
        }

        private void TESTID_FT_Subscript_CheckedChanged(object sender, EventArgs e)
        {
            if (this._settingIsNormalFont)
                return;

            _viewModel.Subscript = this.TESTID_FT_Subscript.Checked;
        }

        private void TESTID_FT_Superscript_CheckedChanged(object sender, EventArgs e)
        {
            if (this._settingIsNormalFont)
                return;

            _viewModel.Superscript = this.TESTID_FT_Superscript.Checked;
        }

        /// <summary>
        /// Pushes one changed view model property into its control and then refreshes the preview
        /// cell. Setting a control here raises that control's handler, which writes the same value
        /// back to the view model. Nullable effect values show null as unchecked here, not
        /// indeterminate as in Initialize. IsNormalFont only updates its check box and does not
        /// redraw the preview itself.
        /// </summary>
        private void viewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            WorksheetCell cell = _fontPreviewSpreadsheet.Workbook.Worksheets[0].GetCell("A1");

            switch (e.PropertyName)
            {
                case "Superscript":
                    {
                        this.TESTID_FT_Superscript.Checked = _viewModel.Superscript.HasValue ? _viewModel.Superscript.Value : false;
                        _viewModel.UpdateFontPreviewCellFontInfo(cell);
                        return;
                    }
                case "Subscript":
                    {
                        this.TESTID_FT_Subscript.Checked = _viewModel.Subscript.HasValue ? _viewModel.Subscript.Value : false;
                        _viewModel.UpdateFontPreviewCellFontInfo(cell);
                        return;
                    }
                case "IsNormalFont":
                    {
                        this.TESTID_FT_NormalFont.Checked = _viewModel.IsNormalFont;
                        return;
                    }
                case "SelectedFontName":
                    {
                        this.TESTID_FT_FontNames.SelectedItem = _viewModel.SelectedFontName;
                        _viewModel.UpdateFontPreviewCellFontInfo(cell);
                        return;
                    }
                case "SelectedFontStyle":
                    {
                        this.TESTID_FT_FontStyles.SelectedItem = _viewModel.SelectedFontStyle;
                        _viewModel.UpdateFontPreviewCellFontInfo(cell);
                        return;
                    }
                case "SelectedFontUnderlineStyle":
                    {
                        this.cmbFontUnderlineStyles.SelectedItem = _viewModel.SelectedFontUnderlineStyle;
                        _viewModel.UpdateFontPreviewCellFontInfo(cell);
                        return;
                    }
                case "SelectedFontSize":
                    {
                        this.TESTID_FT_FontSizes.SelectedItem = _viewModel.SelectedFontSize;
                        _viewModel.UpdateFontPreviewCellFontInfo(cell);
                        return;
                    }
                case "Strikeout":
                    {
                        this.TESTID_FT_Strikethrough.Checked = _viewModel.Strikeout.HasValue ? _viewModel.Strikeout.Value : false;
                        _viewModel.UpdateFontPreviewCellFontInfo(cell);
                        return;
                    }
                case "SelectedFontColorInfo":
                    {
                        // The picker is switched to Automatic only when it is not already on it,
                        // so ColorChanged is not raised for no change. A real color is set from
                        // its palette key, the same way as in Initialize.
                        if (_viewModel.SelectedFontColorInfo == null || _viewModel.SelectedFontColorInfo.IsAutomatic)
                        {
                            if (_fontColorPicker.Color.Name.ToLower() != "automatic")
                            {
                                _fontColorPicker.Color = Color.FromName("Automatic");
                            }
                        }
                        else
                        {
                            _fontColorPicker.Color = Color.FromName(ExcelColorPickerUtils.GetPaletteColorKeyFromColor(_viewModel.ThemeColorPickerControlViewModel, _viewModel.SelectedFontColor));
                        }
                        // The preview is redrawn whichever branch ran, including when the picker
                        // already showed Automatic.
                        _viewModel.UpdateFontPreviewCellFontInfo(cell);
                        return;
                    }
            }
        }
    }
}
