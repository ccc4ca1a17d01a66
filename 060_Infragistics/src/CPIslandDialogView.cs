/*
 * Wraps a content view in a rounded card filled with the theme's item background and shows it as a
 * modal dialog tied to a given view. The title, icon and close-button flag are passed through to
 * CPPopupManager. On large screens, layout insets the card by the theme's outer island padding,
 * while the reported size comes straight from the card. The popup delegate callbacks do nothing.
 */
namespace Infragistics
{
    using Core;

    /// <summary>
    /// A view that shows a an island backed by a white card background, with a dialog heading (which shows title and icon), and a main content view
    /// </summary>
    public class CPIslandDialogView : CPView, CPPopupViewDelegate
    {
        #region Members

        CPContentView _contentView;
        string _title;
        PathIcon _icon;
        CPViewBase _relView;
        bool _hasCloseButton;
        #endregion

        #region Constructor

        public CPIslandDialogView(string contextId, PathIcon icon, string title, CPViewBase view, CPViewBase relView, bool hasCloseButton) : base(contextId)
        {
            _icon = icon;
            _title = title;
            _relView = relView;
            _hasCloseButton = hasCloseButton;

            _contentView = new CPContentView(this.ContextId);
			_contentView.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);

			// Clipping stops the supplied view from drawing outside its own bounds inside the
			// card.
			view.ClipToBounds = true;
			_contentView.AddContentView(view);

			this._contentView.SetCornerRadius(this.CurrentTheme.IslandCornerRadius);
            // The card keeps the item background color set just after construction.
            this._contentView.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            this.AddSubview(_contentView);
        }

        #endregion

        #region Methods

        #region Size Methods

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // Example: a 400x300 view on a large screen with padding 16 places the card at
            // (16,16), sized 368x268. On other screens the card fills the whole view.
            double hPadding = this.CurrentTheme.IsLargeScreen ? this.CurrentTheme.OuterIslandPadding : 0;
            this.MeasureView(_contentView, hPadding, hPadding, w - hPadding * 2, h - hPadding * 2, 1);
        }

        public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();
            _contentView.CalculateSizeToFit();
        }

        public override double GetCalculatedWidth()
        {
            // Returns the card's size without the large-screen padding that SizeChanged adds
            // around it.
            return _contentView.GetCalculatedWidth();
        }

        public override double GetCalculatedHeight()
        {
            return _contentView.GetCalculatedHeight();
        }

        #endregion

        #region Show Modal Dialog

        public void Show()
        {
            // Passes this view as the dialog content. The title and icon stored by the constructor
            // are used only here, for the popup heading.
            CPPopupManager.ShowModalDialogWithView(_relView, this, _title, _icon, null, _hasCloseButton);
        }

        #endregion

        #region CPPopupViewDelegate

        public string PopupId { get; set; }

        public void PopupFinishedShowing()
        {
        }

        public void CleanupAfterPopupCloses()
        {
        }

        public void PopupClosing()
        {
        }
        #endregion
        #endregion
    }
}
