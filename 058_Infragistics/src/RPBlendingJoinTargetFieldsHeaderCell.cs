/*
 * Builds a header for a target-field list: an optional search cell stacked above a selection-info
 * view that carries a toggle-selection block. Callers set the search cell, the title and selection
 * text, and the enabled state.
 */
using System;
using Core.NetStandard;

namespace Infragistics
{

/** 
 * @csNamespace Infragistics
 */
public class RPBlendingJoinTargetFieldsHeaderCell : CPGridViewItemCellBase {
    private CPSearchCell _searchCell;
    private FilterEditorGridHeaderCell _selectionInfoView;

    public RPBlendingJoinTargetFieldsHeaderCell(String contextId, String itemGuideStyle, String identifier, ExecutionBlock toggleSelectionBlock) : base(contextId,itemGuideStyle,identifier) {
        _selectionInfoView = new FilterEditorGridHeaderCell(this.ContextId, itemGuideStyle, "targetFieldsSelectionInfo", toggleSelectionBlock);
        this.AddSubview(_selectionInfoView);
    }

    /// <summary>
    /// Replaces any earlier search cell, so only one is attached at a time.
    /// </summary>
    public void SetSearchCell(CPSearchCell cell) {
        if (_searchCell != null) {
            this.RemoveSubview(_searchCell);
        }
        _searchCell = cell;
        this.AddSubview(_searchCell);
    }

    public void SetSelectionInfo(String title, String selectionText) {
        _selectionInfoView.SetTitleText(title);
        _selectionInfoView.SetSelectionText(selectionText);
    }

    /// <summary>
    /// A search cell, if set, takes the top SmallHitSize. The selection info sits right below it,
    /// or at the top when there is none, with VerySmallHitSize height.
    /// </summary>
    public override void SizeChanged(double w, double h) {
        double currentH = 0;
        if (_searchCell != null) {
            double searchHeight = this.CurrentTheme.SmallHitSize;
            this.MeasureView(_searchCell, 0, currentH, w, searchHeight);
            currentH += searchHeight;
        }

        this.MeasureView(_selectionInfoView, 0, currentH, w, this.CurrentTheme.VerySmallHitSize);
    }

    public void SetHeaderEnabled(Boolean enabled, Boolean searchEnabled) {
        if (_searchCell != null) {
            // Search stays active only when the header and search are both enabled.
            if (enabled && searchEnabled) {
                _searchCell.EnableSearch();
            } else {
                _searchCell.DisableSearch();
            }
        }
        if (enabled) {
            _selectionInfoView.Enable();
        } else {
            _selectionInfoView.Disable();
        }
    }
}
}
