/*
 * Hosts one editor panel that wraps a single WidgetView. The view is built in the constructor as a
 * maximized, non-focusable, auto-resizing pivot view that uses a data client, and is added as a
 * subview. Most public members hand their call straight to that view. The _chartMode flag decides
 * whether the flip grid is hidden (chart mode) or shown (data mode). Each widget update reapplies
 * that flag after the refresh, so the grid always ends in the state the flag records.
 */
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    public class RPEditorVisualizationView : RPEditorViewBase
    {
        /// <summary>
        /// True hides the flip grid so the chart shows, false shows the data grid; the constructor
        /// starts it at true.
        /// </summary>
        private bool _chartMode;
        /// <summary>
        /// Created once in the constructor and owned by this panel; Unload releases it after the
        /// base panel unloads.
        /// </summary>
        private WidgetView _view;

        public RPEditorVisualizationView(IDataClientFactory dataClientFactory, string contextid, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate)
            : base(dataClientFactory, contextid, editorDelegate, featuresDelegate, false)
        {
            _chartMode = true;

            _view = new WidgetView(dataClientFactory, this.ContextId, visualizationDelegate:null, visualizationType: VisualizationType.Pivot, id: "", showHorizontalSwitcher: false, autoResize: true, useDataClient: true);
            _view.IsFocusable = false;
            _view.IsMaximized = true;
            _view.IgnoreMargin = true;

            // The editor delegate is wrapped in a CPWeakObject before it reaches the view, while
            // the features delegate is passed as is.
            _view.EditorDelegate = new CPWeakObject(editorDelegate);
            _view.FeaturesDelegate = featuresDelegate;

            this.AddSubview(_view);
        }

        public bool IsStatisticalButtonEnabled
        {
            get
            {
                return this._view.IsStatisticalButtonEnabled;
            }
        }

        public void ShowAdvancedAnalyticsPopup(CPViewBase relativeView)
        {
            this._view.ShowAdvancedAnalyticsPopup(relativeView);
        }

        /// <summary>
        /// Flips the grid without touching _chartMode, so the next UpdateFlipGridState call (for
        /// example from WidgetUpdated) puts the grid back to the state the flag records.
        /// </summary>
        public void ToggleViewData()
        {
            _view.FlipGrid();
        }

        public void ChangeChartMode(bool mode, bool animate)
        {
            _chartMode = mode;
            UpdateFlipGridState(animate);
        }

        public void UpdateTitleAndDescription(string newTitle, string newDescription)
        {
            _view.WidgetTitleChanged(newTitle, newDescription);
        }

        public void DashboardTitleClicked()
        {
            // True with -1 marks a click on the dashboard title itself; BreadcrumbClicked passes
            // false with the crumb's index instead.
            _view.WidgetHeaderTitleClicked(true, -1);
        }

        public void BreadcrumbClicked(int index)
        {
            _view.WidgetHeaderTitleClicked(false, index);
        }

        public void UpdateFlipGridState(bool animate)
        {
            if (_chartMode)
                _view.HideFlipGrid(animate);
            else
                _view.ShowFlipGrid(animate);
        }

        /// <summary>
        /// The base panel stores the wrapper first, then the hosted view receives the same wrapper.
        /// </summary>
        public override void SetWidget(WidgetWrapper widget)
        {
            base.SetWidget(widget);
            _view.SetWidget(widget);
        }

        public void SetDashboardFiltersUpdatedBlock(ApplyFiltersBlock block)
        {
            _view.SetDashboardFiltersUpdatedBlock(block);
        }

        public void OnApplyDashboardFilter(FilterInfoSnapshot snapshot)
        {
            _view.OnApplyDashboardFilter(snapshot);
        }

        public override void WidgetUpdated(bool hardReload)
        {
            // The empty state is set before Refresh so the refresh already sees whether the widget
            // has anything to show.
            _view.ToggleEmptyState(WidgetProxy, WidgetProxy.WidgetIsEmptyState());
            _view.Refresh(hardReload);
            _view.WidgetDataUpdated(hardReload);
            // Reapplied without animation so a data reload cannot leave the grid out of step with
            // _chartMode.
            UpdateFlipGridState(false);
        }

        public override void ThemeUpdated()
        {
            _view.ThemeUpdated();
        }

        public override void WidgetRetrievingData()
        {
            _view.RetrievingData(false);
        }

        public void WidgetResourceReceived()
        {
            _view.ResourceReceived();
        }

        public override string Title
        {
            get
            {
                return "Visualization";
            }
        }

        public override void LayoutContent(double x, double y, double w, double h)
        {
            base.LayoutContent(x, y, w, h);
            MeasureView(_view, x, y, w, h);
        }

        public override void Unload()
        {
            base.Unload();
            _view.Unload();
        }
    }
}
