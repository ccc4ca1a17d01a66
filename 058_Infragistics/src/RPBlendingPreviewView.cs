/*
 * Shows a preview grid of a widget's blended data, limited to MAX_ROWS rows. SetDashboardAndWidget
 * puts a clone of the widget on a fresh dashboard with the given data sources, turns it into a
 * grid with one column per active field, and starts a load behind a progress indicator. The load
 * ends in DataLoaded or ProcessError. ScrollToTheRight only sets a flag that the next successful
 * load consumes.
 */
using System;
using Core.NetStandard;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Api;
using static Infragistics.ReportPlus.DataLayer.DataLayerConstants;

namespace Infragistics
{
/** 
 * @csNamespace Infragistics
 */
public class RPBlendingPreviewView : CPViewBase {

    private GridVisualization _gridViz;
    private Infragistics.ReportPlus.DashboardModel.Widget _widget;
    /// <summary>
    /// Row cap for the preview load; RPBlendingView also shows this number in its header subtitle.
    /// </summary>
    public static int MAX_ROWS = 15;
    /// <summary>
    /// Set by ScrollToTheRight and cleared once the next DataLoaded has scrolled the grid.
    /// </summary>
    private Boolean _shouldScrollRight;

    public RPBlendingPreviewView(String contextId)  : base(contextId) {
        this.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
        _gridViz = new GridVisualization(this.ContextId, false);
        this.AddSubview(_gridViz);
    }

    /// <summary>
    /// The grid is inset by Padding20 on all four sides.
    /// </summary>
    public override void SizeChanged(double w, double h) {
        base.SizeChanged(w, h);
        double margin = this.CurrentTheme.Padding20;
        double top = margin;

        this.MeasureView(_gridViz, margin, top, w - (margin * 2), h - top - margin);
    }

    public void SetDashboardAndWidget(
            IDashboardDocument dash,
            CPList dataSources,
            Infragistics.ReportPlus.DashboardModel.Widget widget
    ) {

        // All edits below go to the clone, not to the widget passed in.
        _widget = (Infragistics.ReportPlus.DashboardModel.Widget)widget.Clone();

        ProgressHelper.ShowProgress(_gridViz);

        IDashboardDocument blendPreviewDash = RVUtility.Utility(this.ContextId).CreateNewDashboard();

        blendPreviewDash.DataSources = dataSources;

        TabularDataSpec previewDataSpec = (TabularDataSpec)_widget.DataSpec;

        // Switches the clone to a grid visualization, then rebuilds its column list from scratch.
        _widget.VisualizationSettings = VisualizationHelper.CreateSettings(VisualizationType.Grid);
        GridVisualizationDataSpec specForWidget = (GridVisualizationDataSpec)DataSpevelviDex.CreateVisualizationDataSpec(this.ContextId, _widget);

        List<Field> fields = Infragistics.ReportPlus.DataLayer.DashboardModelUtils.GetActiveFields(previewDataSpec);
        // Removes from the end so the remaining indices stay valid.
        for (int i = specForWidget.Columns.Count - 1; i >= 0; i--) {
            specForWidget.Columns.RemoveAt(i);
        }

        // Adds one column per active field of the data spec, in the same order.
        for (int j = 0; j < fields.Count; j++) {
            Field f = (Field)fields[j];
            TabularColumnSpec spec = new TabularColumnSpec("", f);
            specForWidget.Columns.Add(spec);
        }

        _widget.VisualizationDataSpec = specForWidget;

        blendPreviewDash.AddWidget(_widget);

        WidgetWrapper widgetWrapper = new WidgetWrapper(this.ContextId, _widget, blendPreviewDash);
        // Requests at most MAX_ROWS rows; success goes to DataLoaded and failure to ProcessError.
        this.DataClientFactory.DataClient(widgetWrapper).LoadDataForWidget(widgetWrapper, () => {
            this.DataLoaded(widgetWrapper);
        }, (ReportPlusError e) => {
            this.ProcessError(e);
        }, NativeNullableUtility.WrapInt(MAX_ROWS));

    }

    private void ProcessError(ReportPlusError error) {
        ProgressHelper.HideProgress(_gridViz, false);

        // A user cancellation only hides the progress; any other error also shows a popup with its
        // message.
        if (error.ErrorCode != ReportPlusErrorCode.CancelledByUser) {
            CPPopupManager.AskRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), error.ErrorMessage, null,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, this.CurrentTheme.ErrorColor.Native, null, null, null);
        }
    }

    private void DataLoaded(WidgetWrapper wrapper) {
        _gridViz.SetWidget(wrapper);
        // Lays the view out again with the loaded widget before hiding the progress.
        this.TriggerSizeChanged();
        ProgressHelper.HideProgress(_gridViz, false);

        if (_shouldScrollRight) {
            _gridViz.ScrollToLastColumn(this.CurrentTheme.AnimationDuration, null);
            _shouldScrollRight = false;
        }
    }

    public void ScrollToTheRight() {
        _shouldScrollRight = true;
    }
}
}
