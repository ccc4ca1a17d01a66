/*
 * Hosts the blending editor: a join pane and a preview pane, each under a disabled header with a
 * divider. On medium or small widths, SizeChanged moves both panes into a tabbed view and hides
 * the headers; on wider areas it puts them back side by side. The RPBlendingDelegate methods
 * refresh or scroll the preview, or forward a finished join to the joinCompleted block.
 */
using System;
using Core.NetStandard;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{

/** 
 * @csNamespace Infragistics
 */
public class RPBlendingView : CPViewBase, RPBlendingDelegate {

    private CPTabbedView _tabbedView;
    /// <summary>
    /// True while the panes live inside _tabbedView; lets SizeChanged move them only when the
    /// layout mode changes.
    /// </summary>
    private Boolean _isTabbedView;

    private CPViewBase _joinHeaderContainer;
    private CPGridViewItemCell _joinHeader;
    private CPViewBase _joinHeaderSep;

    private CPViewBase _previewHeaderContainer;
    private CPGridViewItemCell _previewHeader;
    private CPViewBase _previewHeaderSep;

    private RPBlendingJoinView _joinView;
    private RPBlendingPreviewView _previewView;
    /// <summary>
    /// Receives the dashboard and widget on JoinCompleted; may be null.
    /// </summary>
    private DoubleObjectBlock _joinCompleted;
    private readonly IDataClientFactory dataClientFactory;

    public RPBlendingView(
            IDataClientFactory dataClientFactory,
            String contextId,
            IDashboardDocument dash,
            CPList dataSources,
            Infragistics.ReportPlus.DashboardModel.Widget widget,
            SelectedDataSourceItemInfo targetDatasource,
            AdditionalTable table,
            DoubleObjectBlock joinCompleted,
            ProviderMetadata providerMetadata,
            WidgetEditorDelegate editorDelegate,
            WidgetWrapper widgetWrapper
    ) : base(contextId) {
        this.dataClientFactory = dataClientFactory;
        _joinCompleted = joinCompleted;

        // Join header
        _joinHeaderContainer = new CPViewBase(this.ContextId);
        // Disabled and not focusable so the header acts as a static title; IgnoreDisabledOpacity
        // keeps it from looking faded.
        _joinHeader = new CPGridViewItemCell(this.ContextId, CPTheme.ItemGuideStyleLarge, "joinHeader");
        _joinHeader.IsFocusable = false;
        _joinHeader.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.JoinDataSources));
        _joinHeader.Font = this.CurrentTheme.MediumFont;
        _joinHeader.Disable();
        _joinHeader.SetCornerRadius(0);
        ((CPInteractionView)_joinHeader).IgnoreDisabledOpacity = true;
        _joinHeaderContainer.AddSubview(_joinHeader);

        _joinHeaderSep = new CPViewBase(this.ContextId);
        _joinHeaderSep.SetBackgroundColor(this.CurrentTheme.DividerColor.Native);
        _joinHeaderContainer.AddSubview(_joinHeaderSep);
        this.AddSubview(_joinHeaderContainer);


        // Preview header
        _previewHeaderContainer = new CPViewBase(this.ContextId);
        _previewHeader = new CPGridViewItemCell(this.ContextId, CPTheme.ItemGuideStyleLarge, "previewHeader");
        _previewHeader.IsFocusable = false;
        _previewHeader.Disable();
        ((CPInteractionView)_previewHeader).IgnoreDisabledOpacity = true;
        _previewHeader.SetCornerRadius(0);
        _previewHeader.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
        _previewHeader.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ResultingTable));
        _previewHeader.Font = this.CurrentTheme.MediumFont;
        int maxRows = RPBlendingPreviewView.MAX_ROWS;
        // Fills the "%@" placeholder of the localized text with the preview's row cap, 15.
        String subtitle = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowingFirstXRows), "%@", maxRows.ToString());
        _previewHeader.SubTextLabel.SetText(subtitle);
        _previewHeaderContainer.AddSubview(_previewHeader);

        _previewHeaderSep = new CPViewBase(this.ContextId);
        _previewHeaderSep.SetBackgroundColor(this.CurrentTheme.DividerColor.Native);
        _previewHeaderContainer.AddSubview(_previewHeaderSep);
        this.AddSubview(_previewHeaderContainer);


        // Join
        _joinView = new RPBlendingJoinView(
                dataClientFactory, 
                this.ContextId, 
                table, 
                dash, 
                dataSources, 
                widget, 
                targetDatasource, 
                this, 
                providerMetadata, 
                editorDelegate,
                widgetWrapper
        );
        this.AddSubview(_joinView);


        // Preview
        _previewView = new RPBlendingPreviewView(this.ContextId);
        this.AddSubview(_previewView);
        // The preview starts loading at once from the same dashboard, data sources and widget.
        _previewView.SetDashboardAndWidget(dash, dataSources, widget);




        // Tabbed view
        _tabbedView = new CPTabbedView(this.ContextId);
        _tabbedView.SetHeaderColor(this.CurrentTheme.ItemBackgroundColor.Native);
        _tabbedView.HeaderHeight = this.CurrentTheme.LargeHitSize;
        // Starts hidden; SizeChanged shows it on medium or small widths.
        _tabbedView.IsHidden = true;
        this.AddSubview(_tabbedView);
    }

    public override void SizeChanged(double w, double h) {
        base.SizeChanged(w, h);

        // This fixed density-scaled width sizes the left column, which holds the join header and
        // join view; joinWidth, the remainder, sizes the right column with the preview. With w
        // 1200 and density 1, the left column is 450 and the right 750.
        double previewWidth = NativeUIUtility.Utility().Densify(450);
        Boolean isAmed = this.CurrentTheme.IsMediumArea(w);
        Boolean isAsmd = this.CurrentTheme.IsSmallArea(w);
        Boolean areaTrigger = isAmed || isAsmd;

        if (areaTrigger) {
            // Moves the panes into tabs only on the first narrow layout; later narrow calls just
            // resize the tabbed view.
            if (!_isTabbedView) {
                _isTabbedView = true;
                this.RemoveSubview(_joinView);
                this.RemoveSubview(_previewView);
                _tabbedView.AddItem(_joinView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.JoinDataSources));
                _tabbedView.AddItem(_previewView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ResultingTable));
                _tabbedView.IsHidden = false;
                _joinHeaderContainer.IsHidden = true;
                _previewHeaderContainer.IsHidden = true;
            }

            this.MeasureView(_tabbedView, 0, 0, w, h);
            return;
        }

        // Coming back from tabs, it removes index 1 before index 0 so the first removal does not
        // shift the second one's index. It then reattaches both panes and shows the headers.
        if (_isTabbedView) {
            _isTabbedView = false;
            _tabbedView.RemoveItemAtIndex(1);
            _tabbedView.RemoveItemAtIndex(0);
            this.AddSubview(_joinView);
            this.AddSubview(_previewView);
            _tabbedView.IsHidden = true;
            _joinHeaderContainer.IsHidden = false;
            _previewHeaderContainer.IsHidden = false;
        }

        // Each header sits above a divider one density-scaled unit high, and both panes start
        // below that combined height.
        double headerHeight = _joinHeader.SizingGuide.Height;
        double dividerHeight = NativeUIUtility.Utility().Densify(1);
        double headerHeightWithDiv = headerHeight + dividerHeight;
        double joinWidth = w - previewWidth;
        this.MeasureView(_joinHeaderContainer, 0, 0, previewWidth, headerHeight + dividerHeight);
        _joinHeaderContainer.MeasureView(_joinHeader, 0, 0, previewWidth, headerHeight);
        _joinHeaderContainer.MeasureView(_joinHeaderSep, 0, headerHeight, previewWidth, dividerHeight);

        this.MeasureView(_previewHeaderContainer, previewWidth, 0, joinWidth, headerHeight + dividerHeight);
        _previewHeaderContainer.MeasureView(_previewHeader, 0, 0, joinWidth, headerHeight);
        _previewHeaderContainer.MeasureView(_previewHeaderSep, 0, headerHeight, joinWidth, dividerHeight);
        this.MeasureView(_joinView, 0, headerHeightWithDiv, previewWidth, h - headerHeightWithDiv);
        this.MeasureView(_previewView, previewWidth, headerHeightWithDiv, joinWidth, h - headerHeightWithDiv);
    }

    public void ViewLoaded() {
        _joinView.ViewLoaded();
    }

    public void DashboardAndWidgetUpdated(IDashboardDocument dash, CPList dataSources, Infragistics.ReportPlus.DashboardModel.Widget widget) {
        _previewView.SetDashboardAndWidget(dash, dataSources, widget);
    }

    /// <summary>
    /// Forwards the result only when a joinCompleted block was given.
    /// </summary>
    public void JoinCompleted(IDashboardDocument dash, Infragistics.ReportPlus.DashboardModel.Widget widget) {
        if (_joinCompleted != null) {
            _joinCompleted.Invoke(dash, widget);
        }
    }

    public void ScrollPreviewGridToTheRight() {
        _previewView.ScrollToTheRight();
    }
}
}
