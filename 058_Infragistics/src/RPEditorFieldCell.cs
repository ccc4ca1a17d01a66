/*
 * Shows one editor field from the RPEditorFieldWrapper in Data as a grid cell, with its label,
 * type, formatting and a subtext of either the calculated marker or the localized aggregation
 * name, plus an info button for descriptions and, when indented, an expand chevron with a loading
 * indicator. Delegates passed to the constructor decide indentation, expandability and expanded
 * state, and they receive expansion clicks. DataSet fills the cell and then calls PostDataSet,
 * which creates the chevron and indicator on first need and lays out again. ToggleExpansionButton
 * flips the state and animates, using a timer that reapplies IsLoading once the animation ends.
 */
using System;
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorFieldCell : RPEditorFieldIconCell
    {
        /// <summary>
        /// These delegates come from the caller and may be null; a null delegate makes DataSet
        /// treat its answer as false.
        /// </summary>
        private ObjectBlock _overflowClickedAction;
        protected DoubleObjectBlock _expansionChangedBlock;
        private BoolForObjectBlock _isExpandedBlock;
        private BoolForObjectBlock _canExpandBlock;
        private BoolForObjectBlock _indentBlock;

        protected bool _draggable;
        protected bool _isExpanded;
        protected bool _canExpand;
        protected CPIconButton _expandButton;
        protected CPTimer _timer;

        protected bool _isLoading;
        protected ProgressDisplayView _loadingIndicator;

        private CPIconButton _infoTooltipButton;

        public RPEditorFieldCell(string contextId, string identifier, bool draggable, ObjectBlock overflowClickedAction, BoolForObjectBlock indentBlock, BoolForObjectBlock canExpandBlock, BoolForObjectBlock isExpandedBlock, DoubleObjectBlock expansionChangedBlock) : base(contextId, identifier)
        {
            _overflowClickedAction = overflowClickedAction;
            _expansionChangedBlock = expansionChangedBlock;
            _indentBlock = indentBlock;
            _canExpandBlock = canExpandBlock;
            _isExpandedBlock = isExpandedBlock;

            this._draggable = draggable;

            OverflowClickedAction = _overflowClickedAction;

            // The info button is created for every cell built by this constructor;
            // EnsureDescription controls whether it is visible.
            _infoTooltipButton = new CPIconButton(ContextId, SizingGuide.ButtonGuide.Name, CPIconButtonStyle.Grey);
            _infoTooltipButton.SetIcon(EMIcons.Icons().GetInformationIcon());
            _infoTooltipButton.RestOpacity = 0.5;
            _infoTooltipButton.AddClickHandler((x, y) => InfoButtonClicked());
            ContentContainer.AddSubview(_infoTooltipButton);
        }
        
        private void InfoButtonClicked()
        {
            // The info button asks for the scrollable tooltip, while ResolveTooltipContent asks
            // for the non-scrollable one.
            var popover = CreateTooltipView(true);
            
            CPPopupManager.ShowContentPopup(_infoTooltipButton, this, popover, -1, -1, CPPopupPosition.ToRightOfParent, null, null);
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);

            LayoutButton(_infoTooltipButton, false, false, x, guide);
        }

        protected virtual RVMetadataFieldTooltipView CreateTooltipView(bool scrollable)
        {
            return null;
        }

        protected override CPViewBase ResolveTooltipContent()
        {
            // When the field has a description, the info button shows it, so the hover tooltip
            // returns null to avoid showing the content twice.
            if (!HasDescription)
            {
                return CreateTooltipView(false);
            }

            return null;
        }

        public override bool HasRightContent
        {
            get
            {
                return HasDescription || base.HasRightContent;
            }
        }

        public override int NumberOfItemsInRightContentArea
        {
            get
            {
                // With a description, the right area reports only the info button, replacing the
                // base count.
                if (HasDescription)
                {
                    return 1;
                }

                return base.NumberOfItemsInRightContentArea;
            }
        }

        /// <summary>
        /// This constructor leaves every delegate null and creates no info button, so DataSet
        /// always computes Indent and _canExpand as false.
        /// </summary>
        public RPEditorFieldCell(string contextId, string identifier) : base(contextId, identifier)
        {
        }

        public override CPGridViewCellBase Clone()
        {
            // The clone keeps only the draggable flag and the data. With no delegates it never
            // indents or expands, and a calculated field gets no overflow change.
            return new RPEditorFieldCell(ContextId, "clone", _draggable, null, null, null, null, null) { Data = Data };
        }

        protected override bool HideCellWhileDraggingOutsideDraggableView
        {
            get
            { 
                return true;
            }
        }

        protected override void DataSet()
        {
            base.DataSet();

            // Data must be an RPEditorFieldWrapper. Another type throws on the cast, and null
            // throws on the first member access.
            RPEditorFieldWrapper tyw = (RPEditorFieldWrapper)Data;

            if (tyw.IsCalculated)
            {
                // A calculated field with no overflow action leaves the overflow visibility as it
                // was; only non-calculated fields force it hidden.
                if (_overflowClickedAction != null)
                {
                    SetOverflowVisiblity(true);
                }
            }
            else
            {
                SetOverflowVisiblity(false);
            }

            SetField(tyw.Type, tyw.Formatting, tyw.Label, tyw.Description);
            
            if (tyw.IsCalculated)
            {
                SetIsCalculatedSubText();
            }
            else if (tyw.AdditionalInfo != null && tyw.AdditionalInfo is BaseColumnSpec && ((BaseColumnSpec)tyw.AdditionalInfo).Aggregation != DashboardAggregationType.None)
            {
                // Only for non-calculated fields whose AdditionalInfo is a BaseColumnSpec with an
                // aggregation other than None. The aggregation's serialized name is localized, and
                // every other case clears the subtext.
                SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(((BaseColumnSpec)tyw.AdditionalInfo).Aggregation)));
            }
            else
            {
                SubTextLabel.SetText("");
            }

            // Indent is true only when the indent delegate exists and returns true.
            Indent  = _indentBlock != null ? _indentBlock((object)this) : false;
            // The && binds before ?:, so expandability is asked only when the cell is indented and
            // the delegate exists.
            _canExpand = Indent && _canExpandBlock != null ? _canExpandBlock(this) : false;

            if (_canExpand)
            {
                // For a non-expandable cell, _isExpanded is not queried and keeps whatever value
                // it last had.
                _isExpanded = _isExpandedBlock != null ? _isExpandedBlock(this) : false;

                EnsureExpandButton();
            }

            PostDataSet();
        }

        protected void EnsureDescription()
        {
            _infoTooltipButton.IsHidden = !HasDescription;
        }

        protected virtual bool HasDescription
        {
            get
            {
                return false;
            }
        }

        protected void PostDataSet()
        {
            // Both views must exist before RotateExpansionButton, which dereferences _expandButton
            // and, when animating, _timer.
            if (Indent)
            {
                EnsureExpandButton();
                EnsureLoadingIndicator();

                _expandButton.IsHidden = !_canExpand;
                // Unanimated, so no timer runs while data is being bound.
                RotateExpansionButton(false);
            }
            else
            {
                // A non-indented cell only hides a chevron that already exists and never creates
                // one.
                if (_expandButton != null)
                {
                    _expandButton.IsHidden = true;
                }
            }

            if (Indent)
            {
                LayoutCell();

                if (_expandButton != null)
                {
                    _expandButton.Update();
                }
            }
        }

        protected virtual PathIcon GetExpandIcon()
        {
            return UIPathIcons.Icons().GetChevronRightIcon();
        }

        protected virtual void EnsureExpandButton()
        {
            if (_expandButton == null)
            {
                _expandButton = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Grey);
                _expandButton.SetIcon(GetExpandIcon());
                // The button starts at the expanded angle; PostDataSet sets the real angle
                // straight after creation.
                _expandButton.SetIconRotation(90f, false);
                _expandButton.AddClickHandler((x, y) => ExpandButtonClicked());

                if (Data != null)
                {
                    var fieldWrapper = (RPEditorFieldWrapper) Data;

                    if (fieldWrapper.Label != null)
                    {
                        UIUtility.SetAccessibilityName(_expandButton, "expandButton_", fieldWrapper.Label);
                    }
                }

                AddSubview(_expandButton);
            }
        }

        protected void EnsureLoadingIndicator()
        {
            if (_loadingIndicator == null)
            {
                _loadingIndicator = new ProgressDisplayView(ContextId, true, "", null);
                _loadingIndicator.IsHidden = true;

                // The timer is created together with the indicator, so animated rotation needs
                // this method to have run first.
                _timer = new CPTimer(ContextId);

                AddSubview(_loadingIndicator);
            }
        }

        protected void ExpandButtonClicked()
        {
            if (_expansionChangedBlock != null)
            {
                // Reports the field and its row index; Path must be a CPRowPath. The cell's own
                // expanded state is not changed here.
                _expansionChangedBlock(Data, ((CPRowPath)Path).RowIndex);
            }
        }

        public bool IsLoading
        {
            get { return _isLoading; }
            set
            {
                // Before EnsureLoadingIndicator has run, the setter only stores the value.
                _isLoading = value;
                ToggleLoadingIndicator(_isLoading);
            }
        }

        private void ToggleLoadingIndicator(bool isShowing)
        {
            if (_loadingIndicator != null)
            {
                _loadingIndicator.IsHidden = !isShowing;

                if (isShowing)
                {
                    _loadingIndicator.Start();
                }
                else
                {
                    _loadingIndicator.Stop();
                }
            }
        }

        public virtual void ToggleExpansionButton()
        {
            // Flips local state without calling the delegates.
            _isExpanded = !_isExpanded;

            RotateExpansionButton(true);
        }

        protected void RotateExpansionButton(bool animate)
        {
            // 90 degrees marks expanded and 0 marks collapsed, with the chevron icon drawn
            // pointing right.
            if (_isExpanded)
            {
                _expandButton.SetIconRotation(90f, animate);
            }
            else
            {
                _expandButton.SetIconRotation(0f, animate);
            }

            if (animate)
            {
                // After one animation duration the stored loading state is applied again, so the
                // indicator shows or hides to match IsLoading, and then the timer stops.
                _timer.StartAndFireOnce(CurrentTheme.AnimationDuration,
                    () => {

                        IsLoading = _isLoading;
                        _timer.Stop();
                    });
            }
        }

        protected override void Cleanup()
        {
            base.Cleanup();

            if (_timer != null)
            {
                _timer.Stop();
            }
        }

        protected override void LayoutIndentContentArea(double x, CPItemLayoutGuide guide)
        {
            base.LayoutIndentContentArea(x, guide);

            // The indicator is a square half the guide height, centred in a cell-height square
            // starting at x. For example, a guide height of 40 gives a size of 20, and with
            // CurrentHeight 40 it goes at x+10, y 10, with a size of 20 by 20.
            int arrowOffSet = (int) (guide.Height*0.5);

            LayoutButton(_expandButton, true, true, x, guide);
            MeasureView(_loadingIndicator, x + (CurrentHeight - arrowOffSet)/2, (CurrentHeight - arrowOffSet)/2,
                arrowOffSet, arrowOffSet);
        }

        protected override bool Draggable
        {
            get { return _draggable; }
        }

        protected override bool SupportsReordering
        {
            get { return false; }
        }

        protected override CPList DropRegistryKeys
        {
            get
            {
                CPList keys = base.DropRegistryKeys;
                // Adds the pivot add cell's drop type to the base keys, so this cell also
                // registers for that drop type.
                keys.Add(RPEditorPivotAddCell.RPDropType);
                return keys;
            }
        }

        protected override bool CanDraggingCellAnimateAfterFinishedDragging
        {
            get { return false; }
        }

        public override bool HasIndentContent
        {
            get
            {
                return Indent;
            }
        }

        public override int IndentLevel
        {
            get
            {
                RPEditorFieldWrapper wrapper = (RPEditorFieldWrapper)Data;
                // A wrapper with a DateAggregation sits one level deeper. Null Data or no date
                // aggregation gives level 0.
                return wrapper != null && wrapper.DateAggregation != null ? 1: 0;
            }
        }
    }
}
