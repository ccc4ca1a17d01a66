/*
 * An editable heading: a label that shows the title, or a placeholder while it is empty, next to
 * an edit button, with padding on both sides. Clicking the view or the edit button opens the popup
 * text editor, and RenameComplete stores a trimmed, changed value through the Title setter and
 * reports it through the titleModified callback. Sizing has two steps: CalculateSize works out the
 * label and button sizes for a width limit and caches them, and SizeChanged places the subviews
 * from those cached values. When no explicit tooltip text is given, the title text itself is used
 * as the tooltip.
 */
using System;
using System.Windows.Media;

namespace Infragistics
{
	public class CPEditableTitle : CPInteractionView
	{
		private CPOverflowLabel     _titleLabel;
		private CPIconButton        _editButton;
		private Color               _titleColor;
		private ObjectBlock         _titleModified;
		private double              _currentOpacity;
		private double              _restOpacity;
		private string              _tooltip;
		private string              _editPopupTitleText;
        private string              _placeHolderText;
        private string              _cancelEditText;
        private string              _acceptEditText;
        private PathIcon            _acceptEditIcon;
        private bool                _canEdit;
        private double              _leftEdgePadding;
        private double              _rightEdgePadding;

        private bool                _ignoreSizeChanged;

        private double              _calcWidth;
        private double              _calcHeight;
        private double              _labelWidth;
        private double              _labelHeight;


		/// <summary>
		/// The label starts out showing the placeholder at the disabled opacity until a real title
		/// is set. The edit button is disabled but drawn at rest opacity 1 with a clickable cursor.
		/// </summary>
		public CPEditableTitle( string contextId, string placeholderText, string editPopupTitleText, ObjectBlock titleModified, PathIcon editButtonIcon, string editButtonTooltip, string acceptEditText, string cancelEditText, PathIcon acceptEditIcon ) : base( contextId )
		{
            _canEdit = true;
			_tooltip = editButtonTooltip;
			_titleColor = CurrentTheme.ForegroundColor.Native;
            _titleModified = titleModified;
            _editPopupTitleText = editPopupTitleText;
            _placeHolderText = placeholderText;
            _cancelEditText = cancelEditText;
            _acceptEditText = acceptEditText;
            _acceptEditIcon = acceptEditIcon;

            _titleLabel = new CPOverflowLabel( ContextId );
            _titleLabel.SetFont( CurrentTheme.FontSizeH2, CurrentTheme.RegularFont );
            _titleLabel.SetText( _placeHolderText );
            AddSubview( _titleLabel );
            _currentOpacity = CurrentTheme.DisabledOpacity;
            _restOpacity = CurrentTheme.RestOpacity;

            _editButton = new CPIconButton( ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Minimal );
            _editButton.SetIcon( editButtonIcon );
            _editButton.Disable();
            _editButton.IgnoreDisabledOpacity = true;
            _editButton.RestOpacity = 1;
            _editButton.SetCursor(CPCursors.Clickable);
			
			// A non-null edit tooltip is fixed for the whole view; when it is null, the Title
			// setter uses each new title as the tooltip.
			if (_tooltip != null)
            {
                SetTooltip( _tooltip, null );
            }

            _editButton.AddClickHandler( delegate( double x, double y )
            {
                EditTitle();
            } );
            AddSubview( _editButton );

            IsFocusable = false;

            SupportsInteractionOpacity = true;
            _leftEdgePadding = CurrentTheme.Padding20;
            _rightEdgePadding = CurrentTheme.Padding10;

            UIUtility.SetAccessibilityName( this, "editableTitle" );
            UIUtility.SetAccessibilityName( _editButton, "editableTitleButton" );
            UIUtility.SetAccessibilityName( _titleLabel, "editableTitleLabel" );
        }

        public double LeftEdgePadding
        {
            get
            {
                return _leftEdgePadding;
            }
        }

		protected override bool SupportsHighlightBackgroundView
		{
			get
			{
                return true;
			}
		}

		/// <summary>
		/// Tooltips are offered when there is explicit tooltip text, or when the title label
		/// overflows and its full text needs showing.
		/// </summary>
		protected override bool SupportsTooltips
		{
			get
			{
				return _tooltip != null || _titleLabel.IsOverflow();
			}
		}

		protected override void HandleClick( double x, double y )
		{
            if ( _canEdit )
            {
                EditTitle();
            }
		}

        /// <summary>
        /// Only the left padding changes here; the right padding stays at the theme's Padding10.
        /// </summary>
        public void SetPadding( double padding )
        {
            _leftEdgePadding = padding;
        }

		public void SetRestOpacity( double opacity )
		{
			_restOpacity = opacity;
		}

		public void SetFont( float fontSize, FontFamily font )
		{
			_titleLabel.SetFont( fontSize, font );
		}

		public void SetTextColor( Color color )
		{
			this._titleColor = color;
			_titleLabel.SetTextColor( _titleColor );
			// The edit button's colour is the text colour passed through LightenOrDarkenColor with
			// a factor of 0.2, so it follows the text colour.
			_editButton.SetColor( ColorUtility.ConvertToNative( ColorUtility.LightenOrDarkenColor( ColorUtility.ConvertToInt( color), .2) )  );
		}

        public virtual void EditTitle()
        {
            CPPopupManager.ShowTextEditorPopup( this, Title, _editPopupTitleText, _acceptEditText, _cancelEditText, _acceptEditIcon, delegate( string s )
            {
                RenameComplete( s );
            } );
        }

        /// <summary>
        /// The edit is ignored when the trimmed value is empty or equals the current title, so no
        /// callback fires for a no-op. Example: "  Report  " becomes "Report" and is ignored if the
        /// title is already "Report".
        /// </summary>
        private void RenameComplete( string val )
        {
			val = NativeStringUtility.Trim(val);
			if (!"".Equals(val) && !val.Equals(Title))
			{
				Title = val;
				if (_titleModified != null)
				{
					_titleModified(val);
				}
				TriggerSizeChanged();
			}
		}

		/// <summary>
		/// Measuring itself at 1x1 while _ignoreSizeChanged is set attaches the view without
		/// letting SizeChanged lay out subviews from stale sizes. Example: limit 300, button 32,
		/// paddings 20 and 10 leave 238 for the label; the width is the smaller of 238 and the
		/// label's natural width plus 62, and the height is the larger of the button and label
		/// heights. Without editing, the button adds 0.
		/// </summary>
		public double CalculateSize( double limitingWidth )
		{
            _ignoreSizeChanged = true;
            CPViewBase parentView = (CPViewBase)GetParent();
            if ( parentView != null )
            {
                parentView.MeasureView( this, 0, 0, 1, 1 );
            }
            _ignoreSizeChanged = false;

            double editButtonSize = _canEdit ? _editButton.GetCalculatedHeight() : 0;
            double available = limitingWidth - editButtonSize - _leftEdgePadding - _rightEdgePadding;
            _labelHeight = _titleLabel.CalculateSize( available );
            _calcHeight = Math.Max( editButtonSize, _labelHeight );

            _labelWidth = Math.Min( available, _titleLabel.GetCalculatedWidth() );
            _calcWidth = _labelWidth + editButtonSize + _leftEdgePadding + _rightEdgePadding;
            
			return _calcHeight;
		}

        public override double GetCalculatedWidth()
        {
            return _calcWidth;
        }

        public override double GetCalculatedHeight()
        {
            return _calcHeight;
        }

        public override void SizeChanged( double w, double h )
        {
            base.SizeChanged( w, h );
            // A corner radius of half the height gives rounded ends; it is set even during the 1x1
            // measure pass.
            SetCornerRadius( h / 2 );

            if ( _ignoreSizeChanged )
            {
                return;
            }

            double editButtonSize = _editButton.GetCalculatedHeight();
            // The button is hidden when editing is off; CalculateSize already left no width for
            // it, and the label is centered vertically and placed from the cached label size.
            _editButton.IsHidden = !_canEdit;

            MeasureView( _titleLabel, _leftEdgePadding, ( h - _labelHeight ) / 2, _labelWidth, _labelHeight, ResolveOpacity( _currentOpacity, true ) );
            MeasureView( _editButton, _labelWidth + _leftEdgePadding, ( h - editButtonSize ) / 2, editButtonSize, editButtonSize, ResolveOpacity (CurrentTheme.RestOpacity, true ) );
        }

		public void DisplayTooltip()
		{
			if (_tooltip != null)
			{
				ShowTooltipForDuration(5);
			}
		}

        public void CanEdit( bool canEdit )
        {
            _canEdit = canEdit;
            // Turning editing off also turns off the background highlight and interaction opacity
            // and resets the cursor, then re-runs layout so the button is hidden.
            DisableBackgroundHighlights = !_canEdit;
            SupportsInteractionOpacity = _canEdit;
            if (canEdit)
            {
                SetCursor(CPCursors.Clickable);
            }
            else
            {
                SetCursor(CPCursors.Default);
            }
            TriggerSizeChanged();
        }

        private string _text;
		public string Title
		{
			get
			{
				return _text;
			}
			set
			{
                _text = value;

                if ( _tooltip == null )
                {
                    SetTooltip( _text, null );
                }

                // An empty or null title shows the placeholder at the disabled opacity; a real
                // title shows at the configured rest opacity.
                if ( _text != null && !_text.Equals( "" ) )
                {
                    _titleLabel.SetText( Title );
                    _currentOpacity = _restOpacity;
                }
                else
                {
                    _titleLabel.SetText( _placeHolderText );
                    _currentOpacity = CurrentTheme.DisabledOpacity;
                }
                TriggerSizeChanged();
            }
		}
	}
}
