/*
 * Checkbox grid cell with an expand/collapse indicator that acts either as a section header or as
 * a tree node. The state lives in _isExpanded. SetExpandedInternal changes it, tells the data
 * source through ExpansionStateChaged when AutoExpandCollapseSection is on, and always refreshes
 * the indicator's icon or rotation in UpdateExpansionState. A click on the indicator, or anywhere
 * in the cell when ExpansionHitArea is EntireCell, goes through ExpansionClicked, which toggles,
 * asks the grid to animate the section and then calls the single listener. ExpansionType and
 * ExpansionHitArea also decide where the indicator is laid out, its opacity and which mouse
 * positions count as hover.
 */
namespace Infragistics
{
    using NativeString = System.String;
    using System;


    public class CPGridViewItemExpandableCell : CPGridViewItemCheckBoxCell
    {
        private CPIconButton _expansionIndicator;

        private bool _isExpanded;
        private CPViewBase _separator;
        private double _separatorSize;
        private CPGridViewCellItemHitArea _expansionHitArea;
        private CPGridViewItemExpandableType _expansionType;
        /// <summary>
        /// Single listener slot; AddExpansionChangedListener overwrites it instead of adding to it.
        /// </summary>
        private ObjectBoolBlock _expansionChangedBlock;
        private bool _expandable;
        /// <summary>
        /// Both custom icons must be non-null for UpdateExpansionState to swap them in instead of
        /// rotating the built-in icon.
        /// </summary>
        private PathIcon _customExpand;
        private PathIcon _customCollapse;

        /// <summary>
        /// When true, expansion changes are pushed to the grid's data source and trigger the grid's
        /// section expand/collapse, using this cell's Path section index.
        /// </summary>
        public System.Boolean AutoExpandCollapseSection;

        public CPGridViewItemExpandableCell( NativeString contextId, NativeString itemGuideStyle, NativeString identifier ) : base( contextId, itemGuideStyle, identifier )
        {
            // Cells start expanded and expandable, which matches the Header rotation of 0.
            _isExpanded = true;
            _expandable = true;

            _separatorSize = CurrentTheme.BorderWidth1;

            _separator = new CPViewBase( contextId );
            _separator.SetBackgroundColor( CurrentTheme.DividerColor.Native );
            // Hidden until HasSeparator is set; SizeChanged gives it a frame as a thin strip along
            // the cell's bottom edge.
            _separator.IsHidden = true;
            ContentContainer.AddSubview( _separator );

            _expansionIndicator = new CPIconButton( contextId, this.ExpansionIndicatorSizingGuide, CPIconButtonStyle.Standard );
            _expansionIndicator.IgnoreDisabledOpacity = true;
            // Indicator clicks toggle the same way whole-cell clicks do in HandleClick.
            _expansionIndicator.AddClickHandler( new PointExecutionBlock( ( x, y ) => ExpansionClicked() ) );
            ContentContainer.AddSubview( _expansionIndicator );

            // The setters run in this order so the indicator gets its icon and rotation first,
            // then its enabled state and opacity.
            this.ExpansionType = CPGridViewItemExpandableType.Header;
            this.ExpansionHitArea = CPGridViewCellItemHitArea.EntireCell;
        }

        public override void ApplyInteractionColorSet( CPThemeColorSet colorSet )
        {
            base.ApplyInteractionColorSet( colorSet );
            _expansionIndicator.ApplyInteractionColorSet( colorSet );
        }

        public virtual System.String ExpansionIndicatorSizingGuide { get { return this.SizingGuide.ButtonStyleName; } }




        public void AddExpansionChangedListener( ObjectBoolBlock action )
        {
            _expansionChangedBlock = action;
        }

        public override void SetColor( CPThemeColor color )
        {
            base.SetColor( color );
            _expansionIndicator.SetColor( this.ForegroundColor.Native );
        }

        public void SetSeparatorColor( CPThemeColor color )
        {
            _separator.SetBackgroundColor( color.Native );
        }

        /// <summary>
        /// Only read inside the ExpansionType setter, so it must be set before ExpansionType to
        /// change the tree icon.
        /// </summary>
        public System.Boolean UseChevronIconForTreeType{ get; set; }

        public CPGridViewItemExpandableType ExpansionType
        {
            get => _expansionType;
            set
            {
                _expansionType = value;
                // Tree rows keep background highlights and use a right-pointing icon; header rows
                // turn highlights off and use an up chevron.
                if ( _expansionType == CPGridViewItemExpandableType.Tree )
                {
                    this.DisableBackgroundHighlights = false;
                    if (this.UseChevronIconForTreeType)
                    {
                        _expansionIndicator.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
                    }
                    else
                    {
                        _expansionIndicator.SetIcon(UIPathIcons.Icons().GetTreeexpansionindicatorIcon());
                    }
                }
                else
                {
                    this.DisableBackgroundHighlights = true;
                    _expansionIndicator.SetIcon( UIPathIcons.Icons().GetChevronUpIcon() );
                }

                // Reapplies the rotation for the new type, or the custom icons when both are set,
                // which replaces the icon just assigned.
                UpdateExpansionState( false );
                TriggerSizeChanged();
            }
        }

        /// <summary>
        /// Read only by the ExpansionHitArea setter; a value above zero replaces the rest opacity
        /// chosen there, so it must be assigned before the hit area.
        /// </summary>
        public double OverrideExpansionIndicatorRestOpacity { get; set; }

        public CPGridViewCellItemHitArea ExpansionHitArea
        {
            get =>_expansionHitArea;
            set
            {
                _expansionHitArea = value;
                // In EntireCell mode the indicator is disabled and the cell's HandleClick does the
                // toggling. The indicator keeps full opacity at rest and shows the clickable
                // cursor.
                if ( _expansionHitArea == CPGridViewCellItemHitArea.EntireCell )
                {
                    _expansionIndicator.Disable();
                    _expansionIndicator.SetCursor( CPCursors.Clickable );
                    _expansionIndicator.RestOpacity = 1;
                }
                else
                {
                    _expansionIndicator.Enable();
                    _expansionIndicator.RestOpacity = CurrentTheme.RestOpacity;
                }

                if ( this.OverrideExpansionIndicatorRestOpacity > 0 )
                {
                    _expansionIndicator.RestOpacity = this.OverrideExpansionIndicatorRestOpacity;
                }
            }
        }

        protected override void UpdateInteractionStates( bool over, bool mouseDown )
        {
            base.UpdateInteractionStates( over, mouseDown );

            EnsureExpansionInteractionState();
        }

        /// <summary>
        /// In EntireCell mode, mirrors the cell's hover and pressed state onto the indicator. While
        /// the visible overflow button or the checkbox is hovered, the indicator's hover is cleared
        /// instead, so only the control under the mouse looks active. Called from the cell,
        /// overflow and checkbox state hooks.
        /// </summary>
        private void EnsureExpansionInteractionState()
        {
            if ( this.ExpansionHitArea == CPGridViewCellItemHitArea.EntireCell )
            {
                if ( ( this.IsOverflowVisible && this.OverFlowButton.IsInHoverState ) || this.CheckBox.IsInHoverState )
                {
                    _expansionIndicator.ClearHover();
                }
                else
                {
                    _expansionIndicator.ForceInteractionState( this.IsInHoverState, this.IsInMouseDownState );
                }
            }
        }

        protected override void OverFlowButtonInteractionStateChanged()
        {
            base.OverFlowButtonInteractionStateChanged();
            EnsureExpansionInteractionState();
        }

        protected override void CheckBoxInteractionStateChanged()
        {
            base.CheckBoxInteractionStateChanged();
            EnsureExpansionInteractionState();
        }


        /// <summary>
        /// Only expandable cells take focus.
        /// </summary>
        public override System.Boolean CapturesFocus()
        {
            return IsExpandable;
        }



        public System.Boolean IsExpandable
        {
            get => _expandable;
            set
            {
                _expandable = value;
                // Only the indicator's visibility changes; the expanded state is kept.
                _expansionIndicator.IsHidden = !_expandable;
            }
        }


        public System.Boolean HasSeparator
        {
            get => !_separator.IsHidden;
            set => _separator.IsHidden = !value;
        }


        public System.Boolean IsExpanded
        {
            get => _isExpanded;
            set => SetExpandedInternal( value, false );
        }

        /// <summary>
        /// An expandable cell always reports indentation, whatever was assigned, because
        /// HasIndentContent follows IsExpandable.
        /// </summary>
        public override System.Boolean Indent
        {
            get => HasIndentContent || base.Indent;
            set => base.Indent = value;
        }

        public override System.Boolean HasIndentContent { get { return IsExpandable; } }


        /// <summary>
        /// Notifies only on a real change, but refreshes the indicator every time, so passing the
        /// same value forces a redraw.
        /// </summary>
        private void SetExpandedInternal( System.Boolean value, System.Boolean animate )
        {
            if ( _isExpanded != value )
            {
                _isExpanded = value;
                ExpansionStateChaged();
            }
            UpdateExpansionState( animate );
        }

        protected virtual void ExpansionStateChaged()
        {
            // Skipped for cells not yet attached to a grid or without a path.
            if ( AutoExpandCollapseSection && this.Path != null && this.GridView != null )
            {
                GridView.GetDataSource().UpdateSectionExpandedState( this.Path.SectionIndex, _isExpanded );
            }
        }


        // unfortunately there are a few places where we need to do an initial setup / expand / collapse and
        // we want to do this without triggering the actual change or the we need to force
        // the expansion check because of circular init dependencies... sigh
        public void UpdateExpansionStateQuietly( System.Boolean isExpanded, System.Boolean animate )
        {
            // Sets the field directly, so ExpansionStateChaged and the data-source update do not
            // run.
            _isExpanded = isExpanded;
            UpdateExpansionState( animate );
        }

        protected PathIcon CustomExpand { get => _customExpand; }
        protected PathIcon CustomCollapse { get => _customCollapse; }

        /// <summary>
        /// A null expandedIcon drops the custom icons by running the ExpansionType setter again,
        /// which restores the built-in icon and rotation. Otherwise the rotation is reset to 0,
        /// because custom icons are swapped rather than rotated.
        /// </summary>
        public void SetCustomExpandCollapseIcons( PathIcon expandedIcon, PathIcon collapsedIcon )
        {
            _customExpand = expandedIcon;
            _customCollapse = collapsedIcon;

            if(expandedIcon == null)
            { 
                this.ExpansionType = this.ExpansionType;
            } 
            else
            {
                _expansionIndicator.SetRotation(0f, false);
                UpdateExpansionState( false );
            }
        }

        /// <summary>
        /// Example: an expanded Header row shows the up chevron at 0 degrees and turns it to 180
        /// when collapsed. A Tree row sits at 0 when collapsed and turns 90 when expanded. The
        /// accessibility name also reflects the state.
        /// </summary>
        private void UpdateExpansionState( System.Boolean animate )
        {
            if(_customExpand != null && _customCollapse != null)
            {
                if (_isExpanded)
                {
                    _expansionIndicator.SetIcon( _customExpand );
                    _expansionIndicator.Update();
                }
                else
                {
                    _expansionIndicator.SetIcon( _customCollapse );
                    _expansionIndicator.Update();
                }
            }
            else if (this._expansionType == CPGridViewItemExpandableType.Header)
            {
                _expansionIndicator.SetRotation(_isExpanded ? 0 : 180, animate);
            }
            else
            {
                _expansionIndicator.SetRotation(_isExpanded ? 90 : 0, animate);
            }

            if ( _isExpanded == true  )
            {
                UIUtility.SetAccessibilityName( _expansionIndicator, "expansionIndicator_expanded" );
            }
            else
            {
                UIUtility.SetAccessibilityName(_expansionIndicator, "expansionIndicator_collapsed");
            }
        }

        protected override void LayoutIndentContentArea( double x, CPItemLayoutGuide guide )
        {
            base.LayoutIndentContentArea( x, guide );

            // Padding on both sides of the indicator applies unless only the indicator itself is
            // clickable.
            var expansionIndicatorLeftPadding = _expansionHitArea != CPGridViewCellItemHitArea.ItemOnly;

            LayoutButton( _expansionIndicator, expansionIndicatorLeftPadding, expansionIndicatorLeftPadding, x, guide );
        }

        public CPIconButton ExpansionIndicator { get => _expansionIndicator; }

        public override System.Boolean HasRightContent
        {
            get
            {
                var rightContent = base.HasRightContent;

                // The Header type places the indicator on the right, so the cell reports right
                // content.
                if ( this.IsExpandable )
                {
                    // if we have expandable content for our indent then if we are an expansion header
                    // then we want it on the right so we don't need the indent at all.
                    rightContent |= _expansionType == CPGridViewItemExpandableType.Header;
                }

                return rightContent;
            }
        }

        protected override System.Boolean SupportsLeftEdgeIndentPadding
        {
            get
            {
                // For expandable cells, left-edge indent padding is allowed only in ItemOnly mode.
                if ( IsExpandable )
                {
                    return _expansionHitArea == CPGridViewCellItemHitArea.ItemOnly;
                }
                else
                {
                    return base.SupportsLeftEdgeIndentPadding;
                }
            }
        }

        /// <summary>
        /// Example: with the indicator at x 8 and width 24, any x below 32 returns false in
        /// ItemOnly tree mode.
        /// </summary>
        protected override System.Boolean IsOverInteractionArea( double x, double y )
        {
            // if we have a treeexpansion indicator that we can explicitly touch in the indent area then do not respond to mouse overs
            // over that area with the highlight touches
            if ( _expansionHitArea == CPGridViewCellItemHitArea.ItemOnly && _expansionType == CPGridViewItemExpandableType.Tree )
            {
                double max = ( _expansionIndicator.CurrentX + _expansionIndicator.CurrentWidth );
                if ( x < max )
                {
                    return false;
                }
            }
            return base.IsOverInteractionArea( x, y );
        }

        public override void SizeChanged( double w, double h )
        {
            base.SizeChanged( w, h );
            // Lays out the separator as a strip, full cell width and one theme border width high,
            // at the bottom of the cell.
            this.ContentContainer.MeasureView(this._separator, 0, h - this._separatorSize, w, this._separatorSize, 1);
        }

        protected override void HandleClick( double x, double y )
        {
            // Cells that are not expandable, and ItemOnly mode, fall through to the base click
            // handling.
            if ( _expandable && _expansionHitArea == CPGridViewCellItemHitArea.EntireCell )
            {
                ExpansionClicked();
            }
            else
            {
                base.HandleClick( x, y );
            }
        }

        private void ExpansionClicked()
        {
            // Toggles first, with animation, so AnimateRowExpansion sees matching states and does
            // not toggle again; -1 is passed as the duration.
            SetExpandedInternal( !_isExpanded, true );

            this.AnimateRowExpansion(_isExpanded, true, -1, null);

            if ( _expansionChangedBlock != null )
            {
                // The listener receives the cell and the new state.
                _expansionChangedBlock.Invoke( this, _isExpanded );
            }
        }

        protected override void Cleanup()
        {
            base.Cleanup();
            if ( _expansionIndicator != null )
            {
                // Clears hover or pressed state that was forced onto the indicator.
                _expansionIndicator.ResetInteractionStates();
            }
        }


        /// <summary>
        /// Sets the expanded state only if it differs, then asks the grid to expand or collapse
        /// this cell's section when AutoExpandCollapseSection is on.
        /// </summary>
        protected virtual void AnimateRowExpansion( System.Boolean isExpanded, System.Boolean adjustScrollPositions, System.Double duration, ExecutionBlock finished )
        {
            if(isExpanded != _isExpanded )
            { 
                this.SetExpandedInternal(isExpanded, true);
            }
            if( AutoExpandCollapseSection && GridView != null )
            { 
                GridView.ExpandCollapseSection(this.Path.SectionIndex, isExpanded, adjustScrollPositions, duration, finished);
            }
        }

        public override bool ShouldSteaFocusFromTextEditors
        {
            get => base.ShouldSteaFocusFromTextEditors;
            set
            {
                // Kept in step with the indicator button, which is a separate view.
                _expansionIndicator.ShouldSteaFocusFromTextEditors = value;
                base.ShouldSteaFocusFromTextEditors = value;
            }
        }
    }
}
