/*
 * Wraps a single content view in a navigation-bar controller: the constructor stores the view,
 * title, icon and nav-bar flag, and ViewDidLoad later applies the title, adds the content view and
 * builds the right-hand bar buttons. Escape-key handling and close requests go to the content view
 * when it implements the keyboard delegate, and closing goes through the popup manager using the
 * content's popup id. Layout stretches the content view over the whole controller area.
 */
using System.Windows.Controls;

namespace Infragistics
{
    public class CPContentViewController : ViewControllerBase
	{
		private CPViewBase  _contentView;
		private string      _titleValue;
        private PathIcon    _titleIcon;
        private bool        _hasNavBar;
		private bool		_hasClose;
		private CPList      _additionalButtons;

        /// <summary>
        /// The base controller takes its context id from the content view, so the view must already
        /// belong to the right context. A close button is wanted by default; SetHasCloseButton can
        /// turn it off.
        /// </summary>
        public CPContentViewController( CPViewBase view, string title, PathIcon titleIcon, bool hasNavigationBar ) : base( view.ContextId )
        {
            UIUtility.SetAccessibilityNameIfNotSet( view, "ContentGridView" );

            _contentView = view;
            _titleValue = title;
            _titleIcon = titleIcon;
            _hasNavBar = hasNavigationBar;
			_hasClose = true;
		}

		/// <summary>
		/// Only stores the list; the buttons are placed in ViewDidLoad, so this has to be called
		/// before the view loads to have any effect.
		/// </summary>
		public void AddNavBarButtons( CPList buttons )
		{
			this._additionalButtons = buttons;
        }

		public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            TitleIcon = _titleIcon;
            Title = _titleValue;
            
            View.AddSubview( _contentView );

            // The close button appears only when it is enabled and the content is a popup
            // delegate, because Close needs that delegate's PopupId to find the popup.
            if (_hasClose && _contentView is CPPopupViewDelegate)
            {
				CPIconLabelButton closeButton = CurrentTheme.CreateNavBarButton( null, UIPathIcons.Icons().GetEMCloseIcon(), delegate(double x, double y)
				{
					this.Close();
				} );

				AddRightBarButtonItem( closeButton );

				UIUtility.SetAccessibilityName( closeButton, "overflow_options_button_Close" );
            }

			// Extra buttons are added after the close button, in list order, and each entry must
			// be a CPInteractionView or the cast throws.
			if (_additionalButtons != null)
			{
				for (int i = 0; i < _additionalButtons.Count; i++)
				{
					AddRightBarButtonItem((CPInteractionView)_additionalButtons[i]);
				}
			}
        }

		/// <summary>
		/// Like AddNavBarButtons, this is read only in ViewDidLoad, so changing it afterwards does
		/// not add or remove an existing button.
		/// </summary>
		public void SetHasCloseButton(bool hasClose)
		{
			_hasClose = hasClose;
		}

        public override void Close()
        {
            CPPopupViewDelegate popView = _contentView as CPPopupViewDelegate;

            // The popup is looked up through the manager for this controller's context and closed
            // by the content view's popup id.
            CPPopupManager.Manager( ContextId ).ClosePopup( popView.PopupId, true );
        }

        public CPViewBase ContentView
        {
            get
            {
                return _contentView;
            }
        }

        protected override bool CustomNavBarExeperience
        {
            get
            {
                return true;
            }
        }

        protected override bool HasTitleIcon
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// A content view that implements CPKeyboardDelegate decides how Escape behaves; otherwise
        /// the base controller's mode applies.
        /// </summary>
        protected override EscapeKeyCloseMode EscapeKeyMode
        {
            get
            {
                if (_contentView is CPKeyboardDelegate)
                {
                    return ((CPKeyboardDelegate)_contentView).GetEscapeKeyModeAction();
                }
                else
                {
                    return base.EscapeKeyMode;
                }
            }
        }

        protected override void AskToClose()
        {
            if (_contentView is CPKeyboardDelegate)
            {
                ((CPKeyboardDelegate)_contentView).AskToCloseAction();
            }
            else
            {
                base.AskToClose();
            }
        }

        public override bool HasNavBar
        {
            get
            {
                return _hasNavBar;
            }
        }

        public override void LayoutSubviews( double w, double h )
        {
            // The content view is measured at the origin with the controller's full width and
            // height after the base layout runs.
            base.LayoutSubviews( w, h );

            View.MeasureView( _contentView, 0, 0, w, h );
        }
    }
}
