/*
 * Builds a two-pane editor for choosing what part of a JSON document becomes a table. The left
 * pane is a lazily expanded tree and the right pane is a grid preview. The tree is requested from
 * the JSON provider on construction, and child nodes are requested as the tree asks for them.
 * Replies are marshalled to the main thread. Every change to the JSONEditorModel goes through
 * ModelChanged. That method pushes the model to both panes, writes the flattener configuration
 * into the item's "config" parameter, and records an undo step. A 0.5 second throttle timer and
 * the _isUpdatingModel/_isRequestQueued flags keep at most one preview load running. The last
 * change is replayed once that load finishes. Narrow widths swap the side-by-side layout for a
 * tabbed one.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using Infragistics.ReportPlus.ControlService.Interfaces;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows.Automation;
using Infragistics.ReportPlus.DataLayer.Providers.JSON.CfgEditor;
using Infragistics.ReportPlus.ControlService.DataConverters;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
  public class JsonAdvancedSelectorView : CPViewBase, JsonModelUpdateDelegate, JsonModelListenerDelegate
  {
    /// <summary>
    /// Row cap for the preview: it fills the "%@" in the preview header text and is passed as the
    /// row limit in LoadPreviewData.
    /// </summary>
    public static int MAX_NUMBER_OF_ROWS = 100;

    private JsonAdvancedSelectorTreeView _treeView;
    private JsonAdvancedSelectorPreviewView _previewView;

    private BaseDataSource _ds;
    private BaseDataSourceItem _dsItem;

    private IUndoRedo _undoRedo;
    private DoubleBoolBlock _canUndoRedoBlock;
    private ObjectBlock _jsonCompleted;

    private CPViewBase _treeHeaderContainer;
    private CPViewBase _treeHeaderSep;
    private CPViewBase _previewHeaderContainer;
    private CPViewBase _previewHeaderSep;

    private CPGridViewItemCell _treeHeader;
    private CPGridViewItemCell _previewHeader;
    private CPTabbedView _tabbedView;
    private bool _isTabbedView = false;

    private JSONEditorModel _model = null;

    /// <summary>
    /// Debounce timer for preview loads; each restart in QueuePreviewDataRequest discards the
    /// pending fire.
    /// </summary>
    private CPTimer _throttleTimer;
    /// <summary>
    /// True while a preview load is in flight; cleared when the load finishes, fails or the columns
    /// become empty.
    /// </summary>
    private bool _isUpdatingModel = false;
    /// <summary>
    /// Set when a change arrives while a load is in flight, so JsonPreviewDataLoaded starts another
    /// load instead of showing the stale result.
    /// </summary>
    private bool _isRequestQueued = false;
    /// <summary>
    /// False only until the first preview request, which is sent with firstLoad true.
    /// </summary>
    private bool _hasLoadedPreviewData = false;
    private bool _isEdit = false;

    /// <summary>
    /// Handle of the running preview load, kept so it can be cancelled before a new one starts or
    /// when no columns remain.
    /// </summary>
    private TaskHandle _currentLoadPreviewDataTask;

    public JsonAdvancedSelectorView(string contextId, BaseDataSource ds, BaseDataSourceItem dsItem, DoubleBoolBlock canUndoRedoBlock, ObjectBlock jsonCompleted, bool isEdit) : base(contextId)
    {
      _ds = ds;
      _dsItem = dsItem;
      _isEdit = isEdit;

      _canUndoRedoBlock = canUndoRedoBlock;
      _jsonCompleted = jsonCompleted;

      _undoRedo = UndoRedo.Create();

      _throttleTimer = new CPTimer(ContextId);

      _treeHeaderContainer = new CPViewBase(ContextId);
      _treeHeader = new CPGridViewItemCell(ContextId, CPTheme.ButtonGuideStyleLarge, "treeHeader");
      _treeHeader.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.JSONTree));
      _treeHeader.Font = this.CurrentTheme.MediumFont;
      _treeHeader.SubTextLabel.SetText(dsItem.Title);
      // Disabled so the header acts as a static label; IgnoreDisabledOpacity keeps it drawn at
      // full strength.
      _treeHeader.Disable();
      _treeHeader.IgnoreDisabledOpacity = true;
      _treeHeader.SetCornerRadius(0);

      _treeHeaderContainer.AddSubview(_treeHeader);

      _treeHeaderSep = new CPViewBase(ContextId);
      _treeHeaderSep.SetBackgroundColor(CurrentTheme.DividerColor.Native);
      _treeHeaderContainer.AddSubview(_treeHeaderSep);

      this.AddSubview(_treeHeaderContainer);

      _previewHeaderContainer = new CPViewBase(ContextId);
      _previewHeader = new CPGridViewItemCell(ContextId, CPTheme.ButtonGuideStyleLarge, "previewHeader");
      _previewHeader.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewTable));
      _previewHeader.Font = this.CurrentTheme.MediumFont;
      _previewHeader.Disable();
      _previewHeader.IgnoreDisabledOpacity = true;
      _previewHeader.SetCornerRadius(0);

      // With MAX_NUMBER_OF_ROWS at 100, every "%@" in the localized text becomes "100".
      var previewHeaderText = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowingFirstXRows), "%@", MAX_NUMBER_OF_ROWS.ToString());
      _previewHeader.SubTextLabel.SetText(previewHeaderText);

      _previewHeaderContainer.AddSubview(_previewHeader);

      _previewHeaderSep = new CPViewBase(ContextId);
      _previewHeaderSep.SetBackgroundColor(CurrentTheme.DividerColor.Native);
      _previewHeaderContainer.AddSubview(_previewHeaderSep);

      this.AddSubview(_previewHeaderContainer);

      // The first callback asks the provider for a node's children by path; the second routes tree
      // edits into ModelChanged.
      this._treeView = new JsonAdvancedSelectorTreeView(ContextId, _dsItem.Title, new ObjectBlock((path) =>
      {
        this.LoadChildrenForNode(ContextId, (string)path, _ds, _dsItem);
      }),
      new ObjectBlock((jModel) =>
      {
        
        this.ModelChanged((JSONEditorModel)jModel);
      }));

      this.AddSubview(this._treeView);

      // Preview edits also go through ModelChanged; the execution block fires the completion
      // callback with the current item.
      this._previewView = new JsonAdvancedSelectorPreviewView(ContextId, previewHeaderText, new ObjectBlock((jModel) =>
      {
        this.ModelChanged((JSONEditorModel)jModel);
      }),
      new ExecutionBlock(() =>
      {
        CreateJsonDatasource();
      }));

      this.AddSubview(this._previewView);

      this._tabbedView = new CPTabbedView(ContextId);
      this._tabbedView.SetHeaderColor(this.CurrentTheme.ItemBackgroundColor.Native);
      this._tabbedView.HeaderHeight = this.CurrentTheme.LargeHitSize;
      // Hidden until SizeChanged finds the width too narrow for two panes.
      _tabbedView.IsHidden = true;
      this.AddSubview(_tabbedView);
      
      // Asynchronous; _model stays null until JsonRootNodeLoaded runs, so nothing may call
      // ModelChanged before then.
      LoadRootNode(ContextId, _ds, _dsItem);
    }

    private void CreateJsonDatasource()
    {
      this._jsonCompleted(this._dsItem);
    }

    public override bool SupportsSectionKeyCommands()
    {
      return true;
    }

    public override CPList GetSupportedSectionKeyCommands()
    {
      var keyCommands = base.GetSupportedSectionKeyCommands();

      keyCommands.Add(new CPKeyCommand(CPKeyCombo.Undo, (k) =>
      {
        this.Undo();
      }));

      keyCommands.Add(new CPKeyCommand(CPKeyCombo.Redo, (k) =>
      {
        this.Redo();
      }));

      return keyCommands;
    }

    public void Undo()
    {
      _undoRedo.Undo();

      UpdateUndoRedoButtons();
    }

    public void Redo()
    {
      _undoRedo.Redo();

      UpdateUndoRedoButtons();
    }

    private void UpdateUndoRedoButtons()
    {
      _canUndoRedoBlock(_undoRedo.CanUndo, _undoRedo.CanRedo);
    }
    
    /// <summary>
    /// Snapshots both models. Undo and redo assign a snapshot to _model and call ModelChanged with
    /// null, so replaying history adds no new undo entry.
    /// </summary>
    private void CreateUndoRedo(JSONEditorModel prevModel, JSONEditorModel newModel)
    {
      _undoRedo.AddUndoRedo(new ExecutionBlock(() =>
      {
        _model = prevModel;

        this.ModelChanged(null);
      }),
      new ExecutionBlock(() =>
      {
        _model = newModel;

        this.ModelChanged(null);
      }));

      UpdateUndoRedoButtons();
    }
    
    private void AddUndoRedoChange(ExecutionBlock undoAction, ExecutionBlock redoAction)
    {
      _undoRedo.AddUndoRedo(undoAction, redoAction);

      UpdateUndoRedoButtons();
    }

    public override void SizeChanged(double w, double h)
    {
      base.SizeChanged(w, h);

      // The tree gets a third of the width. For example, at w = 900 treeW is 297 and previewW is
      // 603. At w = 450 treeW is 148, below 200 when Densify(200) is 200, so the tabbed layout is
      // used.
      var treeW = (int)(w * .33);
      if(treeW < NativeUIUtility.Utility().Densify(200))
      {
        // Moves the panes into the tab view only on the transition, so repeated resizes while
        // narrow do not add tabs again.
        if(!_isTabbedView)
        {
          _isTabbedView = true;

          RemoveSubview(_treeView);
          RemoveSubview(_previewView);

          _tabbedView.AddItem(_treeView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.JSONTree));
          _tabbedView.AddItem(_previewView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ResultingTable));
          _tabbedView.IsHidden = false;

          _treeHeaderContainer.IsHidden = true;
          _previewHeaderContainer.IsHidden = true;
        }

        this.MeasureView(_tabbedView, 0, 0, w, h);
      }
      else
      {
        if(_isTabbedView)
        {
          _isTabbedView = false;
          // Index 1 is removed before index 0 so the first removal does not shift the remaining
          // index.
          _tabbedView.RemoveItemAtIndex(1);
          _tabbedView.RemoveItemAtIndex(0);
          AddSubview(_treeView);
          AddSubview(_previewView);
          _tabbedView.IsHidden = true;

          _treeHeaderContainer.IsHidden = false;
          _previewHeaderContainer.IsHidden = false;
        }

        var headerH = CurrentTheme.LargeHitSize;
        var sepH = NativeUIUtility.Utility().Densify(1);
        // Each header block is the header height plus a one-unit separator, and both panes start
        // below it.
        var topH = headerH + sepH;

        var previewW = w - treeW;
        this.MeasureView(_treeHeaderContainer, 0, 0, treeW, headerH + sepH);
        _treeHeaderContainer.MeasureView(_treeHeader, 0, 0, treeW, headerH);
        _treeHeaderContainer.MeasureView(_treeHeaderSep, 0, headerH, treeW, sepH);
        
        this.MeasureView(_previewHeaderContainer, treeW, 0, previewW, headerH + sepH);
        _previewHeaderContainer.MeasureView(_previewHeader, 0, 0, previewW, headerH);
        _previewHeaderContainer.MeasureView(_previewHeaderSep, 0, headerH, previewW, sepH);

        this.MeasureView(_treeView, 0, topH, treeW, h - topH);
        this.MeasureView(_previewView, treeW, topH, previewW, h - topH);
      }

      // Both panes are told the current mode on every resize, whichever branch ran.
      _treeView.IsTabbedView(_isTabbedView);
      _previewView.IsTabbedView(_isTabbedView);
    }

    #region updating our model

    private void ModelChanged(JSONEditorModel prevModel)
    {
      // Uses _model, which must already be set; the "columnsConfig" entry is expected to be a
      // CPList.
      var data = _model.FlattenerConfiguration();

      CPList columnsConfig = (CPList)data["columnsConfig"];
      
      // Update model in tree
      _treeView.JsonModelUpdated(_model, null);
      _previewView.JsonModelUpdated(_model, null);

      // With at least one column, the config is saved and a throttled preview load is queued. With
      // none, any pending or running load is stopped, both busy flags are cleared and the preview
      // is emptied.
      if (columnsConfig.Count > 0)
      {
        // Update datasource item with new config
        _dsItem.Parameters.SetObjectValue("config", (object)data);

        _previewView.JsonPreviewDataUpdating();

        // Trigger preview request in our throttle timer
        this.QueuePreviewDataRequest();
      }
      else
      {
        // Cancelling the latest datasource request
        _throttleTimer.Stop();
        _isRequestQueued = false;
        this.CancelPreviewDataRequest();
        _isUpdatingModel = false;

        this._previewView.JsonPreviewDataLoaded(null);
      }

      // Only edits from the panes pass a previous model; the clone stored as the redo state is
      // taken after the change is applied.
      if (prevModel != null)
      {
        this.CreateUndoRedo(prevModel, this._model.Clone());
      }
    }

    private void QueuePreviewDataRequest()
    {
      // Idle case: restarts the 0.5 s timer, so bursts of edits closer than half a second give one
      // request after the last one.
      if(!_isUpdatingModel)
      {
        _throttleTimer.Stop();
        _throttleTimer.StartAndFireOnce(0.5, new ExecutionBlock(() =>
        {
          TriggerPreviewDataRequest();
        }));
      }
      else
      {
        // A load is running; the request is remembered and replayed from JsonPreviewDataLoaded.
        _isRequestQueued = true;
      }
    }
    
    public override void Unload()
    {
      base.Unload();

      if(_throttleTimer != null)
      {
        _throttleTimer.Stop();
      }
    }

    private void TriggerPreviewDataRequest()
    {
      _isRequestQueued = false;
      // Marks a load as running before starting it, so changes during the load are queued rather
      // than timed.
      _isUpdatingModel = true;

      LoadPreviewData(_ds, _dsItem, !_hasLoadedPreviewData);
      _hasLoadedPreviewData = true;
    }

    private void JsonRootNodeLoaded(JSONTreeNode rootNode)
    {
      var tree = new JSONTree(rootNode);

      // When editing an item that already has a saved config, the model is rebuilt from it and the
      // preview is loaded at once, skipping the throttle.
      if (_isEdit && _dsItem.Parameters.ContainsKey("config"))
      {
        var config = (Dictionary<string, object>)_dsItem.Parameters.GetObjectValue("config");
        _model = JSONEditorModel.JSONEditorModelForConfiguration(config, tree);

        _previewView.JsonPreviewDataUpdating();

        this.TriggerPreviewDataRequest();
      }
      else
      {
        _model = new JSONEditorModel(tree);
      }

      this._previewView.JsonModelUpdated(_model, tree);
      this._treeView.JsonModelUpdated(_model, tree);
    }

    public void JsonPreviewDataLoaded(WidgetWrapper widgetWrapper)
    {
      _isUpdatingModel = false;
      
      if (_isRequestQueued)
      {
        // The result reflects an older model, so it is dropped and a new load starts with the
        // latest config.
        this.TriggerPreviewDataRequest();
      }
      else
      {
        this._treeView.JsonPreviewDataLoaded(widgetWrapper);
        this._previewView.JsonPreviewDataLoaded(widgetWrapper);
      }
    }

    private void ErrorReceived()
    {
      CPPopupManager.AskRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
          NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ErrorParsingJson),
          null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, CurrentTheme.ErrorColor.Native, null,
          (o) =>
          {
            CPPopupManager.Manager(ContextId).CloseTopMostPopup(true);
          },
          null);
    }
    #endregion

    /// <summary>
    /// Builds a throwaway dashboard holding the original data source, a "JSON" data source with the
    /// item's DataSourceId, and one grid widget over the item. The data client then loads at most
    /// MAX_NUMBER_OF_ROWS rows for it.
    /// </summary>
    private void LoadPreviewData(BaseDataSource ds, BaseDataSourceItem dsItem, bool firstLoad)
    {
      var max = MAX_NUMBER_OF_ROWS;
      var dashboard = RVUtility.Utility(ContextId).CreateNewDashboard();

      DashboardHelper.AddDataSource(dashboard, ds);
      var jsonDS = new DataSource();
      jsonDS.Id = dsItem.DataSourceId;
      jsonDS.Provider = "JSON";
      DashboardHelper.AddDataSource(dashboard, jsonDS);

      var widget = new Widget();
      widget.Id = "jsonPreview";
      var itemDataSpec = new TabularDataSpec();
      itemDataSpec.DataSourceItem = dsItem;
      widget.DataSpec = itemDataSpec;
      widget.VisualizationSettings = VisualizationHelper.CreateSettings(VisualizationType.Grid);

      var vizDataSpec = (GridVisualizationDataSpec)DataSpevelviDex.CreateVisualizationDataSpec(ContextId, widget);
      widget.VisualizationDataSpec = vizDataSpec;

      dashboard.AddWidget(widget);

      var widgetWrapper = new WidgetWrapper(ContextId, widget, dashboard);

      // Any earlier load still running is cancelled first, so only the newest load can report
      // back.
      this.CancelPreviewDataRequest();

      this._currentLoadPreviewDataTask = DataClientFactory.DataClient(widgetWrapper).LoadDataForWidget(widgetWrapper, firstLoad, 
      () =>
      {
        this._currentLoadPreviewDataTask = null;
        this.JsonPreviewDataLoaded(widgetWrapper);
      },
      (e) =>
      {
        // The busy flag is cleared so later changes can start a new load.
        this._currentLoadPreviewDataTask = null;
        _isUpdatingModel = false;
        _isRequestQueued = false;
        this.ErrorReceived();
      },
      NativeNullableUtility.WrapInt(max));
    }

    public void JsonChildrenLoaded(CPList children)
    {
      _treeView.JsonChildrenLoaded(children);
    }

    #region - JsonModelUpdateDelegate

    public void JsonModelUpdated(JSONEditorModel model, JSONTree tree)
    {
    }

    #endregion

    #region - JsonModelListenerDelegate

    public void JsonPreviewDataUpdating()
    {
    }

    #endregion

    public JSONEditorModel GetJsonModel()
    {
      return this._model;
    }

    private void CancelPreviewDataRequest()
    {
      if (this._currentLoadPreviewDataTask != null)
      {
        this._currentLoadPreviewDataTask.Cancel();
        this._currentLoadPreviewDataTask = null;
      }
    }

    /// <summary>
    /// A null node path in the request asks for the root; the success and error callbacks both hop
    /// to the main thread before touching the view.
    /// </summary>
    private void LoadRootNode(string contextId, BaseDataSource ds, BaseDataSourceItem dsItem)
    {
      var jsonProvider = (IJSONProvider)DataLayerContextManager.Context(contextId).GetDataProvider(Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.JsonProviderKey);
      var rootNodesRequest = new LoadJSONNodesRequest(null, ds, dsItem.ResourceItem);
      rootNodesRequest.Context.ApplicationContextId = contextId;

      jsonProvider.GetJSONRootNode(DataLayerContextManager.Context(contextId), rootNodesRequest, (data) =>
      {
        NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() =>
        {
          JsonRootNodeLoaded((JSONTreeNode)data);
        }));
      },
      (e) =>
      {
        NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() =>
        {
          ErrorReceived();
        }));
      });
    }

    /// <summary>
    /// Same request shape as the root load, with the node path supplied; results are handed to the
    /// tree view.
    /// </summary>
    private void LoadChildrenForNode(string contextId, string nodePath, BaseDataSource ds, BaseDataSourceItem dsItem)
    {
      var jsonProvider = (IJSONProvider)DataLayerContextManager.Context(ContextId).GetDataProvider(Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.JsonProviderKey);
      var rootNodesRequest = new LoadJSONNodesRequest(nodePath, ds, dsItem.ResourceItem);
      rootNodesRequest.Context.ApplicationContextId = contextId;
      
      jsonProvider.LoadJSONChildNodes(DataLayerContextManager.Context(ContextId), rootNodesRequest, (data) =>
      {
        NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() =>
        {
          JsonChildrenLoaded((CPList)data);
        }));
      },
      (e) =>
      {
        NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() =>
        {
          ErrorReceived();
        }));
      });
    }
  }
}
