/*
 * Drives an export screen that shows a grid of slide thumbnails beside an editor for the selected
 * slide: a title box, an optional description, and a preview image with annotate and revert
 * buttons. ApplyLayoutForScreenSize rebuilds the grid for the screen size, keeping the existing
 * data helper's list or asking CreateSlideData for the first one. The grid reports back through
 * CellDataSet and CellClicked, which lead to SelectCell loading an item into the editors. Before
 * the selection moves, SaveEditingSlide writes the editors back into the old item. Selection,
 * annotation and layout all share _selectedCellIndex, _exportImage and _originalExportImage, and
 * LayoutContent fits the preview image into the space left over.
 */
using System;
using System.Windows.Media.Imaging;
using System.Windows.Controls;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    /// <summary>
    /// Subclasses must supply the grid column and SelectedSlideText, and may turn on the
    /// description, the selected-slide label and revert through the virtual hooks.
    /// </summary>
    public abstract class RPExportSlidesViewControllerBase : RPExportCustomizationViewController, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Shows SelectedSlideText followed by the 1-based slide number; it is only placed on large
        /// screens when ShowSelectedSlideLabel is true.
        /// </summary>
        private CPOverflowLabel _selectedSlideLabel;

        /// <summary>
        /// Title and description editors; SaveEditingSlide copies their text into the selected
        /// item, and SelectCell refills them from the newly selected item.
        /// </summary>
        private CPGridViewItemTextBoxCell _slideTitleLabel;
        private RPExportTextArea _slideDescriptionLabel;

        private CPGridView _pagesGrid;
        /// <summary>
        /// Kept across grid rebuilds, so ApplyLayoutForScreenSize can hand the same data list to
        /// the new grid.
        /// </summary>
        private CPGridViewDatasourceHelper _dsh;

        private CPImageView _imageView;
        private CPView _imageContainer;
        private CPIconButton _annotateButton;
        private CPIconButton _revertButton;
        /// <summary>
        /// _exportImage is the image shown and saved for the selected slide, including annotations;
        /// _originalExportImage is what revert restores.
        /// </summary>
        protected BitmapSource _exportImage;
        protected BitmapSource _originalExportImage;
        /// <summary>
        /// Taken from the selected item's data object; a value of 0 or less makes LayoutContent
        /// fall back to the capture size constants.
        /// </summary>
        protected double _exportImageAspectRatio;

        /// <summary>
        /// Index into Dsh.Data of the selected slide; it starts at 0, so the first item counts as
        /// selected until a cell is clicked.
        /// </summary>
        private int _selectedCellIndex;
        /// <summary>
        /// Returned by the annotation view's Show call and used by both of its callbacks to close
        /// that popup.
        /// </summary>
        private string _annotationPopupId;

        public RPExportSlidesViewControllerBase(string contextId, RPExportDashboardObject dashboardData)
            : base(contextId, dashboardData)
        {
        }

        /// <summary>
        /// Creates the editor views once; the slide grid is not built here but in
        /// ApplyLayoutForScreenSize.
        /// </summary>
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            _selectedSlideLabel = new CPOverflowLabel(ContextId);
            _selectedSlideLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _selectedSlideLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            View.AddSubview(_selectedSlideLabel);

            _slideTitleLabel = new CPGridViewItemTextBoxCell(ContextId, CPTheme.ItemGuideStyleMedium, "slideTitle");
            _slideTitleLabel.ClipToBounds = true;
            // The title box starts with the dashboard title and is overwritten when SelectCell
            // loads a slide.
            _slideTitleLabel.TextView.SetText(_dashboardData.Title);
            _slideTitleLabel.TextView.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _slideTitleLabel.TextView.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EnterTitle));
            _slideTitleLabel.IsFocusable = true;
            View.AddSubview(_slideTitleLabel);

            _slideDescriptionLabel = new RPExportTextArea(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddDescription));
            View.AddSubview(_slideDescriptionLabel);

            _imageContainer = new CPView(ContextId);
            _imageContainer.ClipToBounds = true;
            View.AddSubview(_imageContainer);

            _imageView = new CPImageView(ContextId);
            _imageView.SetImage(_exportImage);
            _imageView.SetImageVerticalAlignment(ImageVerticalAlignment.Top);
            _imageContainer.AddSubview(_imageView);

            _annotateButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMediumLarge, CPIconButtonStyle.Dark);
            _annotateButton.SetIcon(EMIcons.Icons().GetAnnotateIcon());
            // Click coordinates are ignored; the buttons only start annotation or revert.
            _annotateButton.AddClickHandler((double x, double y) => { AnnotationClicked(); });
            CurrentTheme.ApplyLevel3Shadow(_annotateButton.ShadowView);
            View.AddSubview(_annotateButton);

            _revertButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMediumLarge, CPIconButtonStyle.Dark);
            _revertButton.SetIcon(EMIcons.Icons().GetRevertIcon());
            _revertButton.SetAccentColor(new CPThemeColorSet(CurrentTheme.ItemBackgroundColor.Color));
            _revertButton.AddClickHandler((double x, double y) => { RevertAnnotationClicked(); });
            CurrentTheme.ApplyLevel3Shadow(_revertButton.ShadowView);
            View.AddSubview(_revertButton);
        }

        /// <summary>
        /// The grid is thrown away and rebuilt on every call, because row height, spacing, scroll
        /// bars and the helper type all depend on the screen size.
        /// </summary>
        protected override void ApplyLayoutForScreenSize(bool isSmallScreen)
        {
            _separatorH.IsHidden = isSmallScreen;
            _separatorV.IsHidden = isSmallScreen;

            if (_pagesGrid != null)
            {
                View.RemoveSubview(_pagesGrid);
            }

            _pagesGrid = new CPGridView(ContextId);
            _pagesGrid.SetTestingIdentifier("pages");
            _pagesGrid.AlwaysBounceVertical = !isSmallScreen;
            _pagesGrid.HeaderHeight = 0;
            _pagesGrid.SectionHeaderHeight = 0;
            // Rows are 80 density units tall on small screens and 140 otherwise.
            _pagesGrid.RowHeight = NativeUIUtility.Utility().Densify(isSmallScreen ? 80 : 140);
            _pagesGrid.RowSeparatorHeight = 0;
            _pagesGrid.RowSpacing = CurrentTheme.Padding10;
            _pagesGrid.ColumnSpacing = isSmallScreen ? CurrentTheme.Padding10 : CurrentTheme.Padding20;
            _pagesGrid.SelectionType = CPGridViewSelectionType.None;
            _pagesGrid.SetScrollBarVisiblitity(isSmallScreen, !isSmallScreen);
            _pagesGrid.SectionFooterHeight = isSmallScreen ? 0 : CurrentTheme.SmallHitSize;
            // Reusing the old helper's data keeps edited titles, captures and selection flags
            // across a rebuild; CreateSlideData is only consulted while no helper exists.
            CPList data = _dsh != null ? _dsh.Data : CreateSlideData();
            CPGridViewColumnDefinition column = CreateGridViewColumn(this, isSmallScreen);
            // Small screens get a single horizontal row of 120-unit cells with an optional fixed
            // left column; large screens get a one-column list with section header and footer
            // cells from the virtual hooks.
            if (isSmallScreen)
            {
                CPGridViewSingleRowSingleFieldDataSourceHelper dsh = new CPGridViewSingleRowSingleFieldDataSourceHelper(ContextId, column);
                dsh.AlwaysDisplaySectionHeaders = false;
                dsh.Column.Width = CPColumnWidth.CreateWithFixedWidth(NativeUIUtility.Utility().Densify(120));

                CPGridViewColumnDefinition fixedColumn = CreateGridViewFixedColumn(_pagesGrid);
                if (fixedColumn != null)
                {
                    dsh.FixedLeftColumnDefinitions.Add(fixedColumn);
                }

                _dsh = dsh;
            }
            else
            {
                CPGridViewSingleFieldMultiColumnDataSourceHelper dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId, column, 1);
                dsh.NumberOfColumns = 1;
                dsh.AlwaysDisplaySectionHeaders = true;
                dsh.SectionHeaderCellGenerator = delegate(CPGridView gridView, CPCellPath cellPath) {
                    return CreateSlidesHeaderCell(gridView);
                };
                dsh.SectionFooterCellGenerator = delegate(CPGridView gridView, CPCellPath cellPath) {
                    return CreateSlidesFooterCell(gridView);
                };
                _dsh = dsh;
            }
            _dsh.Data = data;
            _pagesGrid.SetDataSource(_dsh);
            View.AddSubview(_pagesGrid);

            // An empty list switches the screen to its empty state instead of showing editors for
            // a slide that does not exist.
            if (_dsh.Data.Count == 0)
            {
                CreateEmptyState();
            }
        }

        /// <summary>
        /// The controller itself is passed as the setup delegate so the cells built from this
        /// column call back into CellDataSet and CellClicked.
        /// </summary>
        protected abstract CPGridViewColumnDefinition CreateGridViewColumn(CPGridViewCellSetupDelegate setupCellDelegate, bool isSmallScreen);

        /// <summary>
        /// Returning null means the small-screen strip has no fixed left column.
        /// </summary>
        protected virtual CPGridViewColumnDefinition CreateGridViewFixedColumn(CPGridView gridView) { return null;  }

        protected CPGridView Grid
        {
            get { return _pagesGrid; }
        }

        protected CPGridViewDatasourceHelper Dsh
        {
            get { return _dsh; }
        }

        protected virtual bool ShowSlideDescription { get { return false; } }

        protected virtual bool ShowSelectedSlideLabel { get { return false; } }

        protected abstract string SelectedSlideText { get; }

        protected virtual bool CanRevertAnnotation { get { return false; } }

        /// <summary>
        /// The base returns null, so subclasses that show slides override this to supply the item
        /// list.
        /// </summary>
        protected virtual CPList CreateSlideData()
        {
            return null;
        }

        protected virtual CPGridViewCellBase CreateSlidesHeaderCell(CPGridView gridView)
        {
            return null;
        }

        protected virtual CPGridViewCellBase CreateSlidesFooterCell(CPGridView gridView)
        {
            return null;
        }

        /// <summary>
        /// Rebuilding the helper's data and redrawing the grid makes each redrawn cell pass through
        /// CellDataSet again, which re-applies the selection highlight.
        /// </summary>
        public void InvalidateSlideData()
        {
            _dsh.InvalidateData();
            _pagesGrid.UpdateData(true);
        }

        /// <summary>
        /// Opens the annotation view over the root view with the current image and its size; cancel
        /// only closes the popup, while done replaces _exportImage and leaves _originalExportImage
        /// untouched so revert can restore it.
        /// </summary>
        private void AnnotationClicked()
        {
            double width = _exportImage.Width;
            double height = _exportImage.Height;

            CPAnnotationView annotationView = new CPAnnotationView(ContextId, NativeImageUtility.GetImageData(_exportImage), width, height,
                () =>
                {
                    CPPopupManager.Manager(ContextId).ClosePopup(_annotationPopupId);
                },
                (result) =>
                {
                    _exportImage = NativeImageUtility.GetImageFromImageData((BitmapSource)result);
                    _imageView.SetImage(_exportImage);
                    // The revert button only appears after annotating when the subclass allows
                    // revert.
                    _revertButton.IsHidden = !CanRevertAnnotation;
                    UpdateSelectedThumbnail();
                    CPPopupManager.Manager(ContextId).ClosePopup(_annotationPopupId);
                });
            _annotationPopupId = annotationView.Show(RVUtility.RootView(ContextId));
        }

        /// <summary>
        /// Restores the capture recorded when the slide was selected and pushes it back into the
        /// thumbnail.
        /// </summary>
        protected virtual void RevertAnnotationClicked()
        {
            _exportImage = _originalExportImage;
            _imageView.SetImage(_exportImage);
            _revertButton.IsHidden = true;
            UpdateSelectedThumbnail();
        }

        /// <summary>
        /// Stores the current image on the selected item twice, as the thumbnail source and as a
        /// converted bitmap on the data object, then redraws the grid.
        /// </summary>
        private void UpdateSelectedThumbnail()
        {
            RPExportItemInfo itemInfo = (RPExportItemInfo)Dsh.Data[_selectedCellIndex];
            itemInfo.Capture = _exportImage;
            itemInfo.DataObj.Capture = NativeImageUtility.ConvertImageToBitmap(_exportImage);
            InvalidateSlideData();
        }

        protected int SelectedSlideIndex {
            get { return _selectedCellIndex; }
            set { _selectedCellIndex = value; }
        }

        /// <summary>
        /// Clicking the already selected cell does nothing.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            int index = Dsh.Data.IndexOf(cell.Data);
            if (index != _selectedCellIndex)
            {
                // This has to run before the index changes below, because SaveEditingSlide writes
                // into the item at _selectedCellIndex, which is still the old slide here.
                SaveEditingSlide();
                ScrollToCell(cell);
                _selectedCellIndex = index;
                // The redraw sends the clicked cell through CellDataSet, where IsCellSelected now
                // matches the new index and SelectCell loads it.
                InvalidateSlideData();
            }
        }

        /// <summary>
        /// A cell counts as selected if its position matches the index or its item is flagged;
        /// SaveEditingSlide clears the flag so the old slide stops matching.
        /// </summary>
        protected virtual bool IsCellSelected(CPGridViewCellBase cell, RPExportItemInfo itemInfo)
        {
            return Dsh.Data.IndexOf(cell.Data) == _selectedCellIndex || itemInfo.IsSelected;
        }
        /// <summary>
        /// Called for each cell as data is bound; cells without an item are skipped.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase cell)
        {
            RPExportItemInfo itemInfo = (RPExportItemInfo)cell.Data;
            if (itemInfo != null)
            {
                if (IsCellSelected(cell, itemInfo))
                {
                    SelectCell(cell);
                }
            }
        }

        /// <summary>
        /// Clears the images and hides the editors, grid and separator, then disables export, since
        /// there is no slide to edit or export.
        /// </summary>
        protected virtual void CreateEmptyState()
        {
            _exportImage = null;
            _originalExportImage = null;
            _imageView.SetImage(_exportImage);
            _slideTitleLabel.IsHidden = true;
            _slideDescriptionLabel.IsHidden = true;
            _annotateButton.IsHidden = true;
            _revertButton.IsHidden = true;
            _imageContainer.IsHidden = true;
            _pagesGrid.IsHidden = true;
            _separatorV.IsHidden = true;
            _exportButton.Disable();
            TriggerLayout();
        }

        /// <summary>
        /// Writes the editors back into the item at the selected index. The title is read from the
        /// text box, and the subtitle from the description editor when it is shown.
        /// </summary>
        protected void SaveEditingSlide()
        {
            RPExportItemInfo itemInfo = (RPExportItemInfo)Dsh.Data[_selectedCellIndex];
            itemInfo.Title = _slideTitleLabel.GetText();
            if (ShowSlideDescription)
            {
                itemInfo.Subtitle = _slideDescriptionLabel.GetText();
            }
            itemInfo.Capture = _exportImage;
            // Clearing the flag leaves the index as the only way this item can still count as
            // selected after the selection moves.
            itemInfo.IsSelected = false;
            // The data object gets copies of the title, subtitle and image, so it matches the
            // item.
            itemInfo.DataObj.Title = itemInfo.Title;
            itemInfo.DataObj.Subtitle = itemInfo.Subtitle;
            itemInfo.DataObj.Capture = NativeImageUtility.ConvertImageToBitmap(_exportImage);
        }

        protected virtual void SelectCell(CPGridViewCellBase cell)
        {
            cell.SetSelected(true, false);
            RPExportItemInfo itemInfo = (RPExportItemInfo)cell.Data;
            itemInfo.IsSelected = true;
            _selectedCellIndex = _dsh.Data.IndexOf(itemInfo);
            // The label is 1-based: the item at index 2 is shown as slide 3.
            int slideNumber = _dsh.Data.IndexOf(itemInfo) + 1;
            _selectedSlideLabel.SetText(SelectedSlideText + " " + slideNumber.ToString());
            _slideTitleLabel.SetText(itemInfo.Title);
            _slideDescriptionLabel.SetText(itemInfo.Subtitle);
            // Table slides cannot be annotated, so the annotate button is hidden for them.
            _annotateButton.IsHidden = itemInfo.Type == RPExportDataObjectType.Table;
            // When the same capture is shown again, as after an annotation redraw, the original is
            // kept and revert stays visible; a different capture becomes the new original and
            // hides revert.
            if (_exportImage != itemInfo.Capture || _originalExportImage == null)
            {
                _revertButton.IsHidden = true;
                _originalExportImage = itemInfo.Capture;
            }
            _exportImage = itemInfo.Capture;
            _exportImageAspectRatio = itemInfo.DataObj.CaptureImageAspectRatio;
            _imageView.SetImage(_exportImage);
            TriggerLayout();
        }

        protected void ScrollToCell(CPGridViewCellBase cell)
        {
            if (cell != null && cell.Path != null)
            {
                _pagesGrid.ScrollCellIntoView(cell.Path);
            }
        }

        /// <summary>
        /// On small screens the grid is a strip along the bottom and the editors use the full
        /// width; on large screens separators split off a left column 190 units wide for the grid,
        /// and the editors fill the right.
        /// </summary>
        protected override void LayoutContent(double w, double h)
        {
            double leftColumnWidth = NativeUIUtility.Utility().Densify(190);

            // The strip height is one row plus small padding above and below.
            double gridHeight = _pagesGrid.RowHeight + _smallPadding * 2;

            double y = _top;

            // landscape widths, padding, and vertical placement
            double width = _resolvedWidth;

            if (_isSmallScreen)
            {
                View.MeasureView(_pagesGrid, _mediumPadding, h - _bah - gridHeight, w - (_mediumPadding * 2), gridHeight);
            }
            else
            {
                // Lines
                View.MeasureView(_separatorH, 0, y, w, _sh);
                View.MeasureView(_separatorV, leftColumnWidth, y + _sh, _sh, (h - y - _bah));
                y += _sh + _smallPadding;
                double propertiesHeight = h - y - _bah;

                // Left
                View.MeasureView(_pagesGrid, 0, y, leftColumnWidth, propertiesHeight);

                // Right
                width = width - leftColumnWidth - _sh;

                if (ShowSelectedSlideLabel)
                {
                    _selectedSlideLabel.CalculateSize(width);
                    double labelWidth = _selectedSlideLabel.GetCalculatedWidth();
                    // The label is right-aligned in the right-hand area and drawn at the theme's
                    // disabled opacity.
                    View.MeasureView(_selectedSlideLabel, _mediumPadding + leftColumnWidth + _sh + width - labelWidth, y, labelWidth, _selectedSlideLabel.GetCalculatedHeight(), CurrentTheme.DisabledOpacity);
                    y += _mediumPadding + _smallPadding;
                }
                else
                {
                    _selectedSlideLabel.IsHidden = true;
                }
            }

            View.MeasureView(_slideTitleLabel, _mediumPadding + (_isSmallScreen ? 0 : leftColumnWidth + _sh), y, width, _smallCellHeight);
            y += _smallCellHeight + _smallPadding;

            if (ShowSlideDescription)
            {
                View.MeasureView(_slideDescriptionLabel, _mediumPadding + (_isSmallScreen ? 0 : leftColumnWidth + _sh), y, width, _extraLargeCellHeight);

                _slideDescriptionLabel.TriggerSizeChanged();
                y += _extraLargeCellHeight + _smallPadding;
            }
            else
            {
                _slideDescriptionLabel.IsHidden = true;
            }
            // The image gets whatever height is left under the editors and above the bottom area,
            // less the strip height on small screens.
            double availableHeight = h - y - _bah - _smallPadding - (_isSmallScreen ? gridHeight : 0);

            // Image
            double imageWidth = ExportUtility.CAPTURE_WIDTH;
            double imageHeight = ExportUtility.CAPTURE_HEIGHT;
            // Wide images fill the width first and tall ones the height, and each is shrunk if it
            // overflows the other side. With a ratio of 2 and a width of 600, the height is 300;
            // if only 200 is available, it becomes 200 by 400. With a ratio of 0.5 and 400
            // available, the width is 200; if the width is only 150, it becomes 150 by 300.
            double aspectRatio = (_exportImageAspectRatio > 0) ? _exportImageAspectRatio : (imageWidth * 1.0d) / imageHeight;
            if (aspectRatio > 1)
            {
                imageWidth = width;
                imageHeight = (double)(width / aspectRatio);

                if (imageHeight > availableHeight)
                {
                    imageHeight = availableHeight;
                    imageWidth = (double)(availableHeight * aspectRatio);
                }
            }
            else
            {
                imageHeight = availableHeight;
                imageWidth = (double)(availableHeight * aspectRatio);

                if (imageWidth > width)
                {
                    imageWidth = width;
                    imageHeight = (double)(width / aspectRatio);
                }
            }


            // Centers the image horizontally within the editor area.
            double imageX = _mediumPadding + (_isSmallScreen ? 0 : leftColumnWidth + _sh) + (width / 2 - imageWidth / 2);
            _imageContainer.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            View.MeasureView(_imageContainer, imageX, y, imageWidth, imageHeight);
            _imageView.SetImage(_exportImage);
            _imageContainer.MeasureView(_imageView, 0, 0, imageWidth, imageHeight);

            // Set position annotate button
            double annotateX = w - _mediumPadding - _smallCellHeight - _smallPadding;
            // Moves y near the image's bottom edge so the buttons sit over its lower right corner.
            y += imageHeight - _smallCellHeight - _smallPadding;

            // A corner radius of half the button size makes the buttons round.
            _annotateButton.SetCornerRadius(_largeCellHeight / 2.0);
            _annotateButton.ClipToBounds = true;
            _revertButton.SetCornerRadius(_largeCellHeight / 2.0);
            _revertButton.ClipToBounds = true;

            View.MeasureView(_annotateButton, annotateX, y, _largeCellHeight, _largeCellHeight);
            if (CanRevertAnnotation)
            {
                // Revert sits immediately to the left of the annotate button, separated by small
                // padding.
                View.MeasureView(_revertButton, annotateX - _smallPadding - _largeCellHeight, y, _largeCellHeight, _largeCellHeight);
            }
            else
            {
                _revertButton.IsHidden = true;
            }
        }

        /// <summary>
        /// Left empty, so this class places nothing in the right header area.
        /// </summary>
        protected override void LayoutRightHeaderContent(double w, double h)
        {
        }
    }
}
