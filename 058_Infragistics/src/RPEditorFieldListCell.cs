/*
 * A grid cell that shows one field in the editor's field list, extending the base field cell.
 * Assigning Data runs DataSet, which relabels date-aggregated fields and checks whether a tabular
 * field has a metadata description. If EnableSelectionMode has been called, DataSet also turns the
 * overflow button into a checkbox showing the field's selection state. Tooltips are offered only
 * for tabular fields and get preview rows through the supplied block when one exists.
 */
using System.Windows;
using System.Windows.Controls;
using TorraRix;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.VisualModel;

namespace Infragistics
{
    public class RPEditorFieldListCell : RPEditorFieldCell
    {
        /// <summary>
        /// Set only by EnableSelectionMode and never cleared; when true, DataSet treats the
        /// overflow button as a checkbox whose state comes from _isSelectedBlock.
        /// </summary>
        private bool _selectionMode;
        private BoolForObjectBlock _isSelectedBlock;

        private ObjectExecutionBlock _previewDataBlock;

        private bool _hasDescription;

        public RPEditorFieldListCell(string contextId, string identifier, bool draggable, ObjectBlock overflowClickedAction, BoolForObjectBlock indentBlock, BoolForObjectBlock canExpandBlock, BoolForObjectBlock isExpandedBlock, DoubleObjectBlock expansionChangedBlock, ObjectExecutionBlock previewDataBlock) : base(contextId, identifier, draggable, overflowClickedAction, indentBlock, canExpandBlock, isExpandedBlock, expansionChangedBlock)
        {
            _previewDataBlock = previewDataBlock;
        }

        public override CPGridViewCellBase Clone()
        {
            // The copy keeps ContextId, the draggable flag and Data, but every callback block is
            // null, so it has no preview data and starts outside selection mode.
            return new RPEditorFieldListCell(ContextId, "clone", _draggable, null, null, null, null, null, null)
            {
                Data = Data
            };
        }

        /// <summary>
        /// Call before Data is set, since the checkbox state is applied only inside DataSet.
        /// </summary>
        public void EnableSelectionMode(BoolForObjectBlock isSelectedBlock)
        {
            _selectionMode = true;
            _isSelectedBlock = isSelectedBlock;
        }

        protected override void DataSet()
        {
            base.DataSet();

            RPEditorFieldWrapper wrapper = (RPEditorFieldWrapper)this.Data;

            // Reset on every data assignment so a reused cell does not keep the previous field's
            // description flag.
            _hasDescription = false;

            // For a date-aggregated field the localized aggregation name replaces the label text
            // and the sub text is cleared.
            if (wrapper.DateAggregation != null)
            {
                TextLabel.SetText(NativeEMLocalizeUtil.Localize(wrapper.DateAggregation));
                SubTextLabel.SetText("");
            }

            if (wrapper is RPEditorTabularFieldWrapper)
            {
                if (_previewDataBlock != null)
                {
                    IDataTable data = (IDataTable)_previewDataBlock();
                }

                Field string_Field = ((RPEditorTabularFieldWrapper) wrapper).Source;
                if (string_Field != null && string_Field.Metadata != null)
                {
                    // True only when the source field has metadata with a non-empty description;
                    // EnsureDescription reads this through HasDescription.
                    _hasDescription = !CPStringUtility.IsNullOrEmpty(string_Field.Metadata.Description);
                }
            }

            EnsureDescription();

            if (_selectionMode)
            {
                SetOverflowVisiblity(true);
                // Requires the block given to EnableSelectionMode to be non-null, since it is
                // invoked without a check.
                bool selected = _isSelectedBlock(wrapper);
                SetOverflowIcon(selected ? UIPathIcons.Icons().GetCheckedIcon(ContextId) : UIPathIcons.Icons().GetUncheckedIcon(ContextId));
                OverFlowButton.SetIconColor(selected ? CurrentTheme.CheckedColor.Native : CurrentTheme.UncheckedColor.Native);
                // Replaces the overflow action so pressing the checkbox icon acts as a click on
                // the cell itself, at coordinates zero.
                OverflowClickedAction = new ObjectBlock(o => { HandleClick(0, 0); });

            }
        }

        protected override bool HasDescription
        {
            get { return _hasDescription; }
        }

        protected override void EnsureExpandButton()
        {
            base.EnsureExpandButton();
            _expandButton.ChangeButtonStyle(CPIconButtonStyle.Primary);
        }

        protected override void LayoutIndentContentArea(double x, CPItemLayoutGuide guide)
        {
            // Example: a guide height of 40 gives a 20-unit expand button at x 0, centered
            // vertically at (CurrentHeight - 20) / 2.
            int iconSize = (int)(guide.Height * 0.5);
            MeasureView(_expandButton, 0, (CurrentHeight - iconSize) / 2.0, iconSize, iconSize);
        }

        protected override double IndentContentSize
        {
            get
            {
                return CurrentTheme.Padding10;
            }
        }

        protected override bool SupportsLeftEdgeIndentPadding
        {
            get
            {
                return false;
            }
        }

        protected override PathIcon GetExpandIcon()
        {
            return UIPathIcons.Icons().GetChevronRightSmallIcon();
        }

        protected override bool SupportsTooltips
        {
            get
            {
                return ((RPEditorFieldWrapper) Data) is RPEditorTabularFieldWrapper;
            }
        }

        protected override RVMetadataFieldTooltipView CreateTooltipView(bool scrollable)
        {
            RVMetadataFieldTooltipView modelTooltipView = new RVMetadataFieldTooltipView(ContextId, scrollable);

            RPEditorFieldWrapper wrapper = (RPEditorFieldWrapper)this.Data;
            if (wrapper is RPEditorTabularFieldWrapper)
            {
                // Without a preview block the tooltip still shows the field, with null data.
                IDataTable data = _previewDataBlock == null ? null : (IDataTable)_previewDataBlock();
                modelTooltipView.SetField(((RPEditorTabularFieldWrapper)wrapper).Source, data);
            }

            return modelTooltipView;
        }

    }
}
