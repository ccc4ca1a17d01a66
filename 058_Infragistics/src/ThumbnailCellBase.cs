/*
 * An abstract base for thumbnail cells shows an RPExportItemInfo's title and its captured image,
 * with no checkbox. DataSet fills the label and image and restores selection from the data.
 * Selection events and every center layout pass restyle the border through ApplySelectedCellStyle.
 * LayoutCenterContentArea places the label and image in one of two arrangements depending on
 * _isSmallScreen. Subclasses can narrow the label through CalculateHeaderWidth or change the
 * selection style.
 */
using System.Windows.Controls;
using System.Windows;
using Infragistics.Controls.Editors;

namespace Infragistics
{
    public abstract class ThumbnailCellBase : CPGridViewItemCellBase
    {
        protected CPOverflowLabel _textLabel;
        /// <summary>
        /// The image view and its clipping container are private, so subclasses affect them only
        /// through DataSet and layout.
        /// </summary>
        private CPImageView _imageView;
        private CPView _imageContainer;

        protected double _smallPadding;
        protected double _padding;
        protected bool _isSmallScreen;

        public ThumbnailCellBase(string contextId, string identifier, bool isSmallScreen)
            : base(contextId, CPTheme.ItemGuideStyleExtraLarge, identifier)
        {
            _smallPadding = NativeUIUtility.Utility().Densify(5);
            _padding = NativeUIUtility.Utility().Densify(10);
            _isSmallScreen = isSmallScreen;

            _textLabel = new CPOverflowLabel(ContextId);
            _textLabel.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
            _textLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            _textLabel.SetTextAlignment(TextAlignment.Left);
            _textLabel.SetTextWrapping(false);
            _textLabel.ClipToBounds = true;
            _textLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            ContentContainer.AddSubview(_textLabel);

            _imageContainer = new CPView(ContextId)
            {
                ClipToBounds = true
            };

            _imageView = new CPImageView(ContextId);
            _imageContainer.AddSubview(_imageView);

            ContentContainer.AddSubview(_imageContainer);
        }

        protected override bool SupportsEdgePadding
        {
            get { return false; }
        }

        protected override double IndentPadding
        {
            get { return _padding; }
        }

        public override bool HasCenterContentArea
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// The default style is a BorderWidth1 accent border when selected and no border otherwise.
        /// The method is virtual so subclasses can replace it.
        /// </summary>
        protected virtual void ApplySelectedCellStyle()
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

        protected override void DataSet()
        {
            base.DataSet();

            // The cast is unchecked, so bound data must be an RPExportItemInfo or it throws
            // InvalidCastException.
            RPExportItemInfo data = (RPExportItemInfo)Data;

            _textLabel.SetText(data.Title);

            SetSelected(data.IsSelected);

            // The image is decoded from Capture only when Capture is non-null.
            if (data.Capture != null)
            {
                _imageView.SetImage(NativeImageUtility.GetImageFromImageData(NativeImageUtility.GetImageData(data.Capture)));
                _imageView.SetImageVerticalAlignment(ImageVerticalAlignment.Top);
            }
        }

        public override void OnSelected()
        {
            base.OnSelected();
            ApplySelectedCellStyle();
        }

        public override void OnUnselected()
        {
            base.OnUnselected();
            ApplySelectedCellStyle();
        }

        /// <summary>
        /// Subclasses can override this to give the label less than the space offered. By default
        /// the label gets all of it, which is w minus two small paddings.
        /// </summary>
        protected virtual double CalculateHeaderWidth(double availableWidth)
        {
            return availableWidth;
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            base.LayoutCenterContentArea(x, w, h, guide);
            // Restyling here, as well as in OnSelected and OnUnselected, keeps the border in step
            // with IsSelected on each layout pass.
            ApplySelectedCellStyle();

            // For example, with w=200 and small padding 5, the label is measured with
            // CalculateHeaderWidth(190), which returns 190 by default.
            var headerWidth = CalculateHeaderWidth(w - _smallPadding * 2);
            _textLabel.CalculateSize(headerWidth);

            double textH = _textLabel.GetCalculatedHeight();
            double topComponentsHeight = textH;

            // For example, w=200 gives an image width of 190 with padding 10, or 195 on small
            // screens with small padding 5.
            double imageWidth = w - (_isSmallScreen ? _smallPadding : _padding);

            // For example, with h=300, text 20, padding 10 and small padding 5, the height is
            // 300-20-20-5=255; on small screens it is 300-20-10-5=265.
            double imageHeight = h - topComponentsHeight
                - (_isSmallScreen ? _smallPadding : _padding) * 2 - _smallPadding;

            // Small screens put the image at the small-padding corner and the label along the
            // bottom edge of the cell.
            if (_isSmallScreen)
            {
                ContentContainer.MeasureView(_textLabel, _padding, h - _smallPadding - topComponentsHeight, headerWidth, topComponentsHeight, CurrentTheme.RestOpacity);

                ContentContainer.MeasureView(_imageContainer, _smallPadding, _smallPadding,
                    imageWidth, imageHeight);

                _imageContainer.MeasureView(_imageView, 0, 0, imageWidth, imageHeight);

                return;
            }

 
            // topComponentsHeight equals textH here, so the centring term is zero and the label
            // sits at _smallPadding.
            ContentContainer.MeasureView(_textLabel, _padding, _smallPadding + (topComponentsHeight - textH) / 2, headerWidth, topComponentsHeight, CurrentTheme.RestOpacity);
            // The image starts below the label, after one padding and one small padding.
            ContentContainer.MeasureView(_imageContainer, _padding, textH + _padding + _smallPadding,
                imageWidth, imageHeight);

            // The image view fills its container from 0,0, so the container's clipping bounds what
            // it draws.
            _imageContainer.MeasureView(_imageView, 0, 0, imageWidth, imageHeight);

            
        }
    }
}
