/*
 * Shows a preview of a data source item's table in a grid, capped at a fixed number of rows. Each
 * load builds a fresh dashboard, makes a widget from a copy of the item's spec with filters and
 * summarization removed, and then loads that widget's data into the grid. The item's metadata
 * holds the spec that gets loaded, and the transpose flag is kept in step with it. The tick button
 * confirms through the close callback with true. Cancel puts back the spec captured at
 * construction and reports false.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.DataSourceSchemas;
using System.Collections.Generic;
using System;

namespace Infragistics {
    public class RPPreviewDataViewController : RPViewControllerBase {
        DataSourceItemMetadata _dataSourceItemMetadata;
        private BaseDataSource _resourceSource;
        /// <summary>
        /// The spec held before any preview load, written back by CancelPreview so that a cancelled
        /// preview leaves the metadata as it found it.
        /// </summary>
        DataSpec _originalDataSpec;

        CPIconLabelButton _transposeButton;
        CPLabel _notAllRowsShownLabel;
        GridVisualization _gridViz;
        private ExecutionBlock _editBlock;

        private CPIconLabelButton _editButton;
        
        private bool _allowTranspose;
        

        protected WidgetWrapper _widgetWrapper;


        /// <summary>
        /// Builds the data client that creates the widget in LoadData.
        /// </summary>
        private readonly IDataClientFactory dataClientFactory;
        

        /// <summary>
        /// Row limit passed to the widget load. A table that comes back with exactly this many rows
        /// is taken to be cut off.
        /// </summary>
        private static int PREVIEW_MAX_ROWS = 15;

        /// <summary>
        /// Current transpose state. It is copied into each loaded spec and decides the transpose
        /// icon, and it is reset to false when a load fails or returns no transposed fields.
        /// </summary>
        bool _isTransposed = false;

        private ObjectBlock _onPreviewClosed;
        
        public RPPreviewDataViewController(IDataClientFactory dataClientFactory, string contextId, object data, BaseDataSource resourceSource, string title, PathIcon titleIcon, ObjectBlock onPreviewClosed, ExecutionBlock editBlock) : this(dataClientFactory, contextId, data, resourceSource, title, titleIcon, true, onPreviewClosed, editBlock) { 
        
        }

        /// <summary>
        /// The data argument must be a DataSourceItemMetadata, and a non-null spec must be a
        /// TabularDataSpec, or the casts throw. The constructor ends by calling LoadData, so
        /// loading starts as soon as the controller exists.
        /// </summary>
        public RPPreviewDataViewController(IDataClientFactory dataClientFactory, string contextId, object data, BaseDataSource resourceSource, string title, PathIcon titleIcon, bool allowTranspose, ObjectBlock onPreviewClosed, ExecutionBlock editBlock) : base (contextId) {
            this.dataClientFactory = dataClientFactory;
            
            _dataSourceItemMetadata = (DataSourceItemMetadata)data;
            _resourceSource = resourceSource;
            _originalDataSpec = _dataSourceItemMetadata.DataSpec;

            // A null spec leaves the preview untransposed.
            if (_dataSourceItemMetadata.DataSpec != null) {
                _isTransposed = ((TabularDataSpec)_dataSourceItemMetadata.DataSpec).IsTransposed;
            }
            _editBlock = editBlock;
            _onPreviewClosed = onPreviewClosed;
            _allowTranspose = allowTranspose;

            Title = title;
            TitleIcon = titleIcon;

            _notAllRowsShownLabel = new CPLabel(ContextId);
            _notAllRowsShownLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _notAllRowsShownLabel.IsHidden = true;
            View.AddSubview(_notAllRowsShownLabel);

            if (_editBlock != null) {
                _editButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconText);
                _editButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditTable));
                _editButton.SetFont(CurrentTheme.RegularFont);
                _editButton.SetOverrideFontSize((float)CurrentTheme.FontSizeBody);
                _editButton.AddClickHandler((x, y) => {
                    _editBlock();

                });
                View.AddSubview(_editButton);
            }

            // Tick confirms the preview. By then WidgetCreated has stored the loaded spec in the
            // metadata.
            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetTickIcon(), (x, y) => {
                onPreviewClosed(true);
            }));
            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) => {
                CancelPreview();
            }));

            if (_allowTranspose) {
                _transposeButton =
                    CurrentTheme.CreateNavBarButton(null, null, (x, y) => {
                        TransposeData();
                    });
                AddRightBarButtonItem(_transposeButton);
                // Starts disabled. It is enabled only after a load succeeds.
                UpdateTransposeButtonIcon(false);
            }


            _gridViz = new GridVisualization(ContextId, true);
            View.AddSubview(_gridViz);

            LoadData();


        }

        public override bool HasNavBar {
            get {
                return true;
            }
        }

        protected double Padding {
            get {
                return CurrentTheme.Padding20;
            }
        }

        public override void LayoutSubviews(double w, double h) {
            base.LayoutSubviews(w, h);
            double topLayoutUsed = LayoutTop(w, h);
            // The grid never starts above the padding, even with no label or edit button.
            topLayoutUsed = Math.Max(topLayoutUsed, Padding);
            double bottomLayoutUsed = LayoutBottom(w, h);
            // The grid fills the width minus padding on both sides, and the height left after top
            // padding, the top strip and whatever LayoutBottom reserves.
            View.MeasureView(_gridViz, Padding, topLayoutUsed, w - Padding * 2, h - Padding - topLayoutUsed - bottomLayoutUsed);
        }

        /// <summary>
        /// Returns the height of the top strip. The rows label sits at the left and the edit button
        /// at the right, both in one strip of LargeHitSize height.
        /// </summary>
        protected virtual double LayoutTop(double w, double h) {
            double singleLineContainerHeight = CurrentTheme.LargeHitSize;
            double layoutUsed = 0;
            if (!_notAllRowsShownLabel.IsHidden) {
                _notAllRowsShownLabel.CalculateSizeToFit();
                // Centres the label vertically in the strip. For example, a 48-unit strip and a
                // 20-unit label give y = (48 - 20) / 2 = 14.
                View.MeasureView(_notAllRowsShownLabel, Padding, (singleLineContainerHeight- _notAllRowsShownLabel.GetCalculatedHeight()) / 2, _notAllRowsShownLabel.GetCalculatedWidth(), _notAllRowsShownLabel.GetCalculatedHeight(), CurrentTheme.RestOpacity);
                layoutUsed += singleLineContainerHeight;
            }

            double editBtnHeight = LayoutEditButton(w, h);
            // The edit button shares the label's strip, so its height counts only when the label
            // is hidden.
            layoutUsed = layoutUsed == 0 ? editBtnHeight: layoutUsed;

            return layoutUsed;

        }

        /// <summary>
        /// Right-aligns the button, centres it vertically in a LargeHitSize strip, and returns that
        /// strip height, or 0 when there is no edit button.
        /// </summary>
        protected virtual double LayoutEditButton(double w, double h) {
            double layoutUsed = 0;
            if (_editButton != null) {
                double buttonHeight = CurrentTheme.SmallHitSize;
                double singleLineContainerHeight = CurrentTheme.LargeHitSize;

                _editButton.CalculateSizeToFit();
                double buttonWidth = _editButton.GetCalculatedWidth();

                layoutUsed = singleLineContainerHeight;
                View.MeasureView(_editButton, w - Padding - buttonWidth, (singleLineContainerHeight - buttonHeight) / 2, buttonWidth, buttonHeight);
            }

            return layoutUsed;
        }

        protected virtual double LayoutBottom(double w, double h) {
            return 0;
        }

        protected override bool HasTitleIcon {
            get {
                return true;
            }
        }

        protected override bool CustomNavBarExeperience {
            get {
                return true;
            }
        }

        /// <summary>
        /// Runs on construction and after every transpose toggle. The edit and transpose buttons
        /// stay disabled until DataLoadedSuccess enables them.
        /// </summary>
        void LoadData() {
            // Progress
            ProgressHelper.ShowProgress(_gridViz);
            // Update UI
            UpdateEditButton(false);
            UpdateTransposeButtonIcon(false);

            // Create a dashboard, add data layer data source, add resource data source, add widget, load data
            var dashboard = RVUtility.Utility(ContextId).CreateNewDashboard();

            DashboardHelper.AddDataSource(dashboard, _dataSourceItemMetadata.DataSource);
            DashboardHelper.AddDataSource(dashboard, _resourceSource);

            int expiration = _dataSourceItemMetadata.Expiration;

           


            TabularDataSpec dataSpec = GetDataSpecCleanCopy((TabularDataSpec)_dataSourceItemMetadata.DataSpec);

            dataClientFactory.DataClient(_dataSourceItemMetadata.DataSource).CreateWidget(dashboard, _dataSourceItemMetadata.DataSourceItem, dataSpec, expiration, (w) => {
                // A widget with zero fields counts as no data. The error is raised with close set,
                // so after the alert the preview is cancelled.
                if (((TabularDataSpec)((Widget)w).DataSpec).Fields.Count == 0) {
                    ProcessError(new ReportPlusError(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoData)), true);
                }
                else {
                    WidgetCreated((Widget)w, dashboard);
                }
            }, (err) => {
                ProcessError(err, false);
            });
        }

        /// <summary>
        /// Builds a new TabularDataSpec from the given one, clears every field's filter and the
        /// summarization on it, and returns it. Null in gives null out.
        /// </summary>
        public static TabularDataSpec GetDataSpecCleanCopy(TabularDataSpec dataSpec) {
            if (dataSpec == null) {
                return null;
            }
            dataSpec = new TabularDataSpec(dataSpec);
            var fields = dataSpec.Fields;
            int cnt = fields == null ? 0 : fields.Count;
            for (int i = 0; i < cnt; i++) {
                fields[i].Filter = null;
            }

            dataSpec.SummarizationSpec = null;

            return dataSpec;
        }

        /// <summary>
        /// Overridable step that runs after the widget is created. It stores the widget's spec in
        /// the metadata, gives the widget a grid visualization with one column per active field,
        /// and starts a data load limited to PREVIEW_MAX_ROWS rows.
        /// </summary>
        protected virtual void WidgetCreated(Widget widget, IDashboardDocument dashboard) {

            TabularDataSpec tableDataSpec = (TabularDataSpec)widget.DataSpec;
            // The created spec carries the controller's transpose state, so a toggle reaches the
            // data load.
            tableDataSpec.IsTransposed = _isTransposed;
            _dataSourceItemMetadata.DataSpec = tableDataSpec;
            _dataSourceItemMetadata.DataSourceItem = tableDataSpec.DataSourceItem;
            widget.VisualizationSettings = VisualizationHelper.CreateSettings(VisualizationType.Grid);
            GridVisualizationDataSpec viewDataSpec = (GridVisualizationDataSpec)DataSpevelviDex.CreateVisualizationDataSpec(ContextId, widget);

            List<Field> activeFields = DashboardModelUtils.GetActiveFields(tableDataSpec);
            for (int i = 0; i < activeFields.Count; i++) {
                Field f = activeFields[i];
                TabularColumnSpec columnSpec = new TabularColumnSpec("", f);
                viewDataSpec.Columns.Add(columnSpec);
            }

            widget.VisualizationDataSpec = viewDataSpec;

            dashboard.AddWidget(widget);

            _widgetWrapper = new WidgetWrapper(ContextId, widget, dashboard);

            // Step 3: Setup async load
            DataClientFactory.DataClient(_widgetWrapper).LoadDataForWidget(_widgetWrapper, () => {
                DataLoadedSuccess(_widgetWrapper); 
            }, (e) => {
                ((TabularDataSpec)_dataSourceItemMetadata.DataSpec).IsTransposed = false;
                _isTransposed = false;
                UpdateTransposeButtonIcon(false);
                ProcessError(e, false);
            }, PREVIEW_MAX_ROWS);

        }

        /// <summary>
        /// Sets the grid, records the transposed fields, enables the buttons, updates the rows
        /// label and hides progress. The spec update runs before the icon update because it may
        /// turn _isTransposed off.
        /// </summary>
        void DataLoadedSuccess(WidgetWrapper widgetWrapper) {
            SetGridData(widgetWrapper);
            UpdateDataSpec(widgetWrapper.Data.Table.TransposedFields);
            UpdateTransposeButtonIcon(true);
            UpdateCustomLabel(widgetWrapper.Data.Table);
            UpdateEditButton(true);
            ProgressHelper.HideProgress(_gridViz, false);
        }
        
        private void UpdateEditButton(bool enabled) {
            if (_editButton != null) {
                if (enabled) {
                    _editButton.Enable();
                }
                else {
                    _editButton.Disable();
                }
            }
        }

        /// <summary>
        /// Skipped while the view has no height, since layout will run once the view is sized.
        /// </summary>
        void ForceLayout() {
            if (View.CurrentHeight > 0) {
                LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
            }
        }

        void CancelPreview() {
            _dataSourceItemMetadata.DataSpec = _originalDataSpec;
            _onPreviewClosed(false);
        }

        /// <summary>
        /// Only a ReportPlusError produces an alert. Any other error object just hides progress.
        /// With close set, the preview is cancelled once the alert is dismissed.
        /// </summary>
        void ProcessError(object e, bool close) {
            ProgressHelper.HideProgress(_gridViz, false);
            if (e is ReportPlusError) {
                ReportPlusError err = (ReportPlusError)e;
                string errMessage = err.ErrorMessage;
                // A crosstab transpose failure shows the localized "can't transpose" text in place
                // of the raw message.
                if (err.ErrorCode == ReportPlusErrorCode.TransposeCrosstabError) {
                    errMessage = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CantTransposeData);
                }

                CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), errMessage, null, 
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, (o) => {
                        if (close) {
                            CancelPreview();
                        }
                    });

            }

        }

        void SetGridData(WidgetWrapper w) {
            _gridViz.SetWidget(w);
        }

        /// <summary>
        /// Non-empty transposed fields are kept on the spec. An empty or null list means the result
        /// is not transposed, so the flag and the field list are reset.
        /// </summary>
        void UpdateDataSpec(List<Field> transposedFields) {
            if ((_dataSourceItemMetadata.DataSpec != null && transposedFields != null && transposedFields.Count > 0)) {
                ((TabularDataSpec)_dataSourceItemMetadata.DataSpec).TransposedFields = transposedFields;
            }
            else if (_dataSourceItemMetadata.DataSpec != null) {
                _isTransposed = false;
                ((TabularDataSpec)_dataSourceItemMetadata.DataSpec).IsTransposed = false;
                ((TabularDataSpec)_dataSourceItemMetadata.DataSpec).TransposedFields = new List<Field>();
            }
        }

        /// <summary>
        /// The icon shows whether the data is transposed. The enable argument decides whether the
        /// button can be pressed.
        /// </summary>
        void UpdateTransposeButtonIcon(bool enable) {
            if (_transposeButton == null) {
                return;
            }

            if (_isTransposed) {
                _transposeButton.SetIcon(EMIcons.Icons().GetDataTransposedIcon());
            }
            else {
                _transposeButton.SetIcon(EMIcons.Icons().GetTransposeIcon());
            }
            

            if (enable) {
                _transposeButton.Enable();
            }
            else {
                _transposeButton.Disable();
            }
            _transposeButton.Update();
        }

        /// <summary>
        /// Flips the state, writes it to the current spec, and reloads the whole pipeline. The
        /// button is enabled only after a successful load, and by then the metadata holds a spec.
        /// </summary>
        void TransposeData() {
            _isTransposed = !_isTransposed;
            ((TabularDataSpec)_dataSourceItemMetadata.DataSpec).IsTransposed = _isTransposed;

            LoadData();

        }

        void UpdateCustomLabel(IDataTable table) {
            
            // Exactly PREVIEW_MAX_ROWS rows means the load was truncated. For example, 15 rows in
            // 4 columns replace %P with "4" and %@ with "15" in the message.
            if (table.RowCount == PREVIEW_MAX_ROWS) {
                string msg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NotAllRowsShownCustomMessage);
                msg = NativeStringUtility.Replace(msg, "%P", table.ColumnCount.ToString());
                msg = NativeStringUtility.Replace(msg, "%@", PREVIEW_MAX_ROWS.ToString());

                _notAllRowsShownLabel.SetText(msg);
                _notAllRowsShownLabel.IsHidden = false;
            }
            else {
                _notAllRowsShownLabel.SetText(null);
                _notAllRowsShownLabel.IsHidden = true;
            }

            

            // The label's visibility changes the top strip height, so the grid must be laid out
            // again.
            ForceLayout();
        }
    }
}
