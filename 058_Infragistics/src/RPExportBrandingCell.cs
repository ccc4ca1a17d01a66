/*
 * Shows one branding choice as a radio-button row with a colour swatch, and edits that branding's
 * logo and colour through popups. The overflow button opens a two-row settings grid whose changes
 * go straight into the branding info passed in, each one reported through the change callback.
 * NewCustomBrand puts the same grid inside an add-branding view. There, choices are held in staged
 * fields and copied into the info only when that view confirms. _addingNewBrand switches every
 * handler between these two modes, and a null change callback makes both rows read-only.
 */
using Core.NetStandard;
using Infragistics.AppBuilder.Reporting.Native;
using Infragistics.ReportPlus.DataLayer;
using System;
using System.Windows.Media.Imaging;

namespace Infragistics
{
    // CSOFF: CommentsCheck
    // CSOFF: StyleCheck
    // CSOFF: RedundantBaseCall
    public class RPExportBrandingCell : RPGridViewRadioButtonCell
    {
        protected double _smallPadding;
        protected double _padding;

        private CPIconButton _colorIcon;
        private string _title;
        private RPEditorSettingsInfo _logoItem;
        private RPEditorSettingsInfo _colorItem;
        private RPEditorSettingsDSH _dsh;
        private CPColorListView _colorPicker;
        /// <summary>
        /// A null callback makes the cell read-only: _isEditable follows it, and both grid rows are
        /// disabled.
        /// </summary>
        private ObjectBlock _customBrandChanged;
        private CPGridView _brandingGrid;
        private RVCustomBrandingInfo _info;
        private bool _isEditable;
        /// <summary>
        /// True from NewCustomBrand until its confirm action or the next overflow click. While
        /// true, logo and colour changes go to _newLogo, _newLogoName and _newColor instead of
        /// _info.
        /// </summary>
        private bool _addingNewBrand;
        private BitmapSource _newLogo;
        private string _newLogoName;
        private int _newColor;
        /// <summary>
        /// Id returned when the add-branding popup was pushed; the confirm action uses it to pop
        /// that popup.
        /// </summary>
        private string _popupId;

        public RPExportBrandingCell(string contextId, string identifier, string title, RVCustomBrandingInfo info, ObjectBlock customBrandChanged)
            : base(contextId, CPTheme.ItemGuideStyleMedium, identifier)
        {
            _smallPadding = CurrentTheme.Padding5;
            _padding = CurrentTheme.Padding10;
            _title = title;
            _info = info;
            _customBrandChanged = customBrandChanged;
            _isEditable = _customBrandChanged != null;
            _addingNewBrand = false;

            TextLabel.SetText(title);

            IgnoreDisabledOpacity = true;
            SetOverflowVisiblity(true);
            DisableBackgroundHighlights = true;
            EditMode                    = CPGridViewCheckBoxEditMode.RadioButton;
            SetCornerRadius(0);
            OverFlowButton.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
            ClipToBounds = true;
            CheckBoxBeforeOverflow = true;

            _colorIcon = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.CustomColor);
            _colorIcon.SetIcon(UIPathIcons.Icons().GetFilledCircleIcon());
            // The swatch mirrors _info.BrandingColor and is refreshed whenever a colour is
            // committed to _info.
            _colorIcon.SetIconColor(NativeColorUtility.ConvertIntToNativeColor(_info.BrandingColor));

            // Disabled so the swatch is display-only, with IgnoreDisabledOpacity keeping its
            // colour at full strength.
            _colorIcon.Disable();
            _colorIcon.IgnoreDisabledOpacity = true;
            ContentContainer.AddSubview(_colorIcon);

            OverflowClickedAction = delegate (object o)
            {
                // Clearing the flag here makes edits from this popup apply directly to _info, even
                // if an earlier add-branding popup closed without confirming.
                _addingNewBrand = false;
                CreateBrandingLogoColorGrid();

                // The popup width comes from this cell, and its height from the settings data
                // source the grid was just built with.
                CPContentPopupManager popupManager = new CPContentPopupManager(
                    this,
                    null,
                    _brandingGrid,
                    CurrentWidth,
                    _dsh.GetContentHeight(),
                    null,
                    CPPopupPosition.Right,
                    true,
                    title.ToUpper(),
                    true);


                CPPopupManager.PushLocalPopup(ContextId, popupManager, title.ToUpper());
            };
        }

        public void NewCustomBrand(CPViewBase relativeView)
        {
            // Staged values start with no logo and the current colour, so confirming without
            // picking a colour leaves the colour unchanged.
            _addingNewBrand = true;
            _newLogo = null;
            _newLogoName = null;
            _newColor = _info.BrandingColor;

            CreateBrandingLogoColorGrid();

            RPAddNewBrandView addNewBrandView = new RPAddNewBrandView(_brandingGrid, delegate
            {
                // The logo is replaced only if one was picked; the colour is always written, since
                // it started as the current one.
                if (_newLogo != null)
                {
                    _info.BrandingLogo = _newLogo;
                    _info.BrandingLogoName = _newLogoName;
                }

                _info.BrandingColor = _newColor;
                _addingNewBrand = false;
                // The swatch is updated and the popup popped before the change is reported through
                // the callback.
                _colorIcon.SetIconColor(NativeColorUtility.ConvertIntToNativeColor(_info.BrandingColor));
                ((CPContentPopupManager)CPPopupManager.Manager(ContextId).GetPopupManagerById(_popupId)).Pop();
                _customBrandChanged.Invoke(_info);
            });

            CPContentPopupManager popupManager = new CPContentPopupManager(
                relativeView,
                relativeView,
                addNewBrandView,
                NativeUIUtility.Utility().Densify(260),
                addNewBrandView.GetCalculatedHeight(),
                null,
                CPPopupPosition.Right,
                true,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddBranding).ToUpper(),
                true);

            // The id is kept because the confirm action above needs it to pop this popup later.
            _popupId = CPPopupManager.PushLocalPopup(ContextId, popupManager, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddBranding).ToUpper());
        }

        public override bool HasLeftContent
        {
            get { return true; }
        }

        protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            CPButtonLayoutGuide g = guide.ButtonGuide;

            // Centres the swatch in the button slot starting at x, and vertically in the row. With
            // a slot of 40, an icon of 24 and x of 0, it lands at 20 - 12 = 8.
            double buttonSize = guide.ButtonGuide.IconSize;

            ContentContainer.MeasureView(_colorIcon, x + (g.Size / 2) - (buttonSize / 2),
                CurrentHeight / 2 - (buttonSize / 2), buttonSize, buttonSize, 1);
        }

        private void CreateBrandingLogoColorGrid()
        {
            // A fresh grid and data source are built on every open, so the row values reflect the
            // current mode at that moment.
            _brandingGrid = new CPGridView(ContextId);
            _brandingGrid.RowSeparatorHeight = 0;
            _brandingGrid.RowHeight = CurrentTheme.Padding20;
            _brandingGrid.SectionHeaderHeight = 0;
            _brandingGrid.HeaderHeight = 0;

            CPList data = new CPList();

            _logoItem = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logo), "branding", RPEditorSettingsDisplayValueType.String, delegate (object i)
            {
                // A successful upload stores the logo through SaveLogo and redraws the grid so the
                // new file name shows; a failure only shows an error message.
                CPFileUploadUtility.UploadImageFile(
                    (RPEditorSettingsBaseCell)i,
                    delegate(object logo, object logoName)
                    {
                        SaveLogo((BitmapSource)logo, (string)logoName);
                        _brandingGrid.UpdateData(true);
                    },
                    delegate (object e)
                    {
                        CPPopupManager.NotifyErrorMessage(RVUtility.RootView(ContextId), "Error uploading logo", null, null);
                    },
                    null);
            }, delegate(object i)
            {
                ((RPEditorSettingsInfo)i).SelectionIconOutlineOnly = false;
            });
            // While adding a brand, the logo row shows the staged name, which starts null;
            // otherwise it shows the stored name.
            _logoItem.DisplayString = (this._addingNewBrand) ? _newLogoName : _info.BrandingLogoName;
            _logoItem.IsDisabled = !_isEditable;

            data.Add(_logoItem);

            _colorItem = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Color), "branding", RPEditorSettingsDisplayValueType.String, delegate (object i)
            {
                RPEditorSettingsBaseCell cell = (RPEditorSettingsBaseCell)i;

                // The picker opens below the colour row with four columns, preselected with the
                // staged or stored colour; picking a colour calls ColorChanged.
                _colorPicker = new CPColorListView(ContextId, CurrentTheme.Colors, delegate
                {
                    ColorChanged();
                });
                _colorPicker.IsFocusable = true;
                _colorPicker.SetColor((_addingNewBrand) ? _newColor : _info.BrandingColor);
                _colorPicker.NumberOfColumns = 4;
                _colorPicker.SidePadding = CurrentTheme.Padding20;

                double w = _colorPicker.CalculateWidth(4);
                double h = _colorPicker.CalculateHeight(w);

                CPPopupManager.ShowContentPopup(
                    cell,
                    cell,
                    _colorPicker,
                    w,
                    h,
                    CPPopupPosition.BelowLeft,
                    null,
                    null);
            }, delegate(object i)
            {
                RPEditorSettingsInfo colorItem = (RPEditorSettingsInfo)i;
                colorItem.SelectionIcon = UIPathIcons.Icons().GetFilledCircleIcon();
                // The row's filled-circle icon takes the staged colour while adding a brand,
                // otherwise the stored one.
                colorItem.SelectionIconColor = (_addingNewBrand) ? _newColor : _info.BrandingColor;

                colorItem.SelectionIconOutlineOnly = false;
            });
            _colorItem.IsDisabled = !_isEditable;

            data.Add(_colorItem);

            _dsh = new RPEditorSettingsDSH(ContextId);
            _dsh.Data = data;
            _brandingGrid.SetDataSource(_dsh);
        }

        private void ColorChanged()
        {
            int newColor = _colorPicker.GetColor();
            // The colour row's icon takes the new colour in both modes.
            _colorItem.SelectionIconColor = newColor;

            if(_addingNewBrand)
            {
                _newColor = newColor;
            }
            else
            {
                // Outside add mode, the change is applied and reported at once, and the cell's own
                // swatch follows.
                _info.BrandingColor = newColor;
                _customBrandChanged.Invoke(_info);

                _colorIcon.SetIconColor(NativeColorUtility.ConvertIntToNativeColor(_info.BrandingColor));
            }

            // Closes the top-most popup, the one ShowContentPopup opened for the picker, then
            // redraws the grid so the row shows the new colour.
            CPPopupManager.Manager(ContextId).CloseTopMostPopup(true);
            _brandingGrid.UpdateData(true);
        }

        private void SaveLogo(BitmapSource logo, string logoFileName)
        {
            // The row label updates in both modes; only the destination of the image and name
            // differs.
            _logoItem.DisplayString = logoFileName;

            if(_addingNewBrand)
            {
                _newLogo        = logo;
                _newLogoName    = logoFileName;
            }
            else
            {
                _info.BrandingLogo      = logo;
                _info.BrandingLogoName  = logoFileName;
                _customBrandChanged.Invoke(_info);
            }
        }
    }
}
// CSON: CommentsCheck
// CSON: StyleCheck
// CSON: RedundantBaseCall
