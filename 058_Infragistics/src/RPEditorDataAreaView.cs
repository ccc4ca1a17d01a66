/*
 * Builds the data area of the widget editor: a datasource cell across the top, and below it a
 * field list on the left and a pivot view on the right, split by a draggable resizer. The field
 * list, pivot and resizer are created once, on the first SetWidget with a non-null widget, in
 * EnsureLayout. A schema that arrives while WidgetProxy is null is kept in _schema and handed to
 * the child views once they exist. Widget, update, metadata and unload calls are passed on to both
 * child views. SizeChanged lays out only after the pivot view exists.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;

namespace Infragistics
{
    public class RPEditorDataAreaView : RPEditorViewBase
    {
        /// <summary>
        /// Either an XMLA schema view or a regular field list view, chosen once in EnsureLayout;
        /// null until the first non-null widget arrives.
        /// </summary>
        RPEditorViewBase _fieldListView;
        CPResizerView _resizer;
        RPEditorPivotView _pivotView;
        ExecutionBlock _vizChangedBlock;
        /// <summary>
        /// Holds a schema that arrived while WidgetProxy was null, already extended with date
        /// aggregation fields, until EnsureLayout can pass it to the new child views.
        /// </summary>
        CPList _schema;

        public RPEditorDataAreaView(IDataClientFactory dataClientFactory,
            string contextId, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate, ObjectBlock datasourceChanged, ExecutionBlock vizChangedBlock) : base(dataClientFactory, contextId, editorDelegate, featuresDelegate, false)
        {
            _vizChangedBlock = vizChangedBlock;
            _datasourceChangedBlock = datasourceChanged;

            // The datasource cell exists from construction on, before any widget is set; its click
            // handler and the ExecutionBlock built in SetDatasourceCell both lead to
            // DataSourceCellClicked.
            _dataSourceCell = new RPDatasourceCell(ContextId, "x", null);
            _dataSourceCell.AddClickHandler((x, y) =>
            {
                DataSourceCellClicked();
            });
            AddSubview(_dataSourceCell);
        }

        public void HideChangeVizButton()
        {
            (_pivotView as RPEditorPivotView).HideChangeVizButton();
        }

        public RVOnboardingBubbleInfo GetChangeVisualizationHintBubble()
        {
            return (_pivotView as RPEditorPivotView).GetChangeVisualizationHintBubble();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // The resizer, field list and pivot are all null until EnsureLayout has run, so
            // nothing is laid out before then.
            if (_pivotView != null)
            {
                var padding = NativeUIUtility.Utility().Densify(2);

                // layout group 1 view
                double groupY = 0;

                double groupHeaderH = CurrentTheme.ExtraLargeHitSize;
                MeasureView(_dataSourceCell, 0, groupY, w, groupHeaderH);
                // The split area starts below the datasource cell plus a small gap.
                groupY += (groupHeaderH + padding);

                _resizer.Size = w;

                var resizerW = CurrentTheme.SmallHitSize;
                var minWidth = NativeUIUtility.Utility().Densify(140);

                // Position is the share of the width given to the pivot, so groupX is the field
                // list width. With w = 1000 and the XMLA default of 0.4, groupX = 1000 - 400 =
                // 600: the field list gets 600 and the pivot 400. A drag to 0.95 gives 50, which
                // the clamp raises to minWidth so that neither pane shrinks below it.
                double groupX = (double)(w - (w * _resizer.Position));
                groupX = Math.Min(Math.Max(minWidth, groupX), w - minWidth);

                // The resizer is centered on the split line, with half its hit width on each side.
                MeasureView(_resizer, groupX - (double)(resizerW * 0.5), groupY, resizerW, h, 1);

                MeasureView(_fieldListView, 0, groupY, groupX, h - groupY);
                MeasureView(_pivotView, groupX, groupY, w - groupX, h - groupY);
            }
        }

        public override void SchemaUpdated(CPList schema)
        {
            base.SchemaUpdated(schema);

            if (WidgetProxy != null)
            {
                // The field list gets the schema with date aggregation fields added, while the
                // pivot gets the schema as received.
                _fieldListView.SchemaUpdated(RPEditorPivotView.AddDateAggregationFields(schema, null, null));
                _pivotView.SchemaUpdated(schema);
            }
            else
            {
                // With no widget yet the child views may not exist, so the extended schema is kept
                // for EnsureLayout.
                _schema = RPEditorPivotView.AddDateAggregationFields(schema, null, null);
            }
        }

        void EnsureLayout(WidgetWrapper widget)
        {
            // Runs only once: the first non-null widget decides whether the field list is the XMLA
            // schema view or the regular field list, and later widgets reuse these views.
            if (widget != null && _fieldListView == null)
            {
                var isXmla = widget.Widget.DataSpec.IsXmla;

                if (isXmla)
                {
                    var xmlaView = new RPEditorXmlaSchemaView(dataClientFactory, ContextId, _editorDelegate, true, false);
                    // Half the resizer hit width is reserved on the right, matching the half of
                    // the centered resizer that overlaps the field list.
                    xmlaView.rightInset = (double)(CurrentTheme.SmallHitSize * 0.5);

                    _fieldListView = xmlaView;
                }
                else
                {
                    var fieldView = new RPEditorFieldListView(dataClientFactory,
                                   ContextId,
                                   _editorDelegate,
                                   FeaturesDelegate,
                                   true,
                                   false, false, false, true,
                                   _datasourceChangedBlock);

                    fieldView.rightInset = (double)(CurrentTheme.SmallHitSize * 0.5);
                    _fieldListView = fieldView;
                }
                _fieldListView.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

                AddSubview(_fieldListView);

                _pivotView = new RPEditorPivotView(dataClientFactory,
                    ContextId,
                    _editorDelegate,
                    FeaturesDelegate,
                    _vizChangedBlock);

                _pivotView.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

                UIUtility.SetAccessibilityName(_pivotView, "EditorPivotView");
                AddSubview(_pivotView);

                // Passes on a schema cached by SchemaUpdated, then clears it so it is not applied
                // twice.
                if (_schema != null)
                {
                    _fieldListView.SchemaUpdated(_schema);
                    _pivotView.SchemaUpdated(_schema);
                    _schema = null;
                }

                _resizer = new CPResizerView(ContextId);
                _resizer.Orientation = Orientation.Horizontal;
                _resizer.SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
                // XMLA layouts start with 60 percent of the width for the schema view; the others
                // split evenly.
                _resizer.Position = isXmla ? 0.4 : 0.5;
                // Dragging re-runs SizeChanged at the current size, so both panes follow the
                // resizer.
                _resizer.DragMove = (x, y) =>
                {
                    SizeChanged(CurrentWidth, CurrentHeight);
                };
                AddSubview(_resizer);

                // Requests an initial layout now that all child views exist.
                TriggerSizeChanged();
            }
        }

        public override void SetWidget(WidgetWrapper widget)
        {
            // EnsureLayout must run first, because the next two lines use the child views it
            // creates.
            EnsureLayout(widget);
            _fieldListView.SetWidget(widget);
            _pivotView.SetWidget(widget);
            base.SetWidget(widget);
        }

        public override void WidgetUpdated(bool hardReload)
        {
            base.WidgetUpdated(hardReload);
            _fieldListView.WidgetUpdated(hardReload);
            _pivotView.WidgetUpdated(hardReload);
            // The datasource cell data is rebuilt from WidgetProxy on each update, so WidgetProxy
            // must be set by this point.
            SetDatasourceCell();
        }

        public void WidgetDrilledUp()
        {
            // A drill-up refreshes only the pivot, with a soft reload.
            _pivotView.WidgetUpdated(false);
        }

        public void SetProviderMetadata(Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata metadata)
        {
            // Only the regular field list takes provider metadata; the as-cast yields null for the
            // XMLA schema view, which is skipped.
            var fieldListView = _fieldListView as RPEditorFieldListView;
            if (fieldListView != null)
            {
                fieldListView.SetProviderMetadata(metadata);
            }
            _pivotView.SetProviderMetadata(metadata);
        }

        void SetDatasourceCell()
        {
            var datasourceData = new RPEditorDatasourceCellData(ContextId, WidgetProxy.Widget.DataSpec.DataSourceItem, WidgetProxy._dashboard, WidgetProxy.ItemMetadata,
                new ExecutionBlock(
                  () =>
                  {
                      DataSourceCellClicked();
                  }));
            _dataSourceCell.Data = datasourceData;
        }

        public override void Unload()
        {
            base.Unload();
            _fieldListView.Unload();
            _pivotView.Unload();
            _dataSourceCell.Unload();
        }
    }
}
