/*
 * Shows the editor's visualization view, with an optional banner above it that suggests
 * server-side aggregation. The banner starts hidden. SlowRequestDetected shows it when the
 * provider and widget allow the option. DataRequestCompleted hides it, and so does turning
 * aggregation on from the dialog that the banner's link opens; each change triggers a relayout.
 * Most other calls go straight to _vizView. SetWidget also gives the view a dashboard filter
 * block: it replaces the dashboard's global filters, records an undo/redo pair and reloads the
 * widget data.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;

namespace Infragistics
{
    public class RPEditorVisualizationAreaView : RPEditorViewBase
    {
        RPEditorVisualizationView _vizView;
        InteractiveLabel _serverSideAggregationsBanner;
        CPView _serverSideAggregationsBannerContainer;

        public RPEditorVisualizationAreaView(IDataClientFactory
            dataClientFactory, string contextid, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate) : base(dataClientFactory, contextid, editorDelegate, featuresDelegate, false)
        {
            _vizView = new RPEditorVisualizationView(dataClientFactory, ContextId, editorDelegate, featuresDelegate);
            AddSubview(_vizView);
            // The banner sits in its own container so that it gets the info background and padding
            // around the wrapped label.
            _serverSideAggregationsBannerContainer = new CPView(ContextId);
            _serverSideAggregationsBannerContainer.SetBackgroundColor(CurrentTheme.InfoBackgroundColor.Native);
            AddSubview(_serverSideAggregationsBannerContainer);
            _serverSideAggregationsBanner = CreateServerSideAggregationsBanner();
            _serverSideAggregationsBannerContainer.AddSubview(_serverSideAggregationsBanner);
            _serverSideAggregationsBannerContainer.IsHidden = true;
        }

        public void UpdateTitleAndDescription(string newTitle, string newDescription)
        {
            _vizView.UpdateTitleAndDescription(newTitle, newDescription);
        }

        public void DashboardTitleClicked()
        {
            _vizView.DashboardTitleClicked();
        }

        public void BreadcrumbClicked(int index)
        {
            _vizView.BreadcrumbClicked(index);
        }

        void ViewDataChanged(bool viewChart, bool animate)
        {
            _vizView.ChangeChartMode(viewChart, animate);
        }

        public bool IsStatisticalButtonEnabled
        {
            get
            {
                return _vizView.IsStatisticalButtonEnabled;
            }
        }

        public void ShowAdvancedAnalyticsPopup(CPViewBase relativeView)
        {
            _vizView.ShowAdvancedAnalyticsPopup(relativeView);
        }

        public void ToggleViewData()
        {
            _vizView.ToggleViewData();
        }

        public override void SetWidget(WidgetWrapper widget)
        {
            _vizView.SetWidget(widget);
            // WidgetProxy is assigned here directly; the filter block below reads it when it runs,
            // not when it is created.
            WidgetProxy = widget;

            var block = new ApplyFiltersBlock((affectedWidgets, oldSnapshot, newSnapshots) =>
            {
                // The count is captured so that the redo closure loops over the same number of
                // snapshots as the first apply.
                var newSnapshotCount = newSnapshots.Count;

                // Undo puts back the single old global filter and tells the view about it. Redo
                // re-applies each new snapshot in order and tells the view about each one. Both
                // finish with one hard-reload notification.
                this._editorDelegate.AddUndoRedoChange(() =>
                {
                    FiltersUtility.Utility(ContextId).ReplaceGlobalFilter(WidgetProxy._dashboard.GlobalFilters, (GlobalFilter)oldSnapshot.GetFilter());
                    OnApplyDashboardFilter(oldSnapshot);
                    _editorDelegate.NotifyWidgetUpdated(true);
                }, () =>
                {
                    for (var i = 0; i < newSnapshotCount; i++)
                    {
                        var newSnapshot = (FilterInfoSnapshot)newSnapshots[i];
                        FiltersUtility.Utility(ContextId).ReplaceGlobalFilter(WidgetProxy._dashboard.GlobalFilters, (GlobalFilter)newSnapshot.GetFilter());
                        OnApplyDashboardFilter(newSnapshot);
                    }
                    _editorDelegate.NotifyWidgetUpdated(true);
                });

                // The first apply only replaces the global filters; the reload below and its
                // callback refresh the widget.
                for (var i = 0; i < newSnapshotCount; i++)
                {
                    var newSnapshot = (FilterInfoSnapshot)newSnapshots[i];
                    FiltersUtility.Utility(ContextId).ReplaceGlobalFilter(WidgetProxy._dashboard.GlobalFilters, (GlobalFilter)newSnapshot.GetFilter());
                }

                FiltersUtility.Utility(ContextId).LoadWidgetData(WidgetProxy.Widget, WidgetProxy._dashboard, null,
                   new ObjectBlock((data) =>
                   {
                       // A table result goes to Data; any other result is cast straight to
                       // ResourceResult and stored as Resource.
                       if (data is Infragistics.ReportPlus.DataLayer.IDataTableResult)
                       {
                           WidgetProxy.Data = data as Infragistics.ReportPlus.DataLayer.IDataTableResult;
                       }
                       else
                       {
                           WidgetProxy.Resource = (ResourceResult)data;
                       }

                       // A successful load clears any earlier error before the editor is told to
                       // do a hard reload.
                       WidgetProxy.Error = null;
                       this._editorDelegate.NotifyWidgetUpdated(true);
                   }),
                    new Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock((error) =>
                    {
                    }));
            });

            _vizView.SetDashboardFiltersUpdatedBlock(block);
        }

        void OnApplyDashboardFilter(FilterInfoSnapshot snapshot)
        {
            _vizView.OnApplyDashboardFilter(snapshot);
        }

        public override void WidgetRetrievingData()
        {
            base.WidgetRetrievingData();
            _vizView.WidgetRetrievingData();
        }

        public void WidgetResourceReceived()
        {
            _vizView.WidgetResourceReceived();
        }

        public override void WidgetUpdated(bool hardReload)
        {
            _vizView.WidgetUpdated(hardReload);
        }

        public override void ThemeUpdated()
        {
            _vizView.ThemeUpdated();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double groupH;
            double groupY = 0;
            double groupW = w;

            // With the banner hidden, the visualization view takes the full height. Otherwise,
            // suppose w = 800, Padding15 = 15, Padding5 = 5, the label measures 30 high and
            // SmallHitSize = 40. The label is fitted to 770 wide, the container height is max(35,
            // 40) = 40, placed at y = 5, the label is centered at (40 - 30) / 2 = 5 inside it, and
            // the view starts at y = 5 + 40 + 5 = 50 with height h - 50.
            if (!_serverSideAggregationsBannerContainer.IsHidden)
            {
                var horizontalPadding = CurrentTheme.Padding15;
                var verticalPadding = CurrentTheme.Padding5;
                _serverSideAggregationsBanner.CalculateSizeToFit(groupW - horizontalPadding * 2);
                var bannerContainerHeight = Math.Max(_serverSideAggregationsBanner.GetCalculatedHeight() + verticalPadding, CurrentTheme.SmallHitSize);
                groupY += verticalPadding;
                MeasureView(_serverSideAggregationsBannerContainer, 0, groupY, groupW, bannerContainerHeight);
                _serverSideAggregationsBannerContainer.MeasureView(_serverSideAggregationsBanner, horizontalPadding, (bannerContainerHeight - _serverSideAggregationsBanner.GetCalculatedHeight()) / 2, groupW - horizontalPadding * 2, _serverSideAggregationsBanner.GetCalculatedHeight());
                groupY += bannerContainerHeight + verticalPadding;
            }
            groupH = h - groupY;

            MeasureView(_vizView, 0, groupY, groupW, groupH);
        }

        public override void Unload()
        {
            base.Unload();
            _vizView.Unload();
        }
        public void DataRequestCompleted()
        {
            // Relayout happens only when the banner was showing, so repeated completions cost
            // nothing.
            if (!_serverSideAggregationsBannerContainer.IsHidden)
            {
                _serverSideAggregationsBannerContainer.IsHidden = true;
                TriggerSizeChanged();
            }
        }

        public void SlowRequestDetected()
        {
            if (_editorDelegate == null) return;
            // The banner is shown only when provider metadata says server aggregation is supported
            // and optional, and the widget is not already a server aggregation item and is not
            // read-only.
            if (!WidgetProxy.IsServerAggregationSupported(_editorDelegate.GetProviderMetadata()) || !WidgetProxy.IsServerAggregationOptional(_editorDelegate.GetProviderMetadata()) || WidgetProxy.IsServerAggregationItem() || WidgetProxy.IsServerAggregationReadOnly())
                return;

            _serverSideAggregationsBannerContainer.IsHidden = false;
            TriggerSizeChanged();
        }

        InteractiveLabel CreateServerSideAggregationsBanner()
        {
            var label = new InteractiveLabel(ContextId);
            CPList labelInteractions = new CPList();
            // One localized trigger phrase inside the message opens the server-side aggregation
            // dialog.
            var interaction = new InteractionTrigger(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SlowRequestBannerTrigger), new ExecutionBlock(() => { ShowServerSideAggregationDialog(); }));
            interaction.Underline = false;
            labelInteractions.Add(interaction);
            label.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SlowRequestBannerMessage), labelInteractions);
            label.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFontName, CurrentTheme.BoldFontName);
            label.SetColors(CurrentTheme.InfoBackgroundColor.Foreground.Color, CurrentTheme.AccentColorTextOnly.Color);
            // Wrapping lets SizeChanged size the banner height from CalculateSizeToFit at the
            // available width.
            label.SetTextWrapping(true);
            label.LabelTextAlignment = System.Windows.TextAlignment.Left;
            return label;
        }

        void ShowServerSideAggregationDialog()
        {
            // The block hides the banner when the delegate invokes it, after aggregation has been
            // turned on.
            _editorDelegate.ShowServerSideAggregationDialog(this, true, new ExecutionBlock(() => { UpdateWithServerSideAggregationTurnedOn(); }));
        }

        void UpdateWithServerSideAggregationTurnedOn()
        {
            _serverSideAggregationsBannerContainer.IsHidden = true;
            TriggerSizeChanged();
        }
    }
}
