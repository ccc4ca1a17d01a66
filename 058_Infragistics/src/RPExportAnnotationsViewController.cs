/*
 * Drives the export-images screen, where every dashboard capture becomes a removable slide and an
 * empty state appears once none remain. The constructor can append a newly taken capture, and it
 * picks the image used for export and clipboard copy. ViewDidLoad builds the optional clipboard
 * button and the hidden empty-state views. The overridden hooks supply slide data, grid cells and
 * layout to the base class. Removing a slide edits both the grid data and dashboardData.Captures
 * so the two stay aligned. Adding images goes out through the screenshot callback, and Done hands
 * the capture list back through the export callback on Close.
 */
using System.Collections.Generic;
using Infragistics.AppBuilder.Reporting.Native;
using Infragistics.ReportPlus.DataLayer;
using System;
using Core.NetStandard;

// CSOFF: CommentsCheck
// CSOFF: StyleCheck
// CSOFF: RedundantBaseCall
namespace Infragistics
{
    public class RPExportAnnotationsViewController : RPExportSlidesViewControllerBase
    {
        private CPIconLabelButton _copyToClipboardButton;
        private CPViewBase        _emptyStateContainer;
        private PathIconView      _emptyStateIcon;
        private CPLabel           _emptyStateTitle;
        private CPLabel           _emptyStateSubTitle;
        private CPIconLabelButton _emptyStateButton;
        /// <summary>
        /// Invoked from Close with _annotations.
        /// </summary>
        private ObjectBlock       _exportDataCallback;
        /// <summary>
        /// Invoked with the current SelectedSlideIndex by all three add-image buttons: the
        /// empty-state button, the fixed-column cell and the slides footer cell.
        /// </summary>
        private IntBlock          _addScreenshotCallback;
        /// <summary>
        /// Stays null until ExportDashboardData assigns the capture list to it.
        /// </summary>
        private CPList            _annotations;
        /// <summary>
        /// When true, CreateSlideData selects the last slide instead of _lastSelectedSlideIndex.
        /// </summary>
        private bool              _scrollToLastSlide;
        /// <summary>
        /// Lets IsCellSelected scroll the selected slide into view once, on the first cell query
        /// after construction.
        /// </summary>
        private bool              _firstLoad;
        private int               _lastSelectedSlideIndex;

        public RPExportAnnotationsViewController(string contextId, RPExportDashboardObject dashboardData, ObjectBlock exportDataCallback, IntBlock addScreenshotCallback, RPExportDataObject addCapture, bool scrollToLastSlide, int lastSelectedSlideIndex)
            : base(contextId, dashboardData)
        {
            _exportDataCallback = exportDataCallback;
            _addScreenshotCallback = addScreenshotCallback;
            RPExportDataObject addedCapture = null;
            _scrollToLastSlide = scrollToLastSlide;
            _lastSelectedSlideIndex = lastSelectedSlideIndex;
            _firstLoad = true;
           
            // Now a new capture can be added with the dashboard.
            // If it was, use the new one for export image
            if (addCapture != null)
            {
                addedCapture = addCapture;
                // The new capture is appended at the end of the list, so it becomes the last slide
                // and is selected when scrollToLastSlide is true.
                dashboardData.Captures.Add(addCapture);
            }
            // Otherwise, pick the first capture as the export image
            else if (dashboardData.Captures.Count > 0)
            {
                addedCapture = (RPExportDataObject)dashboardData.Captures[0];
            }

            // With no added capture and an empty list, the export image and aspect ratio are not
            // assigned here.
            if (addedCapture != null)
            {
                _exportImageAspectRatio    = addedCapture.CaptureImageAspectRatio;
                _exportImage               = NativeImageUtility.ConvertBitmapToImage(addedCapture.Capture);
            }
        }

        private void CopyImageToClipboard()
        {
            // Copies _exportImage, which this class sets only in the constructor from the added or
            // first capture, not from the selected slide.
            RVUtility.Utility(ContextId).CopyNativeImageToClipboard(_exportImage, View);
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
            Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportImages);

            // The button is created only where the platform supports copying images, so
            // _copyToClipboardButton may stay null; CreateEmptyState checks for that.
            if (PlatformInfo.SupportsCopyImageToClipboard)
            {
                string text = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CopyToClipboard);

                _copyToClipboardButton = _buttonArea.AddLeftButton((PathIcon)null, text, delegate(double x, double y)
                {
                    CopyImageToClipboard();
                }, CPIconButtonStyle.Opaque);
            }

            // The empty state is built up front but hidden; CreateEmptyState reveals it, and
            // LayoutContent positions it only while it is visible.
            _emptyStateContainer = new CPViewBase(ContextId);
            _emptyStateContainer.IsHidden = true;
            _emptyStateIcon = new PathIconView(ContextId);
            _emptyStateIcon.SetIcon(EMIcons.Icons().GetPhotoGalleryIcon());
            _emptyStateIcon.SetIntColor(CurrentTheme.HintTextColor.Color);
            _emptyStateContainer.AddSubview(_emptyStateIcon);

            _emptyStateTitle = new CPLabel(ContextId);
            _emptyStateTitle.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddImages));
            _emptyStateTitle.SetTextColor(CurrentTheme.ForegroundColorOverMainAtRest.Native);
            _emptyStateTitle.SetFont((float)CurrentTheme.FontSizeH4, CurrentTheme.BoldFont);
            _emptyStateContainer.AddSubview(_emptyStateTitle);

            _emptyStateSubTitle = new CPLabel(ContextId);
            _emptyStateSubTitle.SetTextWrapping(true);
            _emptyStateSubTitle.SetTextAlignment(System.Windows.TextAlignment.Center);
            _emptyStateSubTitle.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddImagesMessage));
            _emptyStateSubTitle.SetTextColor(CurrentTheme.ForegroundColorOverMainAtRest.Native);
            _emptyStateSubTitle.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            _emptyStateContainer.AddSubview(_emptyStateSubTitle);

            _emptyStateButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.SecondaryColor);
            _emptyStateButton.SetIcon(EMIcons.Icons().GetPlusIcon());
            _emptyStateButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Image));
            UIUtility.SetAccessibilityNameIfNotSet(_emptyStateButton, "addImageButton");
            _emptyStateButton.AddClickHandler(delegate(double x, double y)
            {
                PresentDashboardForScreenshot();
            });
            _emptyStateContainer.AddSubview(_emptyStateButton);
            View.AddSubview(_emptyStateContainer);

            ApplyLayoutForScreenSize(_isSmallScreen);
        }

        public override void Close()
        {
            // _annotations is null unless ExportDashboardData ran first. A plain close hands null
            // to the callback, while Done hands over the capture list.
            if(_exportDataCallback != null)
            {
                _exportDataCallback.Invoke(_annotations);
            }
            base.Close();
        }

        protected override void ExportDashboardData()
        {
            // The edited slide is saved before the list is taken and Close runs, so the callback
            // sees the list after that save.
            SaveEditingSlide();
            _annotations = _dashboardData.Captures;
            Close();
        }

        protected override CPGridViewColumnDefinition CreateGridViewColumn(CPGridViewCellSetupDelegate setupCellDelegate, bool isSmallScreen)
        {
            // Each slide cell gets a remove action bound to its own item data, which routes to
            // RemoveSlide.
            CPGridViewColumnDefinition slidesColumn =  new CPGridViewColumnDefinition(ContextId, this,
                delegate(string id)
                {
                    return new AnnotationSlideEditorCell(ContextId, id, isSmallScreen, delegate (object slideData)
                    {
                        RemoveSlide((RPExportItemInfo)slideData);
                    });
                }
            );
            return slidesColumn;
        }

        protected override CPGridViewColumnDefinition CreateGridViewFixedColumn(CPGridView gridView)
        {
            CPGridViewColumnDefinition footerCell = new CPGridViewColumnDefinition(ContextId, this,
               delegate(string id)
               {
                   string identifier = "fixedColumnCell";
                   // Cells are reused by identifier. A new one is built only when the grid has
                   // none to hand back, and its button opens the screenshot flow.
                   CPGridViewButtonFooterCell cell = gridView.DequeueReusableCellWithIdentifier(identifier) as CPGridViewButtonFooterCell;

                   if (cell == null)
                   {
                       string title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Image);
                       cell = new CPGridViewButtonFooterCell(ContextId, title, delegate(object o)
                       {
                           PresentDashboardForScreenshot();
                       }, CPTheme.ButtonGuideStyleMedium, identifier);
                       cell.DisplayButtonInTheCenter = true;
                   }
                   return cell;
               }
            );
            // The fixed column is 120 units wide after Densify, whatever the screen size.
            footerCell.Width = CPColumnWidth.CreateWithFixedWidth(NativeUIUtility.Utility().Densify(120));
            return footerCell;
        }

        protected override bool ExportButtonLocationRight
        {
            get { return true; }
        }

        protected override bool HasHeaderContent
        {
            get { return false; }
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.ExportImage);
        }

        /// <summary>
        /// No selected-slide caption and a zero right header width, consistent with
        /// HasHeaderContent being false.
        /// </summary>
        protected override string SelectedSlideText
        {
            get { return null; }
        }

        protected override double GetRightHeaderContentWidth()
        {
            return 0;
        }

        protected override string DoneButtonText
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done);
            }
        }

        protected override CPList CreateSlideData()
        {
            CPList data = new CPList();
            // Slide i gets index i and display number i + 1, so the third capture becomes index 2
            // shown as 3. It keeps its capture in DataObj so RemoveSlide can drop the matching
            // capture.
            for (int i = 0; i < _dashboardData.Captures.Count; i++)
            {
                RPExportDataObject capture = (RPExportDataObject)_dashboardData.Captures[i];
                RPExportItemInfo itemInfo = new RPExportItemInfo(i, i + 1, false, capture.Title, capture.Subtitle, NativeImageUtility.ConvertBitmapToImage(capture.Capture), RPExportDataObjectType.Annotation);
                itemInfo.DataObj = capture;
                data.Add(itemInfo);
            }

            // An empty list leaves SelectedSlideIndex untouched and marks nothing selected.
            if (data.Count > 0)
            {
                // With three captures and _scrollToLastSlide true, index 2 is selected; otherwise
                // the index given to the constructor is used as it stands.
                SelectedSlideIndex = _scrollToLastSlide ? data.Count - 1 : _lastSelectedSlideIndex;
                ((RPExportItemInfo)data[SelectedSlideIndex]).IsSelected = true;
            }
           
            return data;
        }

        protected override bool IsCellSelected(CPGridViewCellBase cell, RPExportItemInfo itemInfo)
        {
            // The flag is cleared first, so only the first cell query scrolls and later queries go
            // straight to the base check.
            if (_firstLoad)
            {
                _firstLoad = false;

                CPCellPath scrollPath = null;
                // The selected index goes into the third coordinate of the path on small screens
                // and into the first coordinate otherwise.
                if (_isSmallScreen)
                {
                    scrollPath = new CPCellPath(0, 0, SelectedSlideIndex);
                }
                else
                {
                    scrollPath = new CPCellPath(SelectedSlideIndex, 0, 0);
                }

                Grid.ScrollCellIntoView(scrollPath, null);
            }

            return base.IsCellSelected(cell, itemInfo);
        }

        private void RemoveSlide(RPExportItemInfo slideData)
        {
            // The index is read before removal so it can be compared with SelectedSlideIndex. The
            // matching capture is then removed from dashboardData too, keeping both lists aligned.
            int index = Dsh.Data.IndexOf(slideData);
            Dsh.Data.Remove(slideData);
            _dashboardData.Captures.Remove(slideData.DataObj);
            int count = Dsh.Data.Count;
            // Removing the selected slide moves the selection to the previous slide, clamped at 0.
            // With four slides and slide 2 selected, removing it selects slide 1. Removing a
            // selected slide 0 selects the new first slide, also at 0.
            if (SelectedSlideIndex == index && count > 0)
            {
                index = Math.Max(0, index - 1);
                RPExportItemInfo itemInfo = (RPExportItemInfo)Dsh.Data[index];
                itemInfo.IsSelected = true;
                SelectedSlideIndex = index;
            }
            else if (index < SelectedSlideIndex)
            {
                // Removing a slide before the selection shifts the selection down by one so it
                // still points at the same item; for example, selected 3 with slide 1 removed
                // becomes 2.
                SelectedSlideIndex--;
            }

            InvalidateSlideData();
            // Once the last slide is gone, the empty state replaces the list, and
            // SelectedSlideIndex keeps its old value.
            if (count == 0)
            {
                CreateEmptyState();
            }
        }

        protected override CPGridViewCellBase CreateSlidesFooterCell(CPGridView gridView)
        {
            if(_isSmallScreen)
            {
                return null;
            }

            // Built like the fixed-column cell and reused by identifier, but on small screens no
            // footer cell is returned at all.
            string identifier = "footerCell";
            CPGridViewButtonFooterCell cell = gridView.DequeueReusableCellWithIdentifier(identifier) as CPGridViewButtonFooterCell;
            if(cell == null)
            {
                cell = new CPGridViewButtonFooterCell(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Image), delegate(object o)
                {
                    PresentDashboardForScreenshot();
                }, CPTheme.ButtonGuideStyleMedium, identifier);
                cell.DisplayButtonInTheCenter = true;
            }
            return cell;
        }

        protected override void CreateEmptyState()
        {
            // Hides the clipboard button only when it was created, then shows the empty-state
            // views before the base handling.
            if(_copyToClipboardButton != null)
            {
                _copyToClipboardButton.IsHidden = true;
            }
            _emptyStateContainer.IsHidden = false;
            base.CreateEmptyState();
        }

        private void PresentDashboardForScreenshot()
        {
            // Without a callback, the add-image buttons do nothing.
            if (_addScreenshotCallback != null)
            {
                _addScreenshotCallback.Invoke(SelectedSlideIndex);
            }
        }

        protected override void LayoutContent(double w, double h)
        {
            base.LayoutContent(w, h);

            if(!_emptyStateContainer.IsHidden)
            {
                // Views stack top to bottom in a column textWidth wide, each centred at half the
                // column minus half its own width. Before Densify, a 180 column and an 80-wide
                // title put the title at 90 - 40 = 50, and the 100 icon at 40.
                double iconSize = NativeUIUtility.Utility().Densify(100);
                double textWidth = NativeUIUtility.Utility().Densify(180);
                _emptyStateTitle.CalculateSizeToFit();
                _emptyStateSubTitle.CalculateSizeToFit(textWidth);
                _emptyStateButton.CalculateSizeToFit();

                // totalHeight adds the same gaps used below (Padding5 after the icon and the
                // title, Padding10 after the subtitle) plus the four view heights.
                double totalHeight = CurrentTheme.Padding10 + (2 * CurrentTheme.Padding5) + iconSize + _emptyStateTitle.GetCalculatedHeight() + _emptyStateSubTitle.GetCalculatedHeight() + _emptyStateButton.GetCalculatedHeight();
                double y = 0;
                _emptyStateContainer.MeasureView(_emptyStateIcon, (textWidth / 2) - (iconSize / 2), y, iconSize, iconSize);
                y += iconSize + CurrentTheme.Padding5;
                double w1 = _emptyStateTitle.GetCalculatedWidth();
                double h1 = _emptyStateTitle.GetCalculatedHeight();
                _emptyStateContainer.MeasureView(_emptyStateTitle, (textWidth/2) - (w1/2), y, w1, h1);
                y += h1 + CurrentTheme.Padding5;
                w1 = _emptyStateSubTitle.GetCalculatedWidth();
                h1 = _emptyStateSubTitle.GetCalculatedHeight();
                _emptyStateContainer.MeasureView(_emptyStateSubTitle, (textWidth/2) - (w1/2), y, w1, h1);
                y += h1 + CurrentTheme.Padding10;
                w1 = _emptyStateButton.GetCalculatedWidth();
                h1 = _emptyStateButton.GetCalculatedHeight();
                _emptyStateContainer.MeasureView(_emptyStateButton, (textWidth/2) - (w1/2), y, w1, h1);

                // The container is centred in the w by h area, then raised by _bah.
                View.MeasureView(_emptyStateContainer, (w / 2) - (textWidth / 2), (h / 2) - (totalHeight / 2) - _bah, textWidth, totalHeight);
            }
        }
    }
}
// CSON: CommentsCheck
// CSON: StyleCheck
// CSON: RedundantBaseCall
