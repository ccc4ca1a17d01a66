/*
 * Edits one dashboard widget by composing a header, a data area, a visualization area and a
 * settings area, and it acts as the widget editor delegate those child views call back into.
 * SetWidget hands the widget to every child, fetches provider metadata and builds the tabs. After
 * that, SizeChanged moves the visualization area and header between a side-by-side split and a
 * single tabbed column, depending on width. Data source selections go through ChangeDataSource. It
 * either updates the current widget's data spec in place or asks the data client for a new widget,
 * and each change ends in an undo/redo entry that reapplies data specs. Widget, theme, schema and
 * data-request notifications fan out to the child areas, and a one-shot timer reports data
 * requests that run long.
 */
using System;
using System.Linq;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Core;
using Reveal.Sdk;



namespace Infragistics
{
	/// <summary>
	/// Serves as the widget editor delegate for its child areas, and as a window-closing listener
	/// that asks to confirm when the header reports unsaved changes.
	/// </summary>
	public class RPWidgetEditorView : RPEditorViewBase, WidgetEditorDelegate, CPWindowClosingDelegate
	{
		/// <summary>
		/// The wrapper being edited. It is set by SetWidget, returned by GetWidgetProxy and read by
		/// SetupWidgetView to choose the tabs.
		/// </summary>
		private WidgetWrapper _widget;
		/// <summary>
		/// Index of the last tab in _tabbedView. SetupWidgetView sets it to 0 (settings only) or 1
		/// (data, settings), and SizeChanged adds one when it appends the visualization tab and
		/// subtracts one when it removes it. Example: data and settings give 1, a narrow layout
		/// appends the visualization tab and gives 2, and a wide layout removes index 2 and gives 1
		/// again.
		/// </summary>
		private int _lastTabIndex;

		public RPEditorHeaderView _headerView;
		private RPEditorDataAreaView _dataArea;
		private RPEditorVisualizationAreaView _vizArea;
		private RPEditorSettingsAreaView _settingsArea;

		/// <summary>
		/// Run by SchemaChanged before the hard reload, and only when it is not null.
		/// </summary>
		private ExecutionBlock _refreshSchemaBlock;
		/// <summary>
		/// Invoked by ApplyDataSpecs with the widget proxy after every spec swap, which includes
		/// undo and redo.
		/// </summary>
		private ObjectBlock _changeDatasourceBlock;
		/// <summary>
		/// Created on first use by GetXmlaSchema.
		/// </summary>
		private RPEditorXmlaSchema _xmlaSchema;

		/// <summary>
		/// Lives inside _leftArea. In split mode it holds the data and settings tabs, and in narrow
		/// mode it also holds the visualization tab.
		/// </summary>
		private CPTabbedView _tabbedView;
		private CPView _leftArea;
		/// <summary>
		/// Holds the header and visualization area only while split. It is hidden otherwise.
		/// </summary>
		private CPView _rightArea;
		private bool _isSplitScreen;

		private RPErrorStripe _errorStripe;
		private string _appRegId;
		/// <summary>
		/// Filled asynchronously by UpdateProviderMetadata. It stays null, or keeps its previous
		/// value, when the fetch fails or no data source is found.
		/// </summary>
		private ProviderMetadata _providerMetadata;
		private CPTimer _slowRequestsDetectionTimer;
		/// <summary>
		/// May be null. The feature queries below then fall back to true, or to null.
		/// </summary>
		private WidgetViewFeaturesDelegate _featuresDelegate;

		/// <summary>
		/// Wires every child view's callbacks back into this editor. The header's actions go to the
		/// visualization area, and the data and settings areas both send data source selections to
		/// ChangeDataSource. Tabs are not added here, because SetupWidgetView adds them once a
		/// widget is set.
		/// </summary>
		public RPWidgetEditorView(IDataClientFactory dataClientFactory, string contextId, WidgetViewFeaturesDelegate featuresDelegate, CPList path, CancellableObjectBlock closing, ExecutionBoolBlock closed, ExecutionBlock refreshSchemaBlock, ObjectBlock changeDatasourceBlock) : base(dataClientFactory, contextId, null, featuresDelegate, false)
		{
			// Starting as split matters for the first layout. A narrow first width flips the state
			// and appends the visualization tab, while a wide first width leaves the tabs alone,
			// since no visualization tab exists yet to remove.
			this._isSplitScreen = true;
			this._refreshSchemaBlock = refreshSchemaBlock;
			this._changeDatasourceBlock = changeDatasourceBlock;
			this._featuresDelegate = featuresDelegate;

			this._vizArea = new RPEditorVisualizationAreaView(dataClientFactory, base.ContextId, this, featuresDelegate);
			this._headerView = new RPEditorHeaderView(dataClientFactory, base.ContextId, this, this._featuresDelegate, closing, closed,
			                                          new DoubleBoolBlock( (a, b) => {
			                                                              	this.ToggleViewData();
			                                                                   }),
			                                          new DoubleStringBlock((newTitle, newDescription) =>{
			                                                               UpdateTitleAndDescription(newTitle, newDescription);
			                                                               }),
			                                          new ExecutionBlock( () => {
			                                                                  DashboardTitleClicked();
			                                                                   }),
			                                          new IntBlock( (index) => {
				                                                         BreadcrumbClicked(index);
			                                                                   }),
			                                          new ObjectBlock( (o) => {
				                                                         ShowAdvancedAnalyticsPopup((CPViewBase) o);
			                                                                   })
			                                         );
			this._dataArea = new RPEditorDataAreaView(dataClientFactory, base.ContextId, this, featuresDelegate,
			                                          new ObjectBlock((dsitem) =>{
			                                                         	this.ChangeDataSource((SelectedDataSourceItemInfo) dsitem);
			                                                                   }),
			                                          new ExecutionBlock(() =>{
			                                                               VizTypeChanged();
			                                                                   })
			                                         );
			this._settingsArea = new RPEditorSettingsAreaView(dataClientFactory, base.ContextId, path, this, featuresDelegate,
			                                                  new ObjectBlock((dsitem) =>{
			                                                         			ChangeDataSource((SelectedDataSourceItemInfo) dsitem);
			                                                                    }));

			this._leftArea = new CPView(base.ContextId);
			this._leftArea.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
			this._rightArea = new CPView(base.ContextId);
			this._rightArea.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
			this._tabbedView = new CPTabbedView (base.ContextId);
			this._tabbedView.SetHeaderColor(this.CurrentTheme.ItemBackgroundColor.Native);
			this._tabbedView.HeaderHeight = (double)this.CurrentTheme.LargeHitSize;
			this._tabbedView.SetSeparatorSize(0d);
			this._tabbedView.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);

			// Onboarding is wired only when not embedded. Navigating to the settings tab turns off
			// the settings bubble, so ShowOnBoardingHints stops offering it.
			if (!SdkUtility.IsEmbedded())
			{
				this._tabbedView.AddTabNavigatedHandler (new IntBlock ((tabIndex) => {
					if(this._tabbedView.GetViewAtIndex(tabIndex) == this._settingsArea)
					{
						RVOnboardingUtility.Utility(base.ContextId).TurnOffBubble(RVOnboardingBubbleType.EditorSettings);
					}
				}));
			}

			this._leftArea.SetCornerRadius ((double)this.CurrentTheme.ItemCornerRadius);
			this._rightArea.SetCornerRadius ((double)this.CurrentTheme.ItemCornerRadius);

			this._leftArea.ClipToBounds = true;
			this._rightArea.ClipToBounds = true;

			this.SetBackgroundColor (this.CurrentTheme.AppBackgroundColor.Native);
			// Registers this view as its own widget editor delegate, matching the `this` passed to
			// each child area above.
			this.SetWidgetEditorDelegate (this);

			// _leftArea is added before _rightArea. SizeChanged later calls BringToFront so the
			// left area stays on top.
			this.AddSubview (this._leftArea);
			this.AddSubview (this._rightArea);


			this._leftArea.AddSubview (_tabbedView);

			// Only registered when not embedded. Unload unregisters by the returned id when it is
			// not null.
			if(!SdkUtility.IsEmbedded())
				_appRegId = CPWindowClosingManager.RegisterCloseAppListener(this.ContextId, this);

			UIUtility.SetAccessibilityName (this, "WidgetEditorView");
		}

		private void ToggleViewData()
		{
			this._vizArea.ToggleViewData ();
		}

		private void ShowAdvancedAnalyticsPopup(CPViewBase relativeView)
		{
			this._vizArea.ShowAdvancedAnalyticsPopup (relativeView);
		}

		private void UpdateTitleAndDescription(string newTitle, string newDescription)
		{
			this._vizArea.UpdateTitleAndDescription (newTitle, newDescription);
		}

		private void DashboardTitleClicked()
		{
			this._vizArea.DashboardTitleClicked ();
		}

		private void BreadcrumbClicked(int index)
		{
			this._vizArea.BreadcrumbClicked (index);
		}

		/// <summary>
		/// After a visualization type change, the header's statistical button follows the
		/// visualization area's flag, its view-data toggle is reset and it is laid out again.
		/// </summary>
		private void VizTypeChanged()
		{
			this._headerView.UpdateStatisticalButton (this._vizArea.IsStatisticalButtonEnabled);
			this._headerView.ResetViewData ();
			this._headerView.TriggerSizeChanged ();
		}

		/// <summary>
		/// Takes one of two paths. With UpdateWidget set, the current widget's DataSpec gets the
		/// new expiration and item and then a schema update. Otherwise the data client creates a
		/// new widget, which inherits the old widget's title and size and then goes through
		/// metadata resolution. The creation error callback does nothing.
		/// </summary>
		private void ChangeDataSource(SelectedDataSourceItemInfo selectedDataSourceItemInfo)
		{
			var widget = this._editorDelegate.GetWidgetProxy ();

			// Adds the selection's data sources to the dashboard with a uniqueness check.
			// UpdateProviderMetadata and SchemaUpdated later look up the widget's DataSourceId in
			// that same DataSources list.
			DashboardHelper.AddDataSourcesInSelectionWithUniquenessCheck(widget._dashboard, selectedDataSourceItemInfo);

			if(selectedDataSourceItemInfo.UpdateWidget)
			{
				var dataSpec = widget.Widget.DataSpec;
				dataSpec.Expiration = selectedDataSourceItemInfo.Expiration;
				dataSpec.DataSourceItem = selectedDataSourceItemInfo.DataSourceItem;
				this.ApplyNewSchema (dataSpec, widget.Widget.VisualizationDataSpec, selectedDataSourceItemInfo);
			}
			else
			{
				this.dataClientFactory.DataClient (widget).
				CreateWidget (widget._dashboard, 
				             selectedDataSourceItemInfo.DataSourceItem, selectedDataSourceItemInfo.DataSpec, 
				             selectedDataSourceItemInfo.Expiration, 
				             (w) => {
								 // Title and span are copied from the old widget before metadata
								 // is applied, so a metadata widget applied afterwards works on
								 // the new widget that already carries them.
								 this.ApplyPreviousWidgetSettings(widget.Widget, (Widget) w);
				             	 this.CompleteWidgetCreationWithMetadata((Widget) w, widget.Widget.MetadataId);
				             },
				             (e) => { });
			}
		}


		/// <summary>
		/// Returns without change when either widget is null. Only the title, title visibility, row
		/// span and column span carry over, and everything else comes from the new widget.
		/// </summary>
		private void ApplyPreviousWidgetSettings(Widget prevWidget, Widget newWidget)
		{
			if(prevWidget == null || newWidget == null){
				return;
			}

			newWidget.Title = prevWidget.Title;
			newWidget.IsTitleVisible = prevWidget.IsTitleVisible;
			newWidget.RowSpan = prevWidget.RowSpan;
			newWidget.ColumnSpan = prevWidget.ColumnSpan;
		}

		/// <summary>
		/// With a metadata id, the catalog metadata is resolved asynchronously and the overload
		/// below finishes the job. Without one, the widget is installed at once with no metadata.
		/// </summary>
		private void CompleteWidgetCreationWithMetadata(Widget w, string metadataId)
		{
			if(metadataId != null)
			{
				RVUtility.Utility(base.ContextId).ResolveCatalogItemMetadataAndRun(metadataId, (o) => {
					this.CompleteWidgetCreationWithMetadata((ICatalogItemMetadata) o, w, metadataId);
				});
			}
			else
				this.WidgetCreated ((Widget) w, null);
		}

		/// <summary>
		/// Metadata is applied only when it carries a widget with a DataSpec. Otherwise w passes
		/// through unchanged, but itemMetadata, possibly null, is still stored on the proxy.
		/// </summary>
		private void CompleteWidgetCreationWithMetadata(ICatalogItemMetadata itemMetadata, Widget w, string metadataId)
		{
			if(itemMetadata != null && itemMetadata.Widget != null && itemMetadata.Widget.DataSpec != null){
				w = RVCatalogMetadataUtils.ApplyMetadataWidget(w, itemMetadata.Widget, metadataId, false);
			}
			this.WidgetCreated ((Widget) w, itemMetadata);
		}

		/// <summary>
		/// New fields are merged only into tabular specs, and labels and formatting are refreshed
		/// only when a visualization spec exists. UpdateDataAndSchema runs in every case, using the
		/// selection's RefreshData flag.
		/// </summary>
		private void ApplyNewSchema(DataSpec dataSpec, VisualizationDataSpec vizSpec, SelectedDataSourceItemInfo dsiInfo)
		{
			if(dataSpec is TabularDataSpec && dsiInfo.NewFields != null)
			{
				DashboardModelUtils.ApplyNewTabularFields((TabularDataSpec) dataSpec, dsiInfo.NewFields);
				if(vizSpec != null)
				{
					DashboardModelUtils.UpdateFieldLabelsAndFormatting((TabularDataSpec) dataSpec, vizSpec);
				}
			}

			this.UpdateDataAndSchema (dsiInfo.RefreshData);
		}

		private void WidgetCreated(Widget w, ICatalogItemMetadata itemMetadata)
		{
			// The proxy gets the new widget first, because CompleteDataSourceChange reads and
			// resets the proxy's current widget.
			this._editorDelegate.GetWidgetProxy ().SetWidget (w);
			this.CompleteDataSourceChange (itemMetadata);
		}

		/// <summary>
		/// Resets the visualization to a default type for the new data and records an undo/redo
		/// pair. Both sides of the pair go through ApplyDataSpecs, so undo and redo fire
		/// _changeDatasourceBlock just as the first apply does.
		/// </summary>
		private void CompleteDataSourceChange(ICatalogItemMetadata itemMetadata)
		{
			var widget = this._editorDelegate.GetWidgetProxy ();

			// The undo snapshots are cloned before VisualizationDataSpec is cleared and the
			// settings are reset below.
			var prevDataSpec = (DataSpec) widget.Widget.DataSpec.Clone();
			var prevVizDataSpec = widget.Widget.VisualizationDataSpec == null ? null : (VisualizationDataSpec) widget.Widget.VisualizationDataSpec.Clone();

			widget.Widget.VisualizationDataSpec = null;

			var w = widget.Widget;
			var newDataSpec = w.DataSpec;
			widget.Data = null;
			// Resource data specs get the Image visualization, and all others get the features
			// delegate's default type. The settings are created for that type.
			widget.InitialWidgetType = w.DataSpec is ResourceDataSpec ? VisualizationType.Image : this._featuresDelegate.DefaultVisualization;
			widget.WidgetType = widget.InitialWidgetType;
			widget.InitialVisualizationSettings = VisualizationHelper.CreateSettings(widget.WidgetType);
			widget.ItemMetadata = itemMetadata;
			w.VisualizationSettings = widget.InitialVisualizationSettings;

			// Built after the reset, so the new visualization data spec reflects the default type
			// chosen above.
			var newVizDataSpec = DataSpevelviDex.CreateVisualizationDataSpec (base.ContextId, widget.Widget);
			this._editorDelegate.AddUndoRedoChange (() => {
				this.ApplyDataSpecs (prevDataSpec, prevVizDataSpec);
			}, () => {
				this.ApplyDataSpecs (newDataSpec, newVizDataSpec);
			});
			this.ApplyDataSpecs (newDataSpec, newVizDataSpec);
		}

		/// <summary>
		/// Assigns both specs to whatever widget the proxy currently holds, then notifies the host
		/// through _changeDatasourceBlock.
		/// </summary>
		private void ApplyDataSpecs(DataSpec dataSpec, VisualizationDataSpec vizDataSpec)
		{
			var widget = this._editorDelegate.GetWidgetProxy ();
			widget.Widget.DataSpec = dataSpec;
			widget.Widget.VisualizationDataSpec = vizDataSpec;
			this._changeDatasourceBlock.Invoke (widget);
		}

		/// <summary>
		/// Resource widgets get only a settings tab (last index 0), hide the change-visualization
		/// button and load the resource. Other widgets get data and settings tabs (last index 1)
		/// and load data only when a resource is present. The visualization tab is added later by
		/// SizeChanged in narrow layouts.
		/// </summary>
		private void SetupWidgetView()
		{
			if(this._widget != null && this._widget.Widget.DataSpec is ResourceDataSpec)
			{
				this._tabbedView.AddItem (this._settingsArea, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Settings));
				this._lastTabIndex = 0;
				this._dataArea.HideChangeVizButton();
				this.RefreshResource();
			}
			else
			{
				this._tabbedView.AddItem (this._dataArea, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Data));
				this._tabbedView.AddItem (this._settingsArea, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Settings));
				this._lastTabIndex = 1;

				if(this._widget.Resource != null) {
					this.UpdateWidgetData ();
				}
			}
		}

		public virtual void ReloadWidgetData()
		{
			this.UpdateWidgetData ();
		}

		public void RetrievingData()
		{
			this._vizArea.WidgetRetrievingData ();
		}

		/// <summary>
		/// Children receive the widget before WidgetProxy is assigned. UpdateProviderMetadata reads
		/// WidgetProxy, so it has to come after the assignment, and the header is sized after the
		/// tabs exist.
		/// </summary>
		public override void SetWidget(WidgetWrapper widget)
		{
			this._widget = widget;
			this._headerView.SetWidget(widget);
			this._vizArea.SetWidget(widget);
			this._dataArea.SetWidget(widget);
			this._settingsArea.SetWidget(widget);
			this.WidgetProxy = widget;
			this.UpdateProviderMetadata ();

			this.SetupWidgetView ();
			this._headerView.UpdateStatisticalButton (this._vizArea.IsStatisticalButtonEnabled);
			this._headerView.TriggerSizeChanged ();
		}

		public void AddUndoRedoChange(ExecutionBlock undoAction, ExecutionBlock redoAction)
		{
			this._headerView.AddUndoRedoChange (undoAction, redoAction);
		}

		public void NotifyWidgetUpdated(bool hardReload)
		{
			this.WidgetUpdated (hardReload);
		}

		public void NotifyThemeUpdated()
		{
			this.ThemeUpdated ();
		}

		/// <summary>
		/// Each data request arms the slow-request timer. Completion and failure disarm it through
		/// NotifyDataRequestCompleted.
		/// </summary>
		public void NotifyDataRequestStarted()
		{
			this.StartSlowRequestsDetector ();
		}

		public void NotifyDataRequestCompleted()
		{
			this.StopSlowRequestsDetector ();
			this._vizArea.DataRequestCompleted ();
		}

		public ProviderMetadata GetProviderMetadata()
		{
			return this._providerMetadata;
		}

		public void NotifyDataRequestFailed()
		{
			this.NotifyDataRequestCompleted ();
		}

		public void ResourceReceived()
		{
			if (this._vizArea != null) {
				this._vizArea.WidgetResourceReceived ();
			}
			this.WidgetUpdated (false);
		}

		/// <summary>
		/// Stops the timer, cancels the request and undoes the header's last change, then forces a
		/// hard reload so the views show the restored state.
		/// </summary>
		public void CancelReloadData()
		{
			this.NotifyDataRequestCompleted ();
			this.CancelDataRequest ();
			this._headerView.Undo ();
			this.NotifyWidgetUpdated (true);
		}

		public WidgetWrapper GetWidgetProxy()
		{
			return this._widget;
		}

		/// <summary>
		/// Fans the update out to the base and to all four children, then refetches provider
		/// metadata in case the data source changed.
		/// </summary>
		public override void WidgetUpdated(bool hardReload)
		{
			base.WidgetUpdated (hardReload);
			this._headerView.WidgetUpdated (hardReload);
			this._vizArea.WidgetUpdated (hardReload);
			this._dataArea.WidgetUpdated (hardReload);
			this._settingsArea.WidgetUpdated (hardReload);
			this.UpdateProviderMetadata ();
		}

		public override void ThemeUpdated()
		{
			base.ThemeUpdated ();
			this._headerView.ThemeUpdated ();
			this._vizArea.ThemeUpdated ();
			this._dataArea.ThemeUpdated ();
			this._settingsArea.ThemeUpdated ();
		}

		public void WidgetDrilledUp()
		{
			this._headerView.WidgetDrilledUp ();
			this._dataArea.WidgetDrilledUp ();
		}

		public void WidgetDrilledDown()
		{
			this._headerView.WidgetDrilledDown ();
		}

		public void SettingsUpdatedByVisualization(VisualizationSettings settings)
		{
			this._settingsArea.SettingsUpdatedByVisualization (settings);
		}

		public void SaveVisualizationBackup(Widget widget)
		{
			if(this._featuresDelegate != null)
				this._featuresDelegate.SaveVisualizationBackup (widget);
		}

		/// <summary>
		/// Finds the widget's data source by id in the dashboard. If it is found, metadata is
		/// fetched asynchronously, and both success and error push _providerMetadata to the data
		/// area. On error that value is left as it was. If it is not found, the current value is
		/// pushed synchronously.
		/// </summary>
		private void UpdateProviderMetadata()
		{
			var block = new ExecutionBlock(() => {
				this._dataArea.SetProviderMetadata(this._providerMetadata);
			});
			var dataSource = DashboardDocumentUtils.GetDataSource (this.WidgetProxy._dashboard.DataSources, this.WidgetProxy.Widget.DataSpec.DataSourceItem.DataSourceId);

			if(dataSource != null)
			{
				MetadataProviderNativeClientFactory.MetadataProviderNativeClient(this.ContextId, dataSource).
				GetProviderMetadata((m) => {
					this._providerMetadata = (ProviderMetadata)m;
					block();
				},
				    (e) => {
						block();
					});
			}
			else
				block();
		}

		private bool IsXmla()
		{
			return this.WidgetProxy != null && this.WidgetProxy.Widget.DataSpec.IsXmla;
		}

		/// <summary>
		/// For XMLA widgets, the XMLA schema is loaded with the schema and its data source before
		/// the data and settings areas receive the schema.
		/// </summary>
		public override void SchemaUpdated(CPList schema)
		{
			base.SchemaUpdated (schema);
			if(this.IsXmla ())
			{
				var dataSource = DashboardDocumentUtils.GetDataSource (this.WidgetProxy._dashboard.DataSources, this.WidgetProxy.Widget.DataSpec.DataSourceItem.DataSourceId);
				this.GetXmlaSchema ().SchemaLoaded (schema, dataSource);
			}
			this._dataArea.SchemaUpdated (schema);
			this._settingsArea.SchemaUpdated (schema);
		}

		public override void SchemaChanged()
		{
			if (this._refreshSchemaBlock != null)
				this._refreshSchemaBlock ();
			this.WidgetUpdated (true);
		}

		public RPEditorXmlaSchema GetXmlaSchema()
		{
			if(this._xmlaSchema == null)
				this._xmlaSchema = new RPEditorXmlaSchema (base.ContextId);
			return this._xmlaSchema;
		}
		/// <summary>
		/// Splits when w &gt;= Densify(640). The left width is min(w/2, Densify(600) for XMLA or
		/// Densify(420) otherwise), plus SmallHitSize for XMLA, and the right area takes the rest
		/// minus a Densify(5) pad. Example with Densify returning its input, non-XMLA, w=1000:
		/// left=min(500,420)=420, right=1000-420-5=575.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			var minWidthForTwoScreens = IsXmla() ? NativeUIUtility.Utility().Densify(600) : NativeUIUtility.Utility().Densify(420);
			var minWidthForSplit = NativeUIUtility.Utility().Densify(640);

			var shouldSplit = w >= minWidthForSplit;
			// Views are reparented only when the split state flips. Every call still runs the
			// layout below.
			if(shouldSplit != this._isSplitScreen)
			{
				this._isSplitScreen = shouldSplit;
				if(this._isSplitScreen)
				{
					// Going to split: the header leaves this view, the visualization tab (always
					// last) is removed and both views move into _rightArea. The header stays above
					// the visualization, and the left area stays on top.
					if(this._headerView.GetParent() == this)
					{
						this.RemoveSubview(this._headerView);
					}
					this._tabbedView.RemoveItemAtIndex (this._lastTabIndex);
					this._lastTabIndex--;
					this._rightArea.AddSubview(this._vizArea);
					this._rightArea.AddSubview(this._headerView);
					this._headerView.BringToFront();
					this._leftArea.BringToFront();
				}
				else
				{
					// Going to narrow: the visualization area and header leave _rightArea, the
					// header sits above the tabs, and the visualization area becomes the last tab.
					if(this._vizArea.GetParent() == this._rightArea)
					{
						this._rightArea.RemoveSubview(this._vizArea);
					}
					if(this._headerView.GetParent() == this._rightArea)
					{
						this._rightArea.RemoveSubview(this._headerView);
					}
					this.AddSubview(this._headerView);
					this._tabbedView.AddItem (this._vizArea, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Visualization));
					this._lastTabIndex++;
				}
			}

			this._headerView.IsSplit = this._isSplitScreen;

			var nextY = 0d;
			// An error stripe takes a MediumHitSize band at the top and pushes the start y of the
			// other views down.
			if(this._errorStripe != null){
				this.MeasureView (this._errorStripe, 0, nextY, w, this.CurrentTheme.MediumHitSize);
				nextY += this.CurrentTheme.MediumHitSize;
			}

			this._rightArea.IsHidden = !this._isSplitScreen;
			if(this._isSplitScreen)
			{
				var leftAreaW = Math.Min(w / 2d, minWidthForTwoScreens);
				// Reparents the header and visualization area when they are not in _rightArea yet.
				// This is the case on the first wide layout, because the split state started as
				// true and no flip happened.
				if(this._headerView.GetParent() != this._rightArea)
				{
					this._rightArea.AddSubview(this._headerView);
					this._headerView.BringToFront();
				}
				if(this._vizArea.GetParent() != this._rightArea){
					this._rightArea.AddSubview(this._vizArea);
					this._leftArea.BringToFront();
				}

				if(this.IsXmla())
				{
					leftAreaW += this.CurrentTheme.SmallHitSize;
				}

				var pad = NativeUIUtility.Utility().Densify(5);

				var rightAreaW = w - leftAreaW - pad;
				// The header's height depends on the right area's width, and the visualization
				// area fills the height below it.
				var rightAreaHeadH = this._headerView.CalculateHeightForWidth(rightAreaW);

				this.MeasureView (this._leftArea, 0, nextY, leftAreaW, h);
				this._leftArea.MeasureView(this._tabbedView, 0, 0, leftAreaW, h);

				this.MeasureView (this._rightArea, leftAreaW + pad, nextY, rightAreaW, h);
				this._rightArea.MeasureView(this._headerView, 0, 0, rightAreaW, rightAreaHeadH);
				this._rightArea.MeasureView(this._vizArea, 0, rightAreaHeadH, rightAreaW, h - rightAreaHeadH);
			}
			else
			{
				// Narrow layout stacks the header above the tabbed left area at full width.
				var headH = this._headerView.CalculateHeightForWidth(w);
				this.MeasureView (this._headerView, 0, nextY, w, headH);
				nextY += headH;

				this.MeasureView (this._leftArea, 0, nextY, w, h - headH);
				this._leftArea.MeasureView(this._tabbedView, 0, 0, w, h - headH);
			}
		}

		public bool ShouldApplicationAskToClose()
		{
			return this._headerView.HasChanges ();
		}

		public void ApplicationIsClosing()
		{
		}

		/// <summary>
		/// Unloads the visualization, data and settings areas, stops the timer and drops the
		/// close-app registration when one was made.
		/// </summary>
		public override void Unload ()
		{
			base.Unload ();
			this._vizArea.Unload ();
			this._dataArea.Unload ();
			this._settingsArea.Unload ();
			this.StopSlowRequestsDetector ();
			if(this._appRegId != null)
				CPWindowClosingManager.UnregisterClosingAppListener(this.ContextId, this._appRegId);
		}

		/// <summary>
		/// Replaces any existing stripe. When animated, the stripe is first placed just above the
		/// top edge (y = -MediumHitSize), and the animated relayout moves it to y = 0 through
		/// SizeChanged.
		/// </summary>
		public void AddErrorStripe(RPErrorStripe errorStripe, bool animate)
		{
			if(this._errorStripe != null)
			{
				this.RemoveSubview(this._errorStripe);
				this._errorStripe = null;
			}

			this._errorStripe = errorStripe;
			this.AddSubview(this._errorStripe);

			if(animate){
				this.MeasureView (this._errorStripe, 0, -this.CurrentTheme.MediumHitSize, this.CurrentWidth, this.CurrentTheme.MediumHitSize);
				this.Animate(this.CurrentTheme.AnimationDuration, () => {
					this.TriggerSizeChanged();
				}, null);
			}
		}

		/// <summary>
		/// Gathers bubbles in this order: visualization picker, fields, settings, save. Only
		/// bubbles not yet turned off are included, the save bubble only when the header returns
		/// one, and nothing is shown when the list is empty.
		/// </summary>
		public void ShowOnBoardingHints()
		{
			if(!RVOnboardingUtility.Utility(base.ContextId).IsEnabled())
			{
				return;
			}

			var arr = new CPList();

			if(!RVOnboardingUtility.Utility(base.ContextId).IsBubbleTurnedOff(RVOnboardingBubbleType.EditorSelectVisualization))
			{
				arr.Add(this._dataArea.GetChangeVisualizationHintBubble());
			}

			if(!RVOnboardingUtility.Utility(base.ContextId).IsBubbleTurnedOff(RVOnboardingBubbleType.EditorFields))
			{
				arr.Add(this.GetDragDropHintBubble());
			}

			if(!RVOnboardingUtility.Utility(base.ContextId).IsBubbleTurnedOff(RVOnboardingBubbleType.EditorSettings))
			{
				arr.Add(this.GetSettingsHintBubble());
			}

			var saveBubble = this._headerView.GetSaveHintBubble();
			if(saveBubble != null)
			{
				arr.Add(saveBubble);
			}

			if(arr.Count > 0)
			{
				RVOnboardingUtility.Utility(base.ContextId).ShowBubbles(arr);
			}
		}

		/// <summary>
		/// Recolors the settings tab header before anchoring the bubble to it. The bubble's action
		/// clicks that header.
		/// </summary>
		public RVOnboardingBubbleInfo GetSettingsHintBubble()
		{
			var tabHeader = this._tabbedView.GetTabHeaderViewForContentView(this._settingsArea);
			tabHeader.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
			return RVOnboardingUtility.Utility(base.ContextId).GetBubbleInfo(RVOnboardingBubbleType.EditorSettings, tabHeader, NativeUIUtility.Utility().Densify(210), () => {
				tabHeader.TriggerClick();
			});
		}

		public RVOnboardingBubbleInfo GetDragDropHintBubble()
		{
			return RVOnboardingUtility.Utility(base.ContextId).GetBubbleInfo(RVOnboardingBubbleType.EditorFields, this._dataArea, 0, null);
		}

		/// <summary>
		/// When the features delegate is null, the permission queries return true and the
		/// configuration queries return null.
		/// </summary>
		public bool ShowStatisticalFunctions()
		{
			if(this._featuresDelegate == null)
				return true;

			return this._featuresDelegate.ShowStatisticalFunctions ();
		}

		public bool CanAddCalculatedFields()
		{
			if(this._featuresDelegate == null)
				return true;
			
			return this._featuresDelegate.CanAddCalculatedFields ();
		}

		public bool CanAddPostCalculatedFields()
		{
			if(this._featuresDelegate == null)
				return true;

			return this._featuresDelegate.CanAddPostCalculatedFields ();
		}

		public bool IsVisualizationTypeEnabled(string uniqueIdentifier) 
		{ 
		  if(this._featuresDelegate == null)
				return true;

		  return this._featuresDelegate.IsVisualizationTypeEnabled (uniqueIdentifier);
		}

		public CPList GetCustomVisualizationTypes()
		{
		  if(this._featuresDelegate == null)
				return null;

		  return this._featuresDelegate.GetCustomVisualizationTypes ();
		}

		public CPDictionary GetChartTypeConfigurations()
		{
		  if(this._featuresDelegate == null)
				return null;

		  return this._featuresDelegate.GetChartTypeConfigurations ();
		}

		public RPChartTypeConfiguration GetChartTypeConfigurations(VisualizationType vizType, string title)
		{
		  if(this._featuresDelegate == null)
				return null;

		  return this._featuresDelegate.GetChartTypeConfigurations (vizType, title);
		}

		/// <summary>
		/// Chooses the message from the current state. If aggregation is off, the user is asked to
		/// enable it. If it is on, the text depends on whether the dialog came from calculated
		/// fields or from a disabled feature. Literal "\n" sequences in the localized text become
		/// real line breaks.
		/// </summary>
		public void ShowServerSideAggregationDialog(CPViewBase relativeView, bool fromCalculatedFields, ExecutionBlock callback)
		{
			var metadataItem = new Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata();
			metadataItem.DataSourceItem = this.WidgetProxy.Widget.DataSpec.DataSourceItem;
			var contentView = new RPDatasourceServerAggregationCell(this.ContextId, "aggCell", metadataItem);

			bool isServerAggregationEnabled = WidgetProxy.IsServerAggregationItem();
			string message, title;

			if(!isServerAggregationEnabled)
			{
				message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationEnableMessage);
				title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationEnableTitle);
			}
			else 
			{
				if(fromCalculatedFields)
				{
					message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationCalculatedMessage);
					title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationCalculatedTitle);
				}
				else
				{
					message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationFeatureDisabledMessage);
					title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationFeatureDisabledTitle);
				}
			}

			message = NativeStringUtility.Replace(message, "\\n", "\n");
			CPPopupManager.AskWithView(relativeView, contentView, title, message, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueLabel), null, this.CurrentTheme.AccentColor.Native, null,
			                          (o) => {
				// A null choice in the cell means no selection, so nothing happens. Only a value
				// that differs from the current state applies the change and runs the callback.
				if(NativeNullableUtility.IsNullBool(metadataItem.ServerSideAggregation))
					return ;
		
				bool newOptionValue = NativeNullableUtility.UnwrapBool(metadataItem.ServerSideAggregation);
				if(newOptionValue != isServerAggregationEnabled)
				{
					this.SetServerSideAggregation(newOptionValue);
					if(callback != null)
					{
						callback();
					}
				}
			}, null, (o) => {});
		}

		/// <summary>
		/// Reuses the current item and expiration with UpdateWidget set, so ChangeDataSource takes
		/// the in-place path with the aggregation property toggled.
		/// </summary>
		private void SetServerSideAggregation(bool enabled)
		{
			var selectedDataSourceItemInfo = new SelectedDataSourceItemInfo();
			selectedDataSourceItemInfo.DataSourceItem = this.WidgetProxy.Widget.DataSpec.DataSourceItem;
			selectedDataSourceItemInfo.Expiration = this.WidgetProxy.Widget.DataSpec.Expiration;
			selectedDataSourceItemInfo.UpdateWidget = true;

			selectedDataSourceItemInfo.DataSourceItem.Properties.SetBoolValue(ProviderKeys.ServerAggregationMode, enabled);
			selectedDataSourceItemInfo.DataSource = this.WidgetProxy.MainDataSource;

			this.ChangeDataSource(selectedDataSourceItemInfo);
		}

		/// <summary>
		/// The timer is created once and reused. Each start fires SlowRequestDetected once after
		/// 20.0 unless a completion stops it first.
		/// </summary>
		private void StartSlowRequestsDetector()
		{
			if(this._slowRequestsDetectionTimer == null)
				this._slowRequestsDetectionTimer = new CPTimer(this.ContextId);

			this._slowRequestsDetectionTimer.StartAndFireOnce (20.0, () => {
				this.SlowRequestDetected();
				this._slowRequestsDetectionTimer.Stop();
			});
		}

		private void StopSlowRequestsDetector()
		{
			if(this._slowRequestsDetectionTimer != null){
				this._slowRequestsDetectionTimer.Stop();
			}
		}

		protected void SlowRequestDetected()
		{
			this._vizArea.SlowRequestDetected ();
		}
	}
}
