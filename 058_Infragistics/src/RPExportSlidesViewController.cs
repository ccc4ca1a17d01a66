/*
 * Lets a user review every dashboard capture and widget as a slide before export: edit its title,
 * description and image, include or exclude it, and pick branding. The constructor seeds branding
 * and the slide counts, and ViewDidLoad builds the editing controls and then calls
 * ApplyLayoutForScreenSize. That method rebuilds the pages grid with a data helper suited to the
 * screen size, while keeping the existing slide list. Changing the selected slide first runs
 * SaveEditingSlide, which writes the editor's fields back into both the slide item and its
 * dashboard data object. ExportDashboardData saves the current slide, drops excluded items, fills
 * the credit fields and hands everything to the export utility with close and cancel callbacks.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public abstract class RPExportSlidesViewController : RPExportCustomizationViewController, CPGridViewCellSetupDelegate, ThumbnailCellCheckBoxStateDelegate
    {
        /// <summary>
        /// Passed to the default branding color lookup and to the branding settings view.
        /// </summary>
        string _workspaceId;
        CPOverflowLabel _selectedSlideLabel;
        CPGridViewItemTextBoxCell _slideTitleLabel;
        RPExportTextArea _slideDescriptionLabel;
        protected CPGridView _pagesGrid;
        protected CPGridView _brandingGrid;
        /// <summary>
        /// Slide currently loaded in the editor; it is null until the first SelectCell, and
        /// SaveEditingSlide writes the editor state into it.
        /// </summary>
        RPExportItemInfo _editingSlideData;
        /// <summary>
        /// Replaced on every layout switch; its Data list is carried over to the new helper so
        /// edits and include flags survive.
        /// </summary>
        protected CPGridViewDatasourceHelper _dsh;
        CPImageView _imageView;
        CPView _imageContainer;
        CPIconButton _annotateButton;
        CPIconButton _revertButton;
        protected SlideSectionHeaderCell _headerSlidesCell;
        protected RVCustomBrandingInfo _brandingInfo;
        /// <summary>
        /// Both counts are shown in the header as "included/total"; only checkbox events change the
        /// included count after construction.
        /// </summary>
        protected int _totalSlides;
        protected int _includedSlides;
        /// <summary>
        /// Image shown and saved for the current slide, including any annotations;
        /// _originalExportImage keeps the image it had when the slide was selected, so revert can
        /// restore it.
        /// </summary>
        protected System.Windows.Media.Imaging.BitmapSource _exportImage;
        System.Windows.Media.Imaging.BitmapSource _originalExportImage;
        protected CPIconLabelButton _brandingButton;
        protected CPIconLabelButton _overflowButton;
        /// <summary>
        /// Branding option preselected in the settings view and updated by its callback.
        /// </summary>
        int _selectedBranding;

        /// <summary>
        /// Action executed when the overflow button is clicked.
        /// </summary>
        protected abstract void OverflowClickAction();

        /// <summary>
        /// Creates the header cell shown above the slides list.
        /// </summary>
        /// <param name="grid">The grid that hosts the header.</param>
        protected abstract CPGridViewItemCell CreateSlidesHeaderCell(CPGridView grid);

        /// <summary>
        /// Text shown before the number of the selected slide.
        /// </summary>
        protected abstract string SelectedSlideText { get; }

        #region Methods

        public RPExportSlidesViewController(string contextId, RPExportDashboardObject dashboardData, string workspaceId) : base(contextId, dashboardData)
        {
            // Cached because the constructor and the export step both read company, logo and color
            // data from it.
            _brandingInfo = RVBrandingInfo.Instance(ContextId).CustomBrandingInfo;

            // Set initial color
            _dashboardData.Color = RVBrandingInfo.Instance(ContextId).GetDefaultBrandingColor(workspaceId);

            // The dashboard logo is only replaced when custom branding has a logo; otherwise it
            // keeps its incoming value.
            if (_brandingInfo.BrandingLogo != null)
            {
                _dashboardData.Logo = NativeImageUtility.ConvertImageToBitmap(_brandingInfo.BrandingLogo);
            }
            _dashboardData.CreatedBy = RVBrandingInfo.Instance(ContextId).Name;

            // One slide per capture plus one per widget, so 3 captures and 2 widgets give 5, and
            // the counter starts at "5/5" because every slide starts included.
            _totalSlides = _dashboardData.Captures.Count + _dashboardData.Data.Count;
            _includedSlides = _totalSlides;
            _workspaceId = workspaceId;

            // Custom branding is preselected only when a custom color or logo exists; otherwise
            // the organization option is used.
            _selectedBranding = _brandingInfo.HasColorOrLogo ? RPBrandingSettingsView.BRANDING_CUSTOM : RPBrandingSettingsView.BRANDING_ORG;
        }

        /// <inheritdoc/>
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            // Branding button
            _brandingButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconButtonStyleDefault, true);
            _brandingButton.SetIcon(UIPathIcons.Icons().GetFilledCircleIcon());
            _brandingButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Branding));
            _brandingButton.SetColor(CurrentTheme.ForegroundColor.Native);
            _brandingButton.AddClickHandler((x, y) => { ShowBrandingOptions(_brandingButton); });
            View.AddSubview(_brandingButton);

            _overflowButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconButtonStyleDefault);
            _overflowButton.SetIcon(UIPathIcons.Icons().GetOverflowIcon());
            _overflowButton.SetColor(CurrentTheme.ForegroundColor.Native);
            // What the overflow menu offers is left to the subclass.
            _overflowButton.AddClickHandler((x, y) => { OverflowClickAction(); });
            View.AddSubview(_overflowButton);

            _selectedSlideLabel = new CPOverflowLabel(ContextId);
            _selectedSlideLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _selectedSlideLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            View.AddSubview(_selectedSlideLabel);

            // Editable title for the selected slide; SaveEditingSlide reads its text back.
            _slideTitleLabel = new CPGridViewItemTextBoxCell(ContextId, CPTheme.ItemGuideStyleSmall, "slideTitle");
            _slideTitleLabel.ClipToBounds = true;
            _slideTitleLabel.TextView.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _slideTitleLabel.TextView.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EnterTitle));
            _slideTitleLabel.IsFocusable = true;
            View.AddSubview(_slideTitleLabel);

            _slideDescriptionLabel = new RPExportTextArea(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddDescription));          
            View.AddSubview(_slideDescriptionLabel);

            _imageContainer = new CPView(ContextId);
            _imageContainer.ClipToBounds = true;
            View.AddSubview(_imageContainer);

            _imageView = new CPImageView(ContextId);
            _imageView.ClipToBounds = true;
            _imageView.SetImageVerticalAlignment(ImageVerticalAlignment.Top);
            _imageContainer.AddSubview(_imageView);

            _annotateButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconButtonStyleBackground);
            _annotateButton.SetIcon(EMIcons.Icons().GetEditIcon());
            CurrentTheme.ApplyLevel3Shadow(_annotateButton.ShadowView);
            View.AddSubview(_annotateButton);

            // Opens the annotation editor on the current export image, so a second annotation pass
            // builds on the first rather than on the original capture.
            _annotateButton.AddClickHandler((x, y) =>
            {
                double width = _exportImage.Width;
                double height = _exportImage.Height;
                CPAnnotationView view = new CPAnnotationView(ContextId, NativeImageUtility.GetImageData(_exportImage), width, height, 
                    () =>
                    {
                        // Both callbacks close the popup through _popupId, which is assigned from
                        // ShowAnnotationEditor once the view has been built.
                        CPPopupManager.Manager(ContextId).ClosePopup(_popupId);
                    },
                    (result) =>
                    {
                        // An annotated image now differs from the original, so revert becomes
                        // available.
                        _revertButton.IsHidden = false;
                        _exportImage = NativeImageUtility.GetImageFromImageData((BitmapSource)result);
                        _imageView.SetImage(_exportImage);
                        CPPopupManager.Manager(ContextId).ClosePopup(_popupId);
                    });
                _popupId = ShowAnnotationEditor(view);
            });

            _revertButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconButtonStyleBackground);
            _revertButton.SetIcon(EMIcons.Icons().GetRevertIcon());
            _revertButton.SetAccentColor(new CPThemeColorSet(CurrentTheme.ItemBackgroundColor.Color));
            CurrentTheme.ApplyLevel3Shadow(_revertButton.ShadowView);
            _revertButton.IsHidden = true;
            View.AddSubview(_revertButton);

            // Restores the image captured at selection time, discarding every annotation made
            // since that slide was selected.
            _revertButton.AddClickHandler((x, y) =>
            {
                _exportImage = _originalExportImage;
                _imageView.SetImage(_exportImage);
                _revertButton.IsHidden = true;
            });


            // Starts in the large-screen layout; this also creates _pagesGrid, which LayoutContent
            // reads, and selects the first slide, so it must run after all the controls above
            // exist.
            ApplyLayoutForScreenSize(false);
        }

        /// <inheritdoc/>
        protected override void LayoutContent(double w, double h)
        {
            // Width of the slide list on large screens; the editing area starts to the right of it
            // and of the vertical separator.
            double separatorSize = NativeUIUtility.Utility().Densify(190);
            // One row plus padding on both sides; on small screens the grid becomes a horizontal
            // strip of this height above the bottom area.
            double headerHeight = (double)(_pagesGrid.RowHeight + _smallPadding * 2);
            if (_isSmallScreen)
            {
                View.MeasureView(_pagesGrid, _mediumPadding, h - _bah - headerHeight, w - _mediumPadding * 2, headerHeight);
            }
            else
            {
                // Separators
                MeasureView(_separatorH, 0, _top, w, _sh);
                MeasureView(_separatorV, separatorSize, _top + _sh, _sh, h - _top - _bah);
                // _top is the vertical layout cursor, advanced after each control is placed.
                _top += _sh + _smallPadding;

                // Pages header
                double listHeight = h - _top - _bah;
                View.MeasureView(_pagesGrid, 0, _top, separatorSize, listHeight);

                // The editor width loses the list and separator widths, so every control below
                // fits to the right of the list.
                _resolvedWidth = _resolvedWidth - separatorSize - _sh;
                _selectedSlideLabel.CalculateSize(_resolvedWidth);
                double pageTitleWidth = _selectedSlideLabel.GetCalculatedWidth();
                // Right-aligns the label: its x position is the editor's left edge plus the editor
                // width, minus the label's own measured width.
                View.MeasureView(_selectedSlideLabel, _mediumPadding + separatorSize + _sh + _resolvedWidth - pageTitleWidth, _top, pageTitleWidth, _selectedSlideLabel.GetCalculatedHeight(), CurrentTheme.DisabledOpacity);
                _top += _mediumPadding + _smallPadding;
            }

            // On large screens the x offset skips the slide list and separator; on small screens
            // it starts at the padding.
            View.MeasureView(_slideTitleLabel, _mediumPadding + (_isSmallScreen ? 0 : separatorSize + _sh), _top, _resolvedWidth, _smallCellHeight, 1);
            _top += _smallCellHeight + _smallPadding;

            View.MeasureView(_slideDescriptionLabel, _mediumPadding + (_isSmallScreen ? 0 : separatorSize + _sh), _top, _resolvedWidth, _extraLargeCellHeight, 1);
            _slideDescriptionLabel.TriggerSizeChanged();
            _top += _extraLargeCellHeight + _smallPadding;

            // Image View
            double availableSpace = h - _top - _bah - _smallPadding - (_isSmallScreen ? headerHeight : 0);
            double maxWidth = ExportUtility.CAPTURE_WIDTH;
            double maxHeight = ExportUtility.CAPTURE_HEIGHT;
            // Fits the capture's aspect ratio inside the free space. For a landscape ratio of 2
            // with an editor width of 800, the height becomes 400; if only 300 is available, the
            // height becomes 300 and the width 600.
            double ratio = maxWidth / (double)maxHeight;
            if (ratio > 1)
            {
                maxWidth = (double)_resolvedWidth;
                maxHeight = (double)(_resolvedWidth / ratio);
                if (maxHeight > availableSpace)
                {
                    maxHeight = availableSpace;
                    maxWidth = (double)(availableSpace * ratio);
                }
            }
            else
            {
                // For portrait or square ratios the height is filled first, and the box is shrunk
                // to the editor width if that is too wide.
                maxHeight = availableSpace;
                maxWidth = (double)(availableSpace * ratio);
                if (maxWidth > _resolvedWidth)
                {
                    maxWidth = (double)_resolvedWidth;
                    maxHeight = (double)(_resolvedWidth / ratio);
                }
            }

            // Centers the image box horizontally inside the editor area.
            double centerPosX = _mediumPadding + (_isSmallScreen ? 0 : separatorSize + _sh) + (_resolvedWidth / 2 - maxWidth / 2);
            _imageContainer.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            View.MeasureView(_imageContainer, centerPosX, _top, maxWidth, maxHeight, 1);

            // The image is set again on every layout, so it always shows the current _exportImage.
            _imageView.SetImage(_exportImage);
            _imageContainer.MeasureView(_imageView, 0, 0, maxWidth, maxHeight, 1);

            // Image buttons
            double posX = w - _mediumPadding - _smallCellHeight - _smallPadding;
            _top += maxHeight - _smallCellHeight - _smallPadding;
            // A corner radius of half the button size makes the buttons circular.
            _annotateButton.SetCornerRadius(_smallCellHeight / 2);
            _annotateButton.ClipToBounds = true;
            _revertButton.SetCornerRadius(_smallCellHeight / 2);
            _revertButton.ClipToBounds = true;
            View.MeasureView(_annotateButton, posX, _top, _smallCellHeight, _smallCellHeight, 1);
            // Revert is placed one button width plus padding to the left of annotate.
            View.MeasureView(_revertButton, posX - _smallPadding - _smallCellHeight, _top, _smallCellHeight, _smallCellHeight, 1);
        }

        /// <inheritdoc/>
        protected override void ApplyLayoutForScreenSize(bool isSmallScreen)
        {
            // Separators and the slide number label exist only in the large-screen layout.
            _separatorH.IsHidden = isSmallScreen;
            _separatorV.IsHidden = isSmallScreen;
            _selectedSlideLabel.IsHidden = isSmallScreen;

            _brandingButton.IsHidden = isSmallScreen;
            _overflowButton.IsHidden = !isSmallScreen;

            // The grid is rebuilt on each call, so the previous one must be removed first to avoid
            // stacking views.
            if (_pagesGrid != null)
            {
                View.RemoveSubview(_pagesGrid);
            }

            // Pages grid
            _pagesGrid = new CPGridView(ContextId);
            _pagesGrid.SetTestingIdentifier("pages");
            _pagesGrid.AlwaysBounceVertical = !isSmallScreen;
            _pagesGrid.HeaderHeight = 0;
            _pagesGrid.SectionHeaderHeight = isSmallScreen ? 0 : NativeUIUtility.Utility().Densify(20);
            // Thumbnails are smaller in the small-screen strip than in the large-screen list.
            _pagesGrid.RowHeight = NativeUIUtility.Utility().Densify(isSmallScreen ? 80 : 140);
            _pagesGrid.RowSeparatorHeight = 0;
            _pagesGrid.RowSpacing = CurrentTheme.Padding10;
            _pagesGrid.ColumnSpacing = isSmallScreen ? CurrentTheme.Padding10 : CurrentTheme.Padding20;
            _pagesGrid.SelectionType = CPGridViewSelectionType.None;
            _pagesGrid.SetScrollBarVisiblitity(isSmallScreen, !isSmallScreen);

            // Preserve data
            var data = _dsh != null ? _dsh.Data : CreateSlideData();          

            // Any pending edits are saved and the current slide is deselected, because the editor
            // returns to the first slide after every layout change.
            SaveEditingSlide();
            if (_editingSlideData != null)
            {
                _editingSlideData.IsSelected = false;
            }

            // With no slides, nothing is selected and the editor keeps its current contents.
            if (data != null && data.Count > 0)
            {
                SelectCell(data[0] as RPExportItemInfo);
            }

            // Each cell reports checkbox changes back to this controller, which keeps the included
            // count in step.
            CPGridViewColumnDefinition col = new CPGridViewColumnDefinition(ContextId, this, (id) =>
            {
                return new SlideEditorCell(ContextId, id, isSmallScreen) { CheckBoxStateDelegate = this };
            });

            // Different data helper per orientation
            if (isSmallScreen)
            {
                CPGridViewSingleRowSingleFieldDataSourceHelper dshSmallScreen = new CPGridViewSingleRowSingleFieldDataSourceHelper(ContextId, col);
                dshSmallScreen.AlwaysDisplaySectionHeaders = false;
                dshSmallScreen.Column.Width = CPColumnWidth.CreateWithFixedWidth(NativeUIUtility.Utility().Densify(120));                
                _dsh = dshSmallScreen;
            }
            else
            {
                // Large screens use a single vertical column with a header cell supplied by the
                // subclass.
                CPGridViewSingleFieldMultiColumnDataSourceHelper dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId, col);
                dsh.NumberOfColumns = 1;
                dsh.AlwaysDisplaySectionHeaders = true;
                dsh.SectionHeaderCellGenerator = (g, s) =>
                {
                    return CreateSlidesHeaderCell(g);
                };
                _dsh = dsh;
            }

            // The data must be assigned before the helper is attached to the grid.
            _dsh.Data = data;
            _pagesGrid.SetDataSource(_dsh);

            View.AddSubview(_pagesGrid);
        }

        /// <summary>
        /// Captures come first with page numbers 1 to n, and each item's Index points into
        /// Captures. Widgets continue numbering from n + 1, and their Index points into Data. For
        /// example, 2 captures and 2 widgets give pages 1, 2, 3 and 4, with both widgets at Index 0
        /// and 1 in Data.
        /// </summary>
        CPList CreateSlideData()
        {
            CPList slidesData = new CPList();
            int totalSlides = 0;
            for (int i = 0; i < _dashboardData.Captures.Count; i++)
            {
                RPExportDataObject item = (RPExportDataObject)_dashboardData.Captures[i];
                slidesData.Add(new RPExportItemInfo(i, i + 1, false, item.Title, item.Subtitle, NativeImageUtility.ConvertBitmapToImage(item.Capture), RPExportDataObjectType.Chart));
            }
            // Despite its name, this holds the page number of the first widget, not a count.
            totalSlides = _dashboardData.Captures.Count + 1;

            for (int i = 0; i < _dashboardData.Data.Count; i++)
            {
                RPExportDataObject item = (RPExportDataObject)_dashboardData.Data[i];
                slidesData.Add(new RPExportItemInfo(i, totalSlides + i, true, item.Title, item.Subtitle, NativeImageUtility.ConvertBitmapToImage(item.Capture), item.Type));
            }

            return slidesData;
        }

        /// <inheritdoc/>
        public void CellClicked(CPGridViewCellBase cell)
        {
            // Clicking the slide that is already selected does nothing; otherwise its edits are
            // saved before the new slide replaces the editor contents.
            if (_editingSlideData != (RPExportItemInfo)cell.Data)
            {
                SaveEditingSlide();
                if (_editingSlideData != null)
                {
                    _editingSlideData.IsSelected = false;
                }
                SelectCell(cell.Data as RPExportItemInfo);
                // Refreshes the grid so the changed selection flags are redrawn.
                _pagesGrid.UpdateData();
            }
        }

        /// <inheritdoc/>
        public void CellDataSet(CPGridViewCellBase cell)
        {
        }

        /// <summary>
        /// Saves whatever the user is editing on the current slide.
        /// </summary>
        protected void SaveEditingSlide()
        {
            if (_editingSlideData != null)
            {
                // Edits go to the list item and to the dashboard object it came from, so the
                // export sees them even though it reads _dashboardData.
                RPExportItemInfo editingSlideInfo = _editingSlideData;
                editingSlideInfo.Title = _slideTitleLabel.GetText();
                editingSlideInfo.Subtitle = _slideDescriptionLabel.GetText();
                editingSlideInfo.Capture = _exportImage;

                // IsWidget selects which dashboard list Index refers to, matching how
                // CreateSlideData assigned the indexes.
                RPExportDataObject dataObject = (RPExportDataObject)(editingSlideInfo.IsWidget ? _dashboardData.Data[editingSlideInfo.Index] : _dashboardData.Captures[editingSlideInfo.Index]);
                dataObject.Title = editingSlideInfo.Title;
                dataObject.Subtitle = editingSlideInfo.Subtitle;
                dataObject.Capture = NativeImageUtility.ConvertImageToBitmap(_exportImage);                
            }
        }

        /// <summary>
        /// slideInfo is dereferenced directly, so a null item cannot be selected.
        /// </summary>
        void SelectCell(RPExportItemInfo slideInfo)
        {
            _editingSlideData = slideInfo;
            slideInfo.IsSelected = true;
            int index = slideInfo.PageNum;
            // Shows the subclass text followed by the page number, such as the text and " 3" for
            // the third slide.
            _selectedSlideLabel.SetText(SelectedSlideText + " " + index);

            _slideTitleLabel.SetText(slideInfo.Title);
            _slideDescriptionLabel.SetText(slideInfo.Subtitle);
            // Timeline slides cannot be annotated.
            _annotateButton.IsHidden = slideInfo.Type == RPExportDataObjectType.Timeline;
            _revertButton.IsHidden = true;

            // The original image is reset on every selection, so revert only undoes annotations
            // made since this slide was selected.
            _exportImage = slideInfo.Capture;
            _originalExportImage = _exportImage;
            _imageView.SetImage(_exportImage);

            // Forces the editor controls to lay out again for the new content.
            _slideTitleLabel.TriggerSizeChanged();
            _slideDescriptionLabel.TriggerSizeChanged();
            _revertButton.TriggerSizeChanged();
            _annotateButton.TriggerSizeChanged();
            _imageContainer.TriggerSizeChanged();
        }

        /// <summary>
        /// Shows a popover with the branding customization panel.
        /// </summary>
        /// <param name="relativeView">The view used as anchor for the popover.</param>
        protected void ShowBrandingOptions(CPViewBase relativeView)
        {
            // The settings view edits _dashboardData directly; the callback stores the chosen
            // option and recolors the button icon from the resulting dashboard color.
            RPBrandingSettingsView brandingView = new RPBrandingSettingsView(ContextId, _dashboardData, _workspaceId, _selectedBranding, (o) =>
            {
                _selectedBranding = (int)o;
                _brandingButton.SetIconColor(ColorUtility.ConvertToNative(_dashboardData.Color));
            });

            // Shown as a 260-wide popover below the anchor view, with the view's own calculated
            // height.
            CPPopupManager.ShowContentPopup(relativeView, null, brandingView, NativeUIUtility.Utility().Densify(260), brandingView.GetCalculatedHeight(), CPPopupPosition.BelowCenter, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Branding));
        }

        /// <summary>
        /// Called by each cell when its include checkbox changes; _headerSlidesCell is dereferenced
        /// without a null check.
        /// </summary>
        public void CellCheckedStateChanged(bool isIncluded, ThumbnailCell cell)
        {
            if (isIncluded)
            {
                _includedSlides++;
            }
            else
            {
                _includedSlides--;
            }

            _headerSlidesCell.SetSlideCounter($"{_includedSlides}/{_totalSlides}");
        }
        #endregion
        /// <summary>
        /// Executes the slides export.
        /// </summary>
        protected override void ExportDashboardData()
        {
            // Used on success, and also as the first step of cancellation, so the progress
            // indicator is always hidden before closing.
            ExecutionBlock closeBlock = () => {
                ProgressHelper.HideProgress(this.View, true);
                Close();
            };
            // The cancel message is only shown when a root view exists to display it.
            ExecutionBlock cancelledBlock = () =>
            {                
                closeBlock();
                if(RVUtility.RootView(ContextId) != null)
                {
                    CPPopupManager.NotifyErrorMessage(ResolveRootView(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportCancel));
                }
                
            };
            // Cancelling from the progress indicator takes the same path as a cancelled export.
            ProgressHelper.ShowProgress(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), () => { 
                cancelledBlock();
            }, false, true);

            // Saves the slide still open in the editor, which no cell click has saved yet.
            SaveEditingSlide();

            // Removals are collected first and applied after the loop, because item.Index refers
            // to the original list positions, and removing inside the loop would shift them.
            CPList capturesToRemove = new CPList();
            CPList widgetsToRemove = new CPList();
            for (int i = 0; i < _dsh.Data.Count; i++)
            {
                RPExportItemInfo item = (RPExportItemInfo)_dsh.Data[i];
                if (!item.IsIncluded)
                {
                    if (item.IsWidget)
                    {
                        widgetsToRemove.Add(_dashboardData.Data[item.Index]);
                    }
                    else
                    {
                        capturesToRemove.Add(_dashboardData.Captures[item.Index]);
                    }
                }
                else
                {
                    // Included timeline widgets are exported with their capture cleared.
                    if (item.IsWidget && item.Type == RPExportDataObjectType.Timeline)
                    {
                        ((RPExportDataObject)_dashboardData.Data[item.Index]).Capture = null;
                    }
                }
            }

            _dashboardData.Captures.RemoveAllInList(capturesToRemove);
            _dashboardData.Data.RemoveAllInList(widgetsToRemove);

            // Replaces the plain name set in the constructor with "created by name @ company", or
            // with an empty string when there is no name.
            _dashboardData.CreatedBy = RVBrandingInfo.Instance(ContextId).Name != null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CreatedBy) + " " + RVBrandingInfo.Instance(ContextId).Name + " @ " + _brandingInfo.BrandingCompany : "";
            _dashboardData.PoweredBy = RVUtility.Utility(ContextId).GetPoweredByText();
            _dashboardData.DefaultLogoName = RVUtility.Utility(ContextId).GetDefaultDashboardExportLogoName();
            _dashboardData.Title = GetDocumentTitle();

            // The export calls closeBlock when it finishes and cancelledBlock when it is
            // cancelled.
            ExportUtility.ExportDashboardData(View, _dashboardData, closeBlock, cancelledBlock);
        }

        /// <inheritdoc/>
        public override void Unload()
        {
            base.Unload();
            // The description area holds its own resources and is released with the controller;
            // the null check covers a view that was never loaded.
            if (_slideDescriptionLabel != null)
            {
                _slideDescriptionLabel.Unload();
            }
        }
    }
}
