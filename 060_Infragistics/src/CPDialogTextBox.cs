/*
 * A themed dialog text field: it wraps a single- or multi-line text view and adds a
 * focus-dependent border, shadow and opacity, error state with icon and tooltip, an optional
 * character limit with a remaining-count label, progress indicator, left icon, custom icon and one
 * extra button. Focus and text-change events from the inner text view flow into TextboxGotFocus,
 * TextboxLostFocus and TextViewTextChanged, which recompute styles through EnsureTextViewStyles
 * and then call the registered callbacks. _textHasFocus, _hasText and _errorState are the shared
 * state that every style pass reads, so anything that changes them calls EnsureTextViewStyles or
 * EnsureStates afterwards. Layout is split into left, center and right content areas, with the
 * center area sizing the text view either vertically centered or top-aligned.
 */
using System;
using System.Windows.Media;

namespace Infragistics
{
    public class CPDialogTextBox : CPGridViewItemCellBase, DynamicFocusableContainer
    {
		private ExecutionBlock      _textChanged;
        private ExecutionBlock      _lostFocusBlock;
		private ExecutionBlock		_gotFocusBlock;
		private ObjectBlock			_selfRefTextChanged;
		protected CPTextView        _textView;
        private string              _errorState;
		protected bool		        _textHasFocus;
        private bool                _isReadOnly;
        private PathIconView        _errorIcon;
        private ProgressDisplayView _progressView;
        private CPViewBase          _customIconView;
        private PathIconView        _iconView;
        private CPLabel             _remainingCharactersLabel;
        public bool                 ShowErrorIconOnError = true;

        public bool UseShadow;
        public bool UseBorder ;
        public bool SupportsHoverBackground ;
        public bool TopAligned ;

        private Color               _originalColor;
        private CPThemeColor        _disabledBgColor;
        private bool                _currentlyDisabled;
                             
        protected double            _textBoxOpacity;
        private double              _hintOpacity;

        private string				_characterLimitText;
        private int					_characterLimit = -1;
        private bool                _hasText;

        private double              _topPadding;
        private FontFamily          _font;
        private float               _overrideFontSize;

        private CPIconButton        _additionalButton;
        private ExecutionBlock      _additionalButtonClick;

        /// <summary>
        /// Defaults to a single-line box with the medium item guide and the identifier "x".
        /// </summary>
        public CPDialogTextBox( string contextId ) : this( contextId, false, CPTheme.ItemGuideStyleMedium, "x" )
        {
        }
		
        public CPDialogTextBox( string contextId, bool multiLine, string sizingGuide, string identifier ) : base( contextId, sizingGuide, identifier )
        {
            IsFocusable = true;


            UseShadow = true;
            UseBorder = true ;
            SupportsHoverBackground = true ;

            // SetupView runs before the text view exists, so overrides cannot touch _textView
            // there.
            SetupView();

            if( multiLine )
            {
                _textView = new CPMultilineTextView( ContextId );
            }
            else
            {
                _textView = new CPTextView( ContextId );
            }
			
            // The font is applied right after the text view is created, because ApplyFont does
            // nothing while _textView is null.
            EnsureFont();
            
            _textView.RegisterGotFocus(delegate()
            {
                TextboxGotFocus();
            } );

            _textView.RegisterLostFocus(delegate()
            {
                TextboxLostFocus();
            } );

            // These three registrations are the only path from the inner text view into this
            // class's focus styling and text-change handling.
            _textView.RegisterTextChanged(delegate()
			{
				TextViewTextChanged();
			});

			SetCornerRadius(CurrentTheme.ItemCornerRadius);


			_textView.SetHintTextColor(CurrentTheme.ForegroundColor.Native);
            _textView.SetTextColor(CurrentTheme.ForegroundColor.Native);
			_textView.TextBoxPadding = 0;

            ContentContainer.AddSubview(_textView );
            CurrentTheme.ApplyLevel2Shadow(ShadowView);
			// Starts in the unfocused style so the border, opacity and shadow are correct before
			// any focus event arrives.
			EnsureTextViewStyles(false);

            UIUtility.SetAccessibilityName( _textView, "DialogTextBox" );
        }

        protected virtual void SetupView()
        {
        }

        public void RegisterCustomKeyCommandsCallback(ListBlock keyCommandsCallback)
		{
			_textView.RegisterCustomKeyCommandsCallback( keyCommandsCallback );
		}

		/// <summary>
		/// Only records the colour; it takes effect on the next Disable, which swaps the background
		/// while the box is disabled.
		/// </summary>
		public void UseDislabedBGColor()
		{
			_disabledBgColor = CurrentTheme.DisabledTextBoxBackgroundColor;
		}

        public override void Disable()
        {
            base.Disable();

            // The _currentlyDisabled guard makes repeated Disable calls harmless: _originalColor
            // is captured only on the first one, so a second call cannot overwrite it with the
            // disabled colour and leave Enable restoring the wrong background.
            if (!_currentlyDisabled)
            {
                _currentlyDisabled = true;
				_textView.Disable();
                if (_disabledBgColor != null)
                {
                    _originalColor = GetBackgroundColor();
                    UpdateBgColor(_disabledBgColor.Native);
                }

            }
        }

        protected virtual void UpdateBgColor(Color color)
        {
            SetBackgroundColor(color);
        }

        public override void Enable()
        {
            base.Enable();

            // Restores the background saved in Disable only when a disabled colour was in use,
            // then clears the flag so the next Disable saves again.
            if (_currentlyDisabled)
            {
				_textView.Enable();
                if (_disabledBgColor != null)
                {
                    UpdateBgColor(_originalColor);
                }
                _currentlyDisabled = false;
            }
        }

        /// <summary>
        /// Read-only is expressed as disabled plus not focusable, with IgnoreDisabledOpacity set
        /// first so the disable does not use the disabled opacity; hover background support is
        /// turned off in both directions and is not restored when read-only is cleared.
        /// </summary>
        public void SetReadOnly( bool readOnly )
        {
			_textView.SetReadOnly( readOnly );
			SupportsHoverBackground = false;
            _isReadOnly = readOnly;
            IsFocusable = !readOnly;
            IgnoreDisabledOpacity = true;
            if ( readOnly )
            {
                Disable();
            }
            else
            {
                Enable();
            }
        }

        public override void Setup()
        {
            base.Setup();
            _font = CurrentTheme.RegularFont;
        }

        public void SetIcon( PathIcon icon )
        {
            // The icon view is created once on first use and reused for later icons; its presence
            // is what makes HasLeftContent true.
            if ( _iconView == null )
            {
                _iconView = new PathIconView( ContextId );
                _iconView.IconColor = CurrentTheme.ForegroundColor.Native;
                _iconView.OutlineOnly = false;
                ContentContainer.AddSubview( _iconView );
            }
            _iconView.SetIcon( icon );
        }

        public void SetCustomIconView( CPViewBase view )
        {
            // A previous custom icon view is removed and unloaded before the new one is added, so
            // at most one is attached. The new view must not be null, since it is added straight
            // away.
            if ( _customIconView != null )
            {
                ContentContainer.RemoveSubview( _customIconView );
                _customIconView.Unload();
            }
            _customIconView = view;
            ContentContainer.AddSubview( _customIconView );
        }

        /// <summary>
        /// Each Register method keeps a single callback, so registering again replaces the earlier
        /// one rather than adding another.
        /// </summary>
        public void RegisterTextChanged( ExecutionBlock action )
		{
			_textChanged = action;
		}

		public void RegisterSelfRefTextChangedBlock( ObjectBlock action )
		{
			_selfRefTextChanged = action;
		}

        public void RegisterLostFocus( ExecutionBlock action )
        {
            _lostFocusBlock = action;
        }

		public void RegisterGotFocus( ExecutionBlock action )
		{
			_gotFocusBlock = action;
		}

		protected virtual void TextboxGotFocus()
        {
			EnsureTextViewStyles( true );

			if ( _gotFocusBlock != null )
			{
				_gotFocusBlock();
			}
		}

        protected virtual void TextboxLostFocus()
        {
            EnsureTextViewStyles( false );

            if ( _lostFocusBlock != null )
            {
                _lostFocusBlock();
            }
        }

        public CPThemeColor FocusBorderColor { get; set;}

        /// <summary>
        /// Order matters here: EvaluateViewStyle sets opacities, shadow and the focus border colour
        /// first, then the error state overrides the border colour and forces a border even when
        /// UseBorder is false. TriggerSizeChanged at the end re-runs layout so the new opacities
        /// and icon visibility are applied.
        /// </summary>
        protected virtual void EnsureTextViewStyles( bool hasFocus )
        {
			CPThemeColor actualWhiteBorder = EvaluateViewStyle( hasFocus );

            if ( UseBorder )
            {
                SetBorderWidth( CurrentTheme.BorderWidth1 );    
            }
            else
            {
                SetBorderWidth( 0 );
            }

            if ( IsInErrorState )
            {
                // The error icon is created lazily on the first error and kept afterwards; later
                // passes only toggle IsHidden.
                if ( ShowErrorIconOnError && _errorIcon == null )
                {
                    _errorIcon = new PathIconView( ContextId );
                    _errorIcon.OutlineOnly = false;
                    _errorIcon.SetIcon( UIPathIcons.Icons().GetErrorAlertIcon() );
                    ContentContainer.AddSubview( _errorIcon );
                }
                SetBorderColor( CurrentTheme.ErrorColorTextOnly.Native );
                SetBorderWidth( CurrentTheme.BorderWidth1 );
            }
            else
            {
                SetBorderColor( actualWhiteBorder.Native );
            }

            if ( _errorIcon != null )
            {
                _errorIcon.IsHidden = !IsInErrorState || !ShowErrorIconOnError;
            }

			TriggerSizeChanged();
		}

        protected virtual CPThemeColor TextboxBorderColor
        {
            get
            {
                return CurrentTheme.DividerColor;
            }
        }

        /// <summary>
        /// Records the focus state and returns the border colour to use: focused and editable means
        /// full rest opacity, text at 1 when there is text or at the disabled opacity for the hint,
        /// a shadow if UseShadow, the remaining-character label shown and FocusBorderColor when it
        /// is set. Otherwise the theme rest opacity applies, the text uses rest opacity or
        /// HintTextOpacity, hover highlight follows SupportsHoverBackgroundResolved, and the shadow
        /// and counter are hidden. A read-only box that has focus takes the unfocused branch.
        /// </summary>
        protected CPThemeColor EvaluateViewStyle( bool hasFocus )
        {
            _textHasFocus = hasFocus;

			CPThemeColor textboxBorderColor = TextboxBorderColor;

            if ( hasFocus && !_isReadOnly )
            {
                RestOpacity = 1;
                if ( _hasText )
                {
                    _textBoxOpacity = 1;
                }
                else
                {
                    _textBoxOpacity = CurrentTheme.DisabledOpacity;
                }
                DisableBackgroundHighlights = true;

                if ( UseShadow )
                {
                    ShowShadow();
                }
                else
                {
                    HideShadow();
                }
				if (_remainingCharactersLabel != null)
				{
					_remainingCharactersLabel.IsHidden = false;
				}

                if (FocusBorderColor != null)
                {
                    textboxBorderColor = FocusBorderColor;
                }
            }
            else
            {
                RestOpacity = CurrentTheme.RestOpacity;
                if ( _hasText )
                {
                    _textBoxOpacity = CurrentTheme.RestOpacity;
                }
                else
                {
                    _textBoxOpacity = HintTextOpacity;
                }
				if ( SupportsHoverBackgroundResolved )
				{
					DisableBackgroundHighlights = false;
				}
				else
				{
					DisableBackgroundHighlights = true;
				}
                HideShadow();
                if (_remainingCharactersLabel != null)
				{
					_remainingCharactersLabel.IsHidden = true;
				}
            }

            return textboxBorderColor;
		}

		protected virtual bool SupportsHoverBackgroundResolved
		{
			get
			{
                return SupportsHoverBackground;
			}
		}

		protected override void ClearFocusStyling()
        {
            base.ClearFocusStyling();
			SetBorderColor( CurrentTheme.DividerColor.Native );
        }

        protected override void HandleClick( double x, double y )
        {
            base.HandleClick( x, y );
            SetFocus();
        }

        /// <summary>
        /// Setting this re-runs the style pass, so the new hint opacity shows at once.
        /// </summary>
        public double OverrideHintTextOpacity
        {
            get
            {
                return _hintOpacity;
            }
            set
            {
                _hintOpacity = value;
                EnsureStates();
            }
        }

        /// <summary>
        /// A positive override wins; 0 or a negative value falls back to the theme disabled
        /// opacity.
        /// </summary>
        public virtual double HintTextOpacity
        {
            get
            {
                if ( OverrideHintTextOpacity > 0 )
                {
                    return OverrideHintTextOpacity;
                }
                return CurrentTheme.DisabledOpacity;
            }
        }

		/// <summary>
		/// The text is a template in which "%@" is replaced by the remaining count; nothing is
		/// shown until both the text and a positive limit are set.
		/// </summary>
		public void SetCharacterLimitText( string limitText)
		{
			_characterLimitText = limitText;
			UpdateCharacterLimit();
		}

        /// <summary>
        /// The limit can only be set here, and this also creates the counter label, so whenever
        /// _characterLimit is positive the label exists for UpdateCharacterLimit. The label starts
        /// hidden and is shown only while the box is focused.
        /// </summary>
        public void SetCharacterLimit( int limit )
		{
			_characterLimit = limit;
			if (_remainingCharactersLabel == null)
			{
				_remainingCharactersLabel = new CPLabel( ContextId );
				_remainingCharactersLabel.SetFont( CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont );
				_remainingCharactersLabel.IsHidden = true;
				AddSubview( _remainingCharactersLabel );
			}
			UpdateCharacterLimit();
		}

		/// <summary>
		/// Remaining count is the limit minus the current length, or the full limit when there is
		/// no text. Example: a limit of 10 with "hello" gives 5, so "%@ left" becomes "5 left".
		/// </summary>
		private void UpdateCharacterLimit()
		{
			if (_characterLimit > 0 && !CPStringUtility.IsNullOrEmpty( _characterLimitText ))
			{
				int remainingChars = _characterLimit;
				if (_hasText)
				{
					remainingChars -= GetText().Length;
				}
				_remainingCharactersLabel.SetText( NativeStringUtility.Replace( _characterLimitText, "%@", remainingChars.ToString()));
			}
		}

		public void EnsureStates()
		{
            EnsureTextViewStyles( _textHasFocus );
		}

        /// <summary>
        /// An empty error string still counts as an error state: SetError(null) gives an error
        /// border and icon but no tooltip, since the tooltip checks only for non-empty text.
        /// </summary>
        public bool IsInErrorState
		{
			get
			{
				return _errorState != null;
			}
		}

        protected override CPViewBase ResolveTooltipContent()
        {
            if ( !CPStringUtility.IsNullOrEmpty( _errorState ) )
            {
                return new CPLabelTooltip( ContextId, _errorState, null, CurrentTheme.ErrorColor );
            }
            return base.ResolveTooltipContent();
        }

        protected override CPThemeColorSet TooltipColorResolved
        {
            get
            {
                if ( !CPStringUtility.IsNullOrEmpty( _errorState ) )
                {
                    return CurrentTheme.ErrorColor;
                }
                return base.TooltipColorResolved;
            }
        }

        protected override bool SupportsTooltips
        {
            get
            {
                return base.SupportsTooltips || !CPStringUtility.IsNullOrEmpty( _errorState );
            }
        }

        /// <summary>
        /// _hasText is updated first so the counter and the style pass see the new value; styles
        /// are recomputed only when the box switches between empty and non-empty.
        /// </summary>
        protected virtual void TextViewTextChanged()
        {
			bool hasText = !CPStringUtility.IsNullOrEmpty(GetText());
			bool modifiedFocusState = hasText != _hasText;
			if (modifiedFocusState)
			{
				_hasText = hasText;
			}
			if (_characterLimit > 0)
			{
				// Text over the limit is cut back and the caret moved to the end. Example: a limit
				// of 5 with "abcdefg" pasted becomes "abcde". The early return skips the style
				// update and both callbacks for this over-limit change.
				if (hasText && GetText().Length > _characterLimit)
				{
					SetText( NativeStringUtility.Substring( GetText(), 0, _characterLimit ) );
					_textView.MoveCaretToTheEnd();
					return;
				}
				else
				{
					UpdateCharacterLimit();
					TriggerSizeChanged();
				}
			}
			if (modifiedFocusState)
			{
				EnsureStates();
			}
            if ( _textChanged != null )
			{
				_textChanged();
			}
			// The self-referencing callback receives this text box, so one handler can serve
			// several boxes.
			if(_selfRefTextChanged != null)
			{
				_selfRefTextChanged(this);
			}
		}

        protected override bool SupportsShadow
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// When set, element focus changes are passed to the inner text view instead of the base
        /// element focus handling.
        /// </summary>
        public bool LinkElementFocusToTextFocus { get; set; }

        public override void ElementGotFocus()
        {
            if ( LinkElementFocusToTextFocus )
            {
                _textView.SetFocus();
            }
            else
            {
                base.ElementGotFocus();
            }
        }
        public override void ElementLostFocus()
        {
            if ( LinkElementFocusToTextFocus )
            {
                _textView.ClearFocus();
            }
            else
            {
                base.ElementLostFocus();
            }
        }

        public virtual void ClearFocus()
        {
            _textView.ClearFocus();
        }

        public virtual string GetText()
		{
			return _textView.GetText();
		}

        public virtual void SetText( string text )
		{
			_textView.SetText(text);
		}

        public virtual void SetHintText( string hintText )
        {
            _textView.SetHintText( hintText );
        }

        public void SetError( string errorTitle )
		{
            if ( errorTitle == null )
            {
                errorTitle = "";
            }
			UpdateErrorState( errorTitle );
		}

		public void ClearError()
		{
			UpdateErrorState( null );
		}

		/// <summary>
		/// The tooltip is hidden only when a non-empty error is cleared to null or empty; styles
		/// are recomputed with the current focus so the border and icon update at once.
		/// </summary>
		private void UpdateErrorState( string error )
		{
            if ( !CPStringUtility.IsNullOrEmpty( _errorState ) && CPStringUtility.IsNullOrEmpty( error ) )
            {
                HideTooltip();
            }

            _errorState = error;

			EnsureTextViewStyles( _textHasFocus );
		}

        /// <summary>
        /// Focusing also selects all existing text, so typing replaces it; the click handler uses
        /// this path too.
        /// </summary>
        public void SetFocus()
        {
            _textView.SetFocus();
            _textView.SelectAllText();
        }

        public void ShowProgress()
        {
            if ( _progressView == null )
            {
                _progressView = new ProgressDisplayView( ContextId );
                ContentContainer.AddSubview( _progressView );
            }
            // Repeated calls reuse one progress view; showing or hiding it changes
            // HasRightContent, which is why layout is triggered.
            _progressView.IsHidden = false;
            _progressView.Start();
            TriggerSizeChanged();
        }
        public void HideProgress()
        {
            if ( _progressView != null )
            {
                _progressView.Stop();
                _progressView.IsHidden = true;
                TriggerSizeChanged();
            }
        }

		public bool HasText
		{
			get
			{
				return !CPStringUtility.IsNullOrEmpty(GetText());
			}
		}

        public override bool HasLeftContent
        {
            get
            {
                return _iconView != null;
            }
        }

        public double CustomIconViewSize { get; set;}

        protected override void LayoutLeftContentArea( int index, double x, CPItemLayoutGuide guide )
        {
            base.LayoutLeftContentArea( index, x, guide );

            if ( _iconView != null )
            {
                if ( TopAligned )
                {
                    CPButtonLayoutGuide buttonGuide = ResolveButtonGuide( guide );
                    double iconSize = buttonGuide.IconSize;
                    double top = guide.LeftEdgePadding;
                    ContentContainer.MeasureView( _iconView, x + buttonGuide.Size / 2 - iconSize / 2, top, iconSize, iconSize, ResolveOpacity( IconRestOpacity, true ) );
                }
                else
                {
                    LayoutIcon( _iconView, 0, index, x, guide );
                }
            }
        }

        public override bool HasCenterContentArea
        {
            get
            {
                return true;
            }
        }

        public override bool HasRightContent
        {
            get
            {
                // The right area exists while a visible error icon, a visible progress view or the
                // extra button is present.
                return ( IsInErrorState && ShowErrorIconOnError ) || ( _progressView != null && !_progressView.IsHidden ) || _additionalButton != null;
            }
        }

        public double TopPadding
        {
            get
            {
                // An unset (0) top padding falls back to LeftEdgePadding, so 0 itself cannot be
                // used as a padding.
                if ( _topPadding == 0 )
                {
                    return LeftEdgePadding;
                }
                return _topPadding;
            }
            set
            {
                _topPadding = value;
            }
        }
        protected override void LayoutCenterContentArea( double x, double w, double h, CPItemLayoutGuide guide )
        {
            base.LayoutCenterContentArea( x, w, h, guide );
            
            // A custom icon sits at the start of the center area, square and vertically centered;
            // its left inset equals its top offset. Example: height 40 and icon size 16 give top
            // 12, so it is placed at x + 12. The text area then shifts right and narrows by the
            // icon size plus the guide's icon-label padding.
            if ( _customIconView != null )
            {
                double iconSize = CustomIconViewSize;
                // A CustomIconViewSize of 0 means the button guide's icon size is used.
                if ( iconSize == 0 )
                {
                    CPButtonLayoutGuide buttonGuide = ResolveButtonGuide( guide );
                    iconSize = buttonGuide.IconSize;
                }
                double top = CurrentHeight / 2 - iconSize / 2;
                ContentContainer.MeasureView( _customIconView, x + top, top, iconSize, iconSize, 1 );
                
                x += iconSize + ResolveButtonGuide(guide).IconLabelPadding;
                w -= iconSize + ResolveButtonGuide( guide ).IconLabelPadding;
            }

            CalculateTextViewSizeToFit( w );

            double textViewHeight;
            double top2;

            // Top-aligned boxes start the text at TopPadding plus the left-content or indent
            // padding and use the same margin at the bottom, e.g. h 100 and top 12 give a height
            // of 76. Otherwise the text view keeps its own calculated height and is centered
            // vertically.
            if ( TopAligned )
            {
                top2 = TopPadding;
                if ( HasLeftContent )
                {
                    top2 += LeftContentPadding;
                }
                else if ( !Indent )
                {
                    top2 += IndentPadding;
                }

                textViewHeight = h - top2 * 2;
            }
            else
            {
                textViewHeight = _textView.GetCalculatedHeight();
                top2 = h / 2 - textViewHeight / 2;
            }

            LayoutTextView( x, top2, w, textViewHeight, TextBoxOpacity );
        }

        protected virtual void CalculateTextViewSizeToFit( double w )
        {
            _textView.CalculateSizeToFit( w );
        }

        protected virtual void LayoutTextView( double x, double y, double w, double h, double opacity )
        {
            ContentContainer.MeasureView( _textView, x, y, w, h, opacity );
        }

        /// <summary>
        /// Passes _textBoxOpacity on with !_textHasFocus as ResolveOpacity's second argument.
        /// </summary>
        protected virtual double TextBoxOpacity
        {
            get
            {
                return ResolveOpacity( _textBoxOpacity, !_textHasFocus );
            }
        }

        protected override void LayoutRightContentArea( int index, double x, CPItemLayoutGuide guide )
        {
            base.LayoutRightContentArea( index, x, guide );

            if ( _errorIcon != null && !_errorIcon.IsHidden )
            {
                LayoutIcon( _errorIcon, 0, index, x, guide );
            }

            if ( _progressView != null )
            {
                LayoutIcon( _progressView, 0, index, x, guide );
            }
            if ( _additionalButton != null )
            {
                LayoutButton( _additionalButton, 0, false, false, index, x, guide );
            }
        }

        /// <summary>
        /// The character counter is placed in the bottom-right corner of the whole cell, inset by
        /// Padding20 from the right and Padding5 from the bottom, at the disabled opacity.
        /// </summary>
        public override void SizeChanged( double w, double h )
        {
            base.SizeChanged( w, h );
            if ( _remainingCharactersLabel != null )
            {
                _remainingCharactersLabel.CalculateSizeToFit();
                double width = _remainingCharactersLabel.GetCalculatedWidth();
                double lHeight = _remainingCharactersLabel.GetCalculatedHeight();
                MeasureView( _remainingCharactersLabel, w - width - CurrentTheme.Padding20, h - lHeight - CurrentTheme.Padding5, width, lHeight, CurrentTheme.DisabledOpacity );
            }
        }

		public void Register( string group )
		{
			CPTextViewManager.Register( _textView, group );
		}

		/// <summary>
		/// All container focus entry points send focus straight to the inner text view, whatever
		/// the direction.
		/// </summary>
		public void ContainerGotForwardFocus()
		{
            _textView.SetFocus();
        }

		public void ContainerGotBackwardFocus()
		{
            _textView.SetFocus();
        }

		public bool ContainerHasFocusableElements()
		{
			return true;
		}

		public void ElementInContainerGotManualFocus( CPViewBase element )
		{
            _textView.SetFocus();
        }

        public CPTextView TextView
        {
            get
            {
                return _textView;
            }
        }

        /// <summary>
        /// The parameterless height is the fixed sizing-guide height; use the width overload to
        /// size to the wrapped text.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            return SizingGuide.Height;
        }

        /// <summary>
        /// The center-content width is found by running LayoutContent at the guide height, then the
        /// text view is sized to that width. Top-aligned boxes add the same top padding above and
        /// below the text, as in LayoutCenterContentArea; otherwise only the text height is
        /// returned.
        /// </summary>
        public double GetCalculatedHeight( double w )
        {
            CalculateSizeToFit();

            double contentW = LayoutContent( w, SizingGuide.Height, false );
            _textView.CalculateSizeToFit( contentW );
                        
            if ( TopAligned )
            {
                double textTopTopPadding = TopPadding;
                if ( HasLeftContent )
                {
                    textTopTopPadding += LeftContentPadding;
                }
                else if ( !Indent )
                {
                    textTopTopPadding += IndentPadding;
                }
                return _textView.GetCalculatedHeight() + textTopTopPadding * 2;
            }
            else
            {
                return _textView.GetCalculatedHeight();
            }
        }

        public FontFamily Font
        {
            get
            {
                return _font;
            }
            set
            {
                _font = value;
                EnsureFont();
            }
        }

        public float OverrideFontSize
        {
            get
            {
                return _overrideFontSize;
            }
            set
            {
                _overrideFontSize = value;
                EnsureFont();
            }
        }

        
        /// <summary>
        /// No font is applied until a sizing guide exists; a positive OverrideFontSize replaces the
        /// guide's font size, and 0 or less keeps the guide size.
        /// </summary>
        protected void EnsureFont()
        {
            if ( SizingGuide != null )
            {
                if ( OverrideFontSize <= 0 )
                {
                    ApplyFont( SizingGuide.FontSize, _font );
                }
                else
                {
                    ApplyFont( OverrideFontSize, _font );
                }
            }
        }

        protected virtual void ApplyFont( float fontSize, FontFamily font )
        {
            if ( _textView != null )
            {
                _textView.SetFont( fontSize, font );
            }
        }

        /// <summary>
        /// Only one extra button is kept: a previous one is removed before the new one is created
        /// and the click action is replaced. The button does not take focus from text editors, so
        /// clicking it leaves the text view focused.
        /// </summary>
        public CPIconButton AddButton( PathIcon icon, string tooltip, ExecutionBlock action )
        {
            if ( _additionalButton != null )
            {
                RemoveSubview( _additionalButton );
                _additionalButton = null;
            }
            _additionalButtonClick = action;
            _additionalButton = new CPIconButton( ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Standard );
			_additionalButton.ShouldSteaFocusFromTextEditors = false;
			_additionalButton.SetTooltip( tooltip, null );
            _additionalButton.SetIcon( icon );

            _additionalButton.AddClickHandler( delegate( double x, double y )
            {
                AdditionalButtonClicked();
            } );
            UIUtility.SetAccessibilityName( _additionalButton, "dialog_Button" );
            AddSubview( _additionalButton );

            return _additionalButton;
        }

        /// <summary>
        /// Turning the button off both disables and hides it; AddButton must have been called
        /// first.
        /// </summary>
        public void ToggleButton( bool turnOn )
        {
            if ( turnOn )
            {
                _additionalButton.Enable();
                _additionalButton.IsHidden = false;
            }
            else
            {
                _additionalButton.Disable();
                _additionalButton.IsHidden = true;
            }
        }

        private void AdditionalButtonClicked()
        {
            if ( _additionalButtonClick != null )
            {
                _additionalButtonClick();
            }
        }
    }
}
