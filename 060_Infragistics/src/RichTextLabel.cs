using System;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Input;
using Infragistics;
using System.Windows.Documents;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// Hosts one child view, either filling the decorator or placed at an explicit rectangle.
    /// </summary>
    internal class CPNativeViewDecorator : CPViewBase
    {
        private UIElement _child;

        private bool _hasExplicitPosition;
        private double _left;
        private double _top;
        private double _width;
        private double _height;

        #region Constructor

        public CPNativeViewDecorator(string contextId) : base(contextId)
        { }

        #endregion // Constructor

        #region Public Properties

        #region Child

        public UIElement Child
        {
            get { return _child; }
            set
            {
                if (value != _child)
                {
                    if (_child != null)
                        this.RemoveSubview(_child);

                    _child = value;

                    if (_child != null)
                        this.AddSubview(_child);
                }
            }
        }

        #endregion // Child

        #region SetChildBounds

        public void SetChildLayout(double left, double top, double width, double height)
        {
            // Layout is redone only when the rectangle changes or a position is first set,
            // avoiding repeated size passes.
            if (!_hasExplicitPosition ||
                _left != left ||
                _top != top ||
                _width != width ||
                _height != height)
            {
                _hasExplicitPosition = true;
                _left = left;
                _top = top;
                _width = width;
                _height = height;

                this.MarkSizeDirty();
                this.TriggerSizeChanged();
            }
        }

        #endregion // SetChildBounds

        #region ClearChildLayout

        public void ClearChildLayout()
        {
            if (_hasExplicitPosition)
            {
                _hasExplicitPosition = false;

                this.MarkSizeDirty();
                this.TriggerSizeChanged();
            }
        }

        #endregion // ClearChildLayout

        #endregion // Public Properties

        #region Base Overrides

        #region SizeChanged

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            if (_child != null)
            {
                if (_hasExplicitPosition)
                {
                    this.MeasureView(_child, _left, _top, _width, _height);
                }
                else
                {
                    // Without an explicit position the child fills the whole decorator.
                    this.MeasureView(_child, 0, 0, w, h, 1.0);
                }
            }
        }

        #endregion // SizeChanged

        #endregion // Base Overrides
    }

    /// <summary>
    /// Provides information about a rich text mention.
    /// </summary>
    public class RichTextMentionClickInfo
    {
        #region Data

        private NativePoint _location;

        #endregion // Data

        #region Constructor

        public RichTextMentionClickInfo(string id, NativePoint location)
        {
            this.Id = id;
            _location = location;
        }

        #endregion // Constructor

        #region Public Properties

        /// <summary>
        /// Gets the id of the mention.
        /// </summary>
        public string Id { get; private set; }

        /// <summary>
        /// Gets the x coordinate of the click.
        /// </summary>
        public float X { get { return _location.X; } }

        /// <summary>
        /// Gets the y coordinate of the click.
        /// </summary>
        public float Y { get { return _location.Y; } }

        #endregion // Public Properties
    }

    /// <summary>
    /// The rich text label for displaying rich text documents.
    /// </summary>
    public class CPRichTextLabel : CPViewBase
    {
        #region Data
        private CPScrollView _scrollView;
        private CPNativeViewDecorator _scrollContent;
        private IGRichLabel _viewer;

        private bool _isDocumentDirty;
        private RichTextDocument _document;

        private float _fontSize;
        private FontFamily _font;

        private double _calcW;
        private double _calcH;
        private double _prevLimitWidth;

        private double _calcMinWidth;

        private ExecutionBlock _clickBlock;
        private ObjectBoolBlock _imageClickBlock;
        private ObjectBlock _mentionClickBlock;

        private ExecutionBlock _onLongPressBlock;

        private bool _isMeasureDirty = true;

        private double _hPadding;
        #endregion // Data

        #region Constructor

        /// <summary>
        /// Initializes a new <see cref="CPRichTextLabel"/>
        /// </summary>
        public CPRichTextLabel(string contextId, bool isSelectionEnabled)
            : base(contextId)
        {
            // Selection is disabled on Android and BlackBerry touch devices.
            if (PlatformInfo.Type == PlatformType.Android && PlatformInfo.IsPrimaryInputTouch)
            {
                isSelectionEnabled = false;
            }
            else if (PlatformInfo.Type == PlatformType.BlackBerry && PlatformInfo.IsPrimaryInputTouch)
            {
                isSelectionEnabled = false;
            }

            this.IsSelectionEnabled = isSelectionEnabled;

            CPTheme theme = this.CurrentTheme;

            _scrollView = new CPScrollView(this.ContextId);
            _scrollView.PinchGestureEnabled = false;
            _scrollView.AlwaysBounceVertical = false;
            this.AddSubview(_scrollView);

            _scrollContent = new CPNativeViewDecorator(this.ContextId);
            _scrollView.AddSubview(_scrollContent);

            _viewer = new IGRichLabel(this.ContextId);
            _viewer.IsSelectionEnabled = this.IsSelectionEnabled;
            _viewer.Focusable = this.IsSelectionEnabled;
            _viewer.ClipToBounds = true;

            _viewer.HorizontalScrollBarVisibility = ScrollBarVisibility.Hidden;
            _viewer.VerticalScrollBarVisibility = ScrollBarVisibility.Hidden;

            // The handler is added with handledEventsToo so it still runs after the viewer marks
            // the wheel event handled.
            _viewer.AddHandler(UIElement.MouseWheelEvent, new MouseWheelEventHandler(
                delegate(object o, MouseWheelEventArgs e)
                {
                    // Allowing the MouseWheel event to propagate to the CPScrollView.
                    e.Handled = false;
                }), true);

			_viewer.FontSize = theme.FontSizeBody;
            _viewer.FontFamily = RichTextInlineBuilderBase.GetResolvedFont(theme.RegularFont);

            _scrollContent.Child = _viewer;
        }

        #endregion // Constructor

        #region Base Overrides

        #region SizeChanged
        /// <summary>
        /// Responds to a size change.
        /// </summary>
        /// <param name="w"></param>
        /// <param name="h"></param>
        public override void SizeChanged(double w, double h)
        {
            this.VerifyDocument();

            base.SizeChanged(w, h);

            this.MeasureView(_scrollView, 0, 0, w, h, 1.0);

            // Remeasure when the content is dirty or the width changed; the limit excludes the
            // padding on both sides, e.g. width 300 with padding 10 gives 280.
            if (_isMeasureDirty || (_prevLimitWidth != 0 && w != _prevLimitWidth + (_hPadding * 2)))
            {
                // Ensure zero or greater limit width.
                double limitWidth = Math.Max(0f, w - (_hPadding * 2));
                this.CalculateSizeToFit(limitWidth);
            }

            double contentWidth = _calcW + (_hPadding * 2);

            if (this.VerticalContentAlignment == RichTextVerticalAlignment.Top)
            {
                _scrollContent.ClearChildLayout();
            }
            else
            {
                // Content taller than the view is placed at top 0, since its height is clamped to
                // the view height before centering.
                double minHeight = Math.Min(_calcH, h);
                double top;

                if (this.VerticalContentAlignment == RichTextVerticalAlignment.Bottom)
                {
                    top = h - minHeight;
                }
                else
                {
                    // Centering: view height 200 and content 120 gives top 100 - 60 = 40.
                    top = h / 2 - minHeight / 2;
                }

                _scrollContent.SetChildLayout(0, top, Math.Max(contentWidth, w), _calcH);
            }

            // The scroll content is never smaller than the view, so a short document still fills
            // it.
            _scrollView.SetContentSize(Math.Max(contentWidth, w), Math.Max(_calcH, h));             
        }

        #endregion // SizeChanged
        #region CalculateSizeToFit
        /// <summary>
        /// Calculates the size of the implementor.
        /// </summary>
        public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();

            // Zero means no width limit, so the natural unwrapped size is measured.
            this.CalculateSizeToFit(0);
        }
        public void CalculateSizeToFit(double limitWidth)
        {
            this.VerifyDocument();

            // Results are cached until the document changes or a different limit is requested.
            if (_isMeasureDirty || _prevLimitWidth != limitWidth)
            {
                _isMeasureDirty = false;
                _prevLimitWidth = limitWidth;

                if (_document == null)
                {
                    // A null document measures as zero in all dimensions.
                    _calcMinWidth = _calcW = _calcH = 0;
                    return;
                }

                _calcMinWidth = RichTextDocumentMinSizeHelper.CalculateMinSize(
                    this.ContextId,
                    _document,
                    _fontSize,
                    _font,
                    limitWidth);

                // The limit is widened to the minimum so text is never wrapped narrower than its
                // widest unbreakable part; zero stays unlimited.
                if (limitWidth != 0 && limitWidth < _calcMinWidth)
                    limitWidth = _calcMinWidth;

                RichTextDocumentMeasureHelper helper = new RichTextDocumentMeasureHelper(this.ContextId);
                helper.ParagraphFontSize = _fontSize;
                helper.ParagraphFont = _font;
                helper.Reset(limitWidth);
                _document.Blocks.Accept(helper);

                _calcW = helper.Width;
                _calcH = helper.Height;
            }
        }
        #endregion // CalculateSizeToFit
        #region GetCalculatedHeight
        /// <summary>
        /// Gets the calculated size for the given width.
        /// 
        /// For many views, this value is already calculated.
        /// However, some views must measure and calculte its size.
        /// To avoid duplicate calculate costs, this method exists
        /// to query the current size based on previous SizeChanged operations.
        /// </summary>
        /// <returns></returns>
        public override double GetCalculatedHeight()
        {
            return _calcH;
        }
        #endregion // GetCalculatedHeight
        #region GetCalculatedWidth
        /// <summary>
        /// Gets the calculated size for the given width.
        /// 
        /// For many views, this value is already calculated.
        /// However, some views must measure and calculte its size.
        /// To avoid duplicate calculate costs, this method exists
        /// to query the current size based on previous SizeChanged operations.
        /// </summary>
        /// <returns></returns>
        public override double GetCalculatedWidth()
        {
            if (_prevLimitWidth != 0)
                return Math.Min(_prevLimitWidth, _calcW);
            return _calcW;
        }
        #endregion // GetCalculatedWidth

        #endregion // Base Overrides

        #region Private Methods

        #region VerifyDocument
        private void VerifyDocument()
        {
            // The flow document is rebuilt lazily, on the next size or measure pass, rather than
            // on each property change.
            if (_isDocumentDirty)
            {
                _isDocumentDirty = false;
                RichTextDocument rtdoc = _document;

				// If the rich text document is null, leave the Document null.
				FlowDocument doc = null;

                if (rtdoc != null)
                {
                    RichTextFlowDocumentBuilder builder = new RichTextFlowDocumentBuilder(this.ContextId, rtdoc);
                    builder.ClickImageCallback = _imageClickBlock;
                    builder.ClickMentionCallback = _mentionClickBlock;
                    builder.ParagraphFontSize = _fontSize;
                    builder.ParagraphFont = _font;

                    // Characters that change later trigger a new measure of the viewer so its
                    // layout follows them.
                    builder.InvalidateCharacterBlock = new IntBlock(delegate(int i)
                    {
                        _viewer.InvalidateMeasure();
                    });

                    doc = builder.Document;
                    doc.FontSize = _viewer.FontSize;
                    doc.FontFamily = _viewer.FontFamily;
                    // Padding goes inside the document, matching the padding subtracted from the
                    // limit width in SizeChanged.
                    doc.PagePadding = new Thickness(this.HorizontalPadding, 0, this.HorizontalPadding, 0);
                    rtdoc.Blocks.Accept(builder);
                }
                
				_viewer.Document = doc;
			}
		}
		#endregion // VerifyDocument
        #endregion // Private Methods

        #region Public Properties

        #region Document
        /// <summary>
        /// Gets or sets the rich text document.
        /// </summary>
        public RichTextDocument Document
        {
            get { return _document; }
            set
            {
                if (value != _document)
                {
                    _document = value;
                    // Both flags are set so the next pass rebuilds the flow document and
                    // remeasures it.
                    _isDocumentDirty = true;
                    _isMeasureDirty = true;
                    this.MarkSizeDirty();
                }
            }
        }
        #endregion // Document

        #region IsSelectionEnabled
        /// <summary>
        /// Indicates whether selection is enabled.
        /// </summary>
        public bool IsSelectionEnabled { get; private set; }
        #endregion // IsSelectionEnabled

        #endregion // Public Properties

        #region Public Methods

        #region SetFont
        /// <summary>
        /// Sets the font.
        /// </summary>
        /// <param name="font"></param>
        public void SetFont(float fontSize, FontFamily font)
        {
            // Both the document and the measure cache are marked dirty so the new font is
            // rebuilt and remeasured on the next pass.
            _isDocumentDirty = true;
            _isMeasureDirty = true;
            _fontSize = fontSize;
            _font = font;
            this.MarkSizeDirty();
        }
        #endregion // SetFont

        #region SetTextColor
        /// <summary>
        /// Sets the text color.
        /// </summary>
        /// <param name="textColor"></param>
        public void SetTextColor(Color textColor)
        {
            _viewer.Foreground = new SolidColorBrush(textColor);
        }
        #endregion // SetTextColor

        #region SetBackgroundColor
        /// <summary>
        /// Sets the background color.
        /// </summary>
        /// <param name="background"></param>
        public override void SetBackgroundColor(Color background)
        {
            this.Background = new SolidColorBrush(background);
        }
        #endregion // SetBackgroundColor

        #endregion // Public Methods

        #region Public Events

        #region RegisterClick
        /// <summary>
        /// Registers a callback to invoke when the cell is clicked.
        /// </summary>
        /// <param name="block"></param>
        public void RegisterClick(ExecutionBlock block)
        {
            _clickBlock = block;
            _viewer.RegisterClick(block);
        }
        #endregion // RegisterClick

        #region RegisterImageClick
        /// <summary>
        /// Registers a callback to invoke when the an image in the text is clicked.
        /// </summary>
        /// <param name="block"></param>
        public void RegisterImageClick(ObjectBoolBlock block)
        {
            _imageClickBlock = block;
            _viewer.RegisterImageClick(block);
        }
        #endregion // RegisterImageClick

        #region RegisterMentionClick

        /// <summary>
        /// Registers a callback to invoke when a mention is clicked.
        /// </summary>
        /// <param name="block"></param>
        public void RegisterMentionClick(ObjectBlock block)
        {
            _mentionClickBlock = block;
            _viewer.RegisterMentionClick(block);
        }

        #endregion // RegisterMentionClick

        #region SetOnLongPressBlock

        public void SetOnLongPressBlock(ExecutionBlock value)
        {
            _onLongPressBlock = value;
        }

        #endregion // SetOnLongPressBlock

        #endregion // Public Events

        #region Public Properties

        #region HorizontalPadding

        public double HorizontalPadding 
        {
            get 
            { 
                return _hPadding; 
            }
            set
            {
                _hPadding = value;

                // While a remeasure is pending, VerifyDocument or the next pass applies padding;
                // otherwise the current document is updated directly.
                if (!_isMeasureDirty)
                {
                    if (_viewer.Document != null)
                        _viewer.Document.PagePadding = new Thickness(this.HorizontalPadding, 0, this.HorizontalPadding, 0);
                }
            }
        }

        #endregion // HorizontalPadding

        #region VerticalContentAlignment
        private RichTextVerticalAlignment _verticalContentAlignment;
        /// <summary>
        /// Gets or sets how text is aligned vertically within the control.
        /// </summary>
        public RichTextVerticalAlignment VerticalContentAlignment
        {
            get { return _verticalContentAlignment; }
            set
            {
                _verticalContentAlignment = value;
            }
        }
        #endregion // VerticalContentAlignment

        #endregion // Public Properties
    }
}
