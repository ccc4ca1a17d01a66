/*
 * Grid cell that adds a right-aligned button, optionally with a drop-down indicator, next to the
 * checkbox cell's label. The button is made in the constructor through the CreateRightButton hook
 * and placed during TextLabelAreaChanged. Its clicks are passed to one stored PointExecutionBlock.
 * IsEditable and RightButtonHitArea both change the button's enabled state and cursor, so the
 * order in which they are set decides the final state. In EntireCell mode the button stays
 * disabled and only mirrors the cell's hover and pressed state through UpdateInteractionStates.
 */
namespace Infragistics
{
    using NativeString = System.String;
    using System;


    public class CPGridViewItemDropDownCell : CPGridViewItemCheckBoxCell
    {
        private CPIconLabelButton _rightButton;
        /// <summary>
        /// Single callback slot: SetDropDownButtonClickAction replaces it, and RightButtonClicked
        /// does nothing while it is null.
        /// </summary>
        private PointExecutionBlock _rightButtonClickAction;
        private bool _isEditable;
        private CPGridViewCellItemHitArea _rightButtonHitArea;


        public CPGridViewItemDropDownCell( NativeString contextId, NativeString itemGuideStyle, NativeString cellId ) : base( contextId, itemGuideStyle, cellId )
        {
            _rightButton = CreateRightButton();
            // Set before the setters below, which disable the button in EntireCell mode.
            _rightButton.IgnoreDisabledOpacity = true;
            _rightButton.SetCursor( CPCursors.Default );
            _rightButton.AddClickHandler( new PointExecutionBlock( ( x, y ) => RightButtonClicked( x, y ) ) );
            ContentContainer.AddSubview( _rightButton );

            // IsEditable runs before the hit area is assigned, so its ItemOnly checks see the
            // field's default value; the RightButtonHitArea assignment that follows then disables
            // the button and sets the Clickable cursor.
            this.IsEditable = true;
            this.RightButtonHitArea = CPGridViewCellItemHitArea.EntireCell;
        }

        /// <summary>
        /// Override hook called from the base constructor, before any subclass constructor body has
        /// run, so overrides must not depend on subclass fields.
        /// </summary>
        protected virtual CPIconLabelButton CreateRightButton()
        {
            var button = new CPIconHeaderedLabelButton( this.ContextId, SizingGuide.ButtonGuide.Name, this.ButtonStyle, false );
            button.SetOverrideFontSize( 0 );
            return button;
        }


        protected virtual CPIconButtonStyle ButtonStyle { get { return CPIconButtonStyle.Standard; } }

        protected virtual System.Boolean ButtonHasDropDownIndicator { get { return true; } }


        public bool IsEditable
        {
            get => _isEditable;
            // Shows or hides the drop-down indicator, and only in ItemOnly mode enables or
            // disables the button; in EntireCell mode the enabled state is left to
            // RightButtonHitArea.
            set
            {
                _isEditable = value;

                if ( _isEditable )
                {
                    if ( this.ButtonHasDropDownIndicator )
                    {
                        _rightButton.ShowDropDownButton();
                    }
                    if ( RightButtonHitArea == CPGridViewCellItemHitArea.ItemOnly )
                    {
                        _rightButton.Enable();
                    }
                }
                else
                {
                    _rightButton.HideDropDownButton();
                    if ( RightButtonHitArea == CPGridViewCellItemHitArea.ItemOnly )
                    {
                        _rightButton.Disable();
                    }

                    // Resets the cursor to Default; setting RightButtonHitArea afterwards sets
                    // Clickable again, because that setter takes the disabled branch whenever the
                    // cell is not editable.
                    _rightButton.SetCursor( CPCursors.Default );
                }
            }
        }

        public CPIconLabelButton RightButton { get => _rightButton; }
        

        public void SetButtonText( NativeString text )
        {
            _rightButton.SetText( text );

            UIUtility.SetAccessibilityName( _rightButton, text, "_button" );
            // New text changes the button's measured width, so the cell is laid out again.
            this.TriggerSizeChanged();
        }
        
        public void SetButtonIcon( PathIcon icon )
        {
            _rightButton.SetIcon( icon );
            _rightButton.Update();
        }


        public void SetDropDownButtonClickAction( PointExecutionBlock action )
        {
            _rightButtonClickAction = action;
        }

        public CPGridViewCellItemHitArea RightButtonHitArea
        {
            get => _rightButtonHitArea;
            set
            {
                _rightButtonHitArea = value;
                // A cell that is not editable also disables the button, even in ItemOnly mode.
                if ( _rightButtonHitArea == CPGridViewCellItemHitArea.EntireCell || !_isEditable)
                {
                    _rightButton.Disable();
                    _rightButton.SetCursor( CPCursors.Clickable );
                }
                else
                {
                    _rightButton.Enable();
                }
            }
        }


        protected override void UpdateInteractionStates( bool over, bool mouseDown )
        {
            base.UpdateInteractionStates( over, mouseDown );

            EnsureExpansionInteractionState();
        }

        /// <summary>
        /// In EntireCell mode, mirrors the cell's hover and pressed state onto the disabled button.
        /// While the visible overflow button is hovered, it clears the button's hover instead, so
        /// only one control looks active.
        /// </summary>
        private void EnsureExpansionInteractionState()
        {
            if ( this.RightButtonHitArea == CPGridViewCellItemHitArea.EntireCell )
            {
                if ( this.IsOverflowVisible && this.OverFlowButton.IsInHoverState )
                {
                    _rightButton.ClearHover();
                }
                else
                {
                    _rightButton.ForceInteractionState( this.IsInHoverState, this.IsInMouseDownState );
                }
            }
        }

        protected virtual void RightButtonClicked( double x, double y )
        {
            if ( _rightButtonClickAction != null )
            {
                _rightButtonClickAction.Invoke( x, y );
            }
        }

        public bool GivePriorityToLabel
        {
            get;
            set;
        }

        /// <summary>
        /// Puts the button at the right end of the label area and returns the width left for the
        /// label. Example with GivePriorityToLabel, w 200, Padding10 of 10, LargeHitSize 40, a
        /// label needing 170 and a button of 60: 170+10+40 is at least 200, so the label is capped
        /// at 150. buttonRoom is then 200-(150+20)=30, so the button shrinks to 30, sits at x+170,
        /// and 150 is returned.
        /// </summary>
        protected override double TextLabelAreaChanged( double x, double y, double w, double h )
        {
            _rightButton.CalculateSizeToFit();

            double rw = _rightButton.GetCalculatedWidth();
            double rh = _rightButton.GetCalculatedHeight();

            double horzPadding = CurrentTheme.Padding10;


            if ( this.GivePriorityToLabel )
            {
                double minlabelInset = CurrentTheme.LargeHitSize;

                // the label gets priority so lets make sure we give it as much room as it needs
                // and the button gets to take what extra space is left
                double labelNeededWidth = TextLabel.GetCalculatedWidth();

                if ( ( labelNeededWidth + horzPadding + minlabelInset ) >= w )
                {
                    labelNeededWidth = ( w - horzPadding) - minlabelInset;
                }

                double buttonRoom = w - ( labelNeededWidth + ( horzPadding * 2 ) );

                if ( buttonRoom < rw )
                {
                    rw = buttonRoom;
                }
            }

            // Without label priority the button keeps its natural width, and the label gets w
            // minus that width and two paddings.
            double buttonX = x + ( w - rw );
            w -= rw + ( horzPadding * 2 );

            // Centers the button vertically on the whole cell height, not on the h passed in.
            ContentContainer.MeasureView( _rightButton, buttonX, ( this.CurrentHeight / 2 ) - ( rh / 2 ), rw, rh, ResolveOpacity( ResolveRightButtonOpacity, false ) );
            return w;
        }

        protected virtual double ResolveRightButtonOpacity { get { return 1; } }


        public override string AccessibilityName
        {
            get => base.AccessibilityName;
            set
            {
                base.AccessibilityName = value;
                // Keeps the button's accessibility name derived from the cell's name.
                UIUtility.SetAccessibilityName( _rightButton, "dropDown_", value );
            }
        }
    }
}
