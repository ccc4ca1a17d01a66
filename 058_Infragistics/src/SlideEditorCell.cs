/*
 * A thumbnail cell for one export item shows its captured image together with a header row holding
 * a label and an inclusion checkbox. DataSet copies an RPExportItemInfo into the views.
 * LayoutCenterContentArea places them in one of two arrangements, one for small screens and one
 * for normal screens. CheckBoxClicked writes the toggled state back to the item and notifies
 * CheckBoxStateDelegate. On small screens the label shows the page number instead of the title,
 * and the checkbox is hidden.
 */
using System;
using System.Linq;
using System.Windows.Controls;
using CafePress.Native;
using Infragistics.Controls.Editors;
using System.Windows;

namespace Infragistics
{
    public class SlideEditorCell : ThumbnailCell
    {
        private CPImageView _imageView;
        private CPView _imageContainer;

        public SlideEditorCell(string contextId, string identifier, bool isSmallScreen)
            : base(contextId, identifier, isSmallScreen, CPTheme.ButtonGuideStyleTinyMouseOnly)
        {
            // The container clips its content, so the image view, sized to the same box at 0,0,
            // cannot draw outside the area given during layout.
            _imageContainer = new CPView(ContextId)
            {
                ClipToBounds = true
            };

            _imageView = new CPImageView(ContextId);
            _imageContainer.AddSubview(_imageView);

            ContentContainer.AddSubview(_imageContainer);
        }

        protected override void DataSet()
        {
            base.DataSet();

            // The cast is unchecked, so bound data must be an RPExportItemInfo; any other type
            // throws InvalidCastException.
            RPExportItemInfo data = (RPExportItemInfo) Data;

            _textLabel.SetText(_isSmallScreen ? data.PageNum.ToString() : data.Title);

            SetSelected(data.IsSelected);

            // The image is cleared when Capture is null, so the cell does not keep a picture from
            // earlier data.
            if (data.Capture != null)
            {
                _imageView.SetImage(NativeImageUtility.GetImageFromImageData(NativeImageUtility.GetImageData(data.Capture)));
                _imageView.SetImageVerticalAlignment(ImageVerticalAlignment.Top);
            }
            else
            {
                _imageView.SetImage(null);
            }

            // The checkbox reflects IsIncluded, which is kept separately from the IsSelected flag
            // used for the border.
            _checkBox.SetChecked(data.IsIncluded ? CPCheckedState.Pressed : CPCheckedState.UnPressed);
        }

        protected override void ApplySelectedCellStyle()
        {
            if (IsSelected)
            {
                SetBorderWidth(CurrentTheme.BorderWidth1);
                SetBorderColor(CurrentTheme.AccentColor.Native);
            }
            else
            {
                SetBorderWidth(0);
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            base.LayoutCenterContentArea(x, w, h, guide);
            ApplySelectedCellStyle();

            _checkBox.CalculateSizeToFit();
            var checkBoxWidth = _checkBox.GetCalculatedWidth();

            // The label gets the width left after the checkbox and two small paddings. For
            // example, w=200, checkbox 24 and small padding 5 give 200-24-10=166.
            var textWidth = w - checkBoxWidth - _smallPadding * 2;
            _textLabel.CalculateSize(textWidth);

            double textH = _textLabel.GetCalculatedHeight();

            var topComponentsHeight = _isSmallScreen ? textH : Math.Max(textH, _checkBox.GetCalculatedHeight());

            double imageWidth = w - (_isSmallScreen ? _smallPadding : _padding);

            // Image height is h minus the header row, the top and bottom padding, and one more
            // small padding. For example, h=300, header 20, padding 10 and small padding 5 give
            // 300-20-20-5=255.
            double imageHeight = h - topComponentsHeight 
                - (_isSmallScreen ? _smallPadding : _padding) * 2 - _smallPadding;

            // On small screens the checkbox is hidden, so the header is only the label, placed
            // along the bottom edge of the cell.
            _checkBox.IsHidden = _isSmallScreen;
            if (_isSmallScreen)
            {
                ContentContainer.MeasureView(_textLabel, _padding, h - _smallPadding - topComponentsHeight, textWidth, topComponentsHeight, CurrentTheme.RestOpacity);
                
                ContentContainer.MeasureView(_imageContainer, _smallPadding, _smallPadding,
                    imageWidth, imageHeight);
                _imageContainer.MeasureView(_imageView, 0, 0, imageWidth, imageHeight);

                return;
            }

            // In the normal layout the label is centred in the header row at the top, and the
            // checkbox sits after the label width plus a small padding. The image starts below
            // textH plus both paddings.
            ContentContainer.MeasureView(_textLabel, _padding, _smallPadding + (topComponentsHeight - textH) / 2, textWidth, topComponentsHeight, CurrentTheme.RestOpacity);
            ContentContainer.MeasureView(_checkBox, _padding + textWidth + _smallPadding, _smallPadding, checkBoxWidth, topComponentsHeight);
            ContentContainer.MeasureView(_imageContainer, _padding, textH + _padding + _smallPadding,
                imageWidth, imageHeight);
            _imageContainer.MeasureView(_imageView, 0, 0, imageWidth, imageHeight);
        }

        public override void CheckBoxClicked()
        {
            // The visual state is toggled first and then read back, so IsIncluded always matches
            // what the checkbox shows.
            _checkBox.SetChecked(_checkBox.State == CPCheckedState.Pressed ? CPCheckedState.UnPressed : CPCheckedState.Pressed);
            RPExportItemInfo data = (RPExportItemInfo)Data;
            data.IsIncluded = _checkBox.State == CPCheckedState.Pressed;
            // The item's own IsSelected is re-applied after the click.
            SetSelected(data.IsSelected);
            // If no delegate is set, the null-conditional call skips the notification.
            CheckBoxStateDelegate?.CellCheckedStateChanged(data.IsIncluded, this);
        }

    }
}
