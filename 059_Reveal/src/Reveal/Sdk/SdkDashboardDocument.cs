/*
 * Wraps a DashboardModel as a dashboard document, exposing its widgets, data sources and global
 * filters as CPList views next to the model's own typed lists. The data source view is filled by
 * the constructors, while the widget and global filter views are built from the model on first
 * read. The add, insert, remove and replace methods edit the model list and, when it exists, the
 * matching view at the same index, so both must keep the same items in the same order. Before
 * cloning or serializing, PrepareForSaving copies each view back into the model, replacing its
 * lists.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Reveal.Sdk
{
    /// <summary>
    /// Part of internal implementation of the Reveal SDK.
    /// </summary>
    /// <exclude/>
    class SdkDashboardDocument : IDashboardDocument
    {
        /// <summary>
        /// Backing model that holds the title, theme, tags and typed lists; the CPList fields below
        /// mirror its lists.
        /// </summary>
        private DashboardModel _dashboardModel;

        // Dashboard extensions:
        // "extensions": {
        //  "key": "value"
        // }
        private NativeTypedDictionary _extensionAttributes;

        /// <summary>
        /// Starts an empty dashboard with a localized default title; the data source view starts
        /// empty because the new model has none. The widget and filter views stay null until first
        /// read.
        /// </summary>
        public SdkDashboardDocument()
        {
            _dashboardModel = new DashboardModel();
            _dataSources = new CPList();

            _dashboardModel.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewDashboard);
        }

        /// <summary>
        /// Builds the model from the parsed JSON dictionary. It then records the __trial and
        /// __grace flags from the same JSON as extension attributes, which creates the extension
        /// dictionary. Last, it fills the data source view in model order so indexes match those
        /// from GetDataSourceIndex.
        /// </summary>
        public SdkDashboardDocument(CPJSONObject json)
        {
            // Use JSON to construct the dashboard model to ensure that all of the members are initialized propertly.
            _dashboardModel = new DashboardModel((Dictionary<string, object>)json.JSONObject);

            SetExtensionBoolAttribute("__trial", json.ResolveBoolForKey("__trial"));
            SetExtensionBoolAttribute("__grace", json.ResolveBoolForKey("__grace"));

            _dataSources = new CPList();
            List<BaseDataSource> dss = this._dashboardModel.DataSources;
            for (int i = dss.Count, x = 0; x < i; x++)
            {
                _dataSources.Add(dss[x]);
            }
        }

        /// <summary>
        /// Creates the extension dictionary on first use, so _extensionAttributes stays null until
        /// a flag is set.
        /// </summary>
        private void SetExtensionBoolAttribute(string name, bool value)
        {
            if (this._extensionAttributes == null)
                this._extensionAttributes = new NativeTypedDictionary();
            this._extensionAttributes.SetBoolValue(name, value);
        }

        /// <summary>
        /// Identifier that can be used by customer to store some context for the given dashboard.
        /// </summary>
        public string Identifier
        {
            get
            {
                // The identifier is stored in the model's Tags field, so it is serialized and
                // cloned with the model.
                return _dashboardModel.Tags;
            }
            set
            {
                _dashboardModel.Tags = value;
            }
        }

        public string ContextId
        {
            get
            {
                // Every document reports the same context id from SdkUtility, whatever its model
                // holds.
                return SdkUtility.SingleSdkContextId;
            }
        }

        public string ThemeId
        {
            get
            {
                return _dashboardModel.ThemeName;
            }
            set
            {
                _dashboardModel.ThemeName = value;
            }
        }

        public string AppInstanceId
        {
            // Held only on this object, not in the model, so ToJson and SerializeToString leave it
            // out; CloneDashboard copies it explicitly.
            get;
            set;
        }

        public bool UseAutoLayout
        {
            get
            {
                return _dashboardModel.UseAutoLayout;
            }
            set
            {
                _dashboardModel.UseAutoLayout = value;
            }
        }

        public string Title
        {
            get
            {
                return _dashboardModel.Title;
            }
            set
            {
                _dashboardModel.Title = value;
            }
        }

        public string DescriptionText
        {
            get
            {
                return _dashboardModel.Description;
            }
            set
            {
                _dashboardModel.Description = value;
            }
        }

        public string CreatedByName
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// The SDK doesn't support WidgetId.
        /// </summary>
        public bool IsDummyDashboardForWidgetDocument
        {
            get
            {
                // The SDK doesn't support widget embedding
                return false;
            }
        }

        private CPList _widgets;
        public CPList Widgets
        {
            get
            {
                // Built once from the model on first read; after that, AddWidget and the other
                // edit methods keep it in step with the model.
                if (_widgets == null)
                {
                    List<Widget> widgets = _dashboardModel.Widgets;
                    int count = widgets.Count;
                    _widgets = new CPList();
                    for (int i = 0; i < count; i++)
                    {
                        _widgets.Add(widgets[i]);
                    }
                }
                return _widgets;
            }
            set
            {
                // Replacing the view writes it straight into the model, so both hold the same
                // widgets afterwards.
                _widgets = value;
                SaveWidgets();
            }
        }

        private CPList _dataSources;
        public CPList DataSources
        {
            get
            {
                // Unlike widgets and filters, this view is filled by the constructors rather than
                // on first read; setting it to null makes SaveDataSources write an empty list to
                // the model.
                return _dataSources;
            }
            set
            {
                _dataSources = value;
                SaveDataSources();
            }
        }

        private CPList _globalFilters;
        public CPList GlobalFilters
        {
            get
            {
                if (_globalFilters == null)
                {
                    _globalFilters = new CPList();
                    List<GlobalFilter> globalFilters = _dashboardModel.GlobalFilters;
                    for (int i = globalFilters.Count, x = 0; x < i; x++)
                    {
                        _globalFilters.Add(globalFilters[x]);
                    }
                }
                return _globalFilters;
            }
            set
            {
                _globalFilters = value;
                SaveGlobalFilters();
            }
        }

        public bool IsDashboardTemplate
        {
            // Like AppInstanceId, this is held only on this object and is not written to the
            // model.
            get;
            set;
        }

        public void AddDataSource(BaseDataSource ds)
        {
            // Duplicate ids are ignored: the lookup searches the data source view, and the source
            // is appended to both lists only when no entry there has that id.
            if (GetDataSource(ds.Id) == null)
            {
                _dashboardModel.DataSources.Add(ds);
                if (_dataSources != null)
                    _dataSources.Add(ds);
            }
        }

        /// <summary>
        /// Unlike the native-only factory apis, we can use ::new to create our data sources.
        /// </summary>
        /// <param name="dataSourceId"></param>
        /// <param name="providerKey"></param>
        public void AddDataSource(string dataSourceId, string providerKey)
        {
            // Creates a bare DataSource with only its id and provider set and passes it through
            // the same duplicate check, so a second call with an existing id adds nothing.
            DataSource newDs = new DataSource();
            newDs.Id = dataSourceId;
            newDs.Provider = providerKey;
            AddDataSource(newDs);
        }

        public void AddGlobalFilter(GlobalFilter gf)
        {
            // No duplicate check here; the filter is appended to the model and, if built, to the
            // view.
            _dashboardModel.GlobalFilters.Add(gf);
            if (_globalFilters != null)
                _globalFilters.Add(gf);
        }

        public void AddWidget(Widget widget)
        {
            _dashboardModel.Widgets.Add(widget);
            if (_widgets != null)
                _widgets.Add(widget);
        }

        public IDashboardDocument CloneDashboard()
        {
            PrepareForSaving();

            // The object initializer runs after the default constructor, so the new model with the
            // localized title is replaced by a copy of this one. Only the data source view is
            // copied; the clone rebuilds its widget and filter views from the copied model on
            // first read, which is why PrepareForSaving runs first.
            return new SdkDashboardDocument()
            {
                _dashboardModel = new DashboardModel(this._dashboardModel),
                _dataSources = ArrayUtility.CopyCPList(this._dataSources),
                AppInstanceId = AppInstanceId,
                _extensionAttributes = CloneUtils.CloneDictionary(_extensionAttributes)
            };
        }

        public DashboardModel CloneToDashboardModel()
        {
            // Flushing the views first makes the copy include edits made through the CPList
            // properties.
            PrepareForSaving();

            return new DashboardModel(this._dashboardModel);
        }

        public bool ContainsWidget(Widget widget)
        {
            // Matches by widget Id, not by reference, so a different object with the same id
            // counts as contained.
            return DashboardModelUtils.GetWidgetIndexById(_dashboardModel, widget.Id) != -1;
        }

        /// <summary>
        /// A JSON entry for a dashboard and a data source id, turn into a DS object
        /// </summary>
        /// <param name="dsId"></param>
        /// <returns></returns>
        public BaseDataSource GetDataSource(string dsId)
        {
            return DashboardDocumentUtils.GetDataSource(this._dataSources, dsId);
        }

        public bool GetExtensionAttributeBool(string name)
        {
            // A missing dictionary and a missing name both read as false.
            if (_extensionAttributes == null)
                return false;
            return _extensionAttributes.GetBoolValue(name, false);
        }

        public void InsertWidget(int index, Widget widget)
        {
            // The index is applied to both lists, which points at the same place only while the
            // view and the model list hold the same items in the same order.
            _dashboardModel.Widgets.Insert(index, widget);
            if (_widgets != null)
                _widgets.Insert(index, widget);
        }

        public void InsertGlobalFilter(int index, GlobalFilter gf)
        {
            _dashboardModel.GlobalFilters.Insert(index, gf);
            if (_globalFilters != null)
                _globalFilters.Insert(index, gf);
        }

        public void RemoveDataSource(string dsId)
        {
            // The index is found in the model list and reused on the view, relying on both keeping
            // data sources in the same order; an unknown id leaves both unchanged.
            int idx = GetDataSourceIndex(dsId);
            if (idx >= 0)
            {
                _dashboardModel.DataSources.RemoveAt(idx);
                if (_dataSources != null)
                    _dataSources.RemoveAt(idx);
            }
        }

        private int GetDataSourceIndex(string dsId)
        {
            List<BaseDataSource> dataSources = _dashboardModel.DataSources;
            // Linear scan that returns the first match, so with duplicate ids only the earliest is
            // found.
            for (int i = dataSources.Count, x = 0; x < i; x++)
            {
                BaseDataSource ds = dataSources[x];
                if (ds.Id == dsId)
                    return x;
            }
            return -1;
        }

        public int RemoveGlobalFilter(String gfId)
        {
            // Returns the removed position, or -1 when no filter has that id; for example,
            // removing the second of three filters returns 1.
            int i = GetGlobalFilterIndex(gfId);
            if (i >= 0)
            {
                _dashboardModel.GlobalFilters.RemoveAt(i);
                if (_globalFilters != null)
                    _globalFilters.RemoveAt(i);
            }
            return i;
        }

        public int GetGlobalFilterIndex(String gfId)
        {
            List<GlobalFilter> globalFilters = _dashboardModel.GlobalFilters;
            for (int i = globalFilters.Count, x = 0; x < i; x++)
            {
                GlobalFilter gf = globalFilters[x];
                if (gf.Id == gfId)
                    return x;
            }
            return -1;
        }

        public void RemoveWidget(string widgetId)
        {
            // Looks up the position in the model by widget id and removes the same position from
            // the view; an unknown id changes nothing.
            int idx = DashboardModelUtils.GetWidgetIndexById(_dashboardModel, widgetId);
            if (idx >= 0)
            {
                _dashboardModel.Widgets.RemoveAt(idx);
                if (_widgets != null)
                    _widgets.RemoveAt(idx);
            }
        }

        public void RemoveWidgetAt(int index)
        {
            // An index outside the model list makes RemoveAt throw before the view is touched.
            _dashboardModel.Widgets.RemoveAt(index);
            if (_widgets != null)
                _widgets.RemoveAt(index);
        }

        public void ReplaceWidgetAt(int index, Widget widget)
        {
            // Replaces the item in place in both lists, so the count and the other positions stay
            // the same.
            _dashboardModel.Widgets[index] = widget;
            if (_widgets != null)
                _widgets[index] = widget;
        }

        public string SerializeToString()
        {
            PrepareForSaving();

            var json = _dashboardModel.ToJson();
            // The error callback is empty, so any error reported during serialization is discarded
            // here.
            return NativeDataLayerUtility.SerializeToJson(json, true, new DataLayerErrorBlock((ReportPlusError e) => { }));
        }

        public Dictionary<string, object> ToJson()
        {
            PrepareForSaving();

            // Returns the model's own dictionary after flushing the views, so edits made through
            // the CPList properties appear in it.
            return _dashboardModel.ToJson();
        }

        private void PrepareForSaving()
        {
            // Each Save step replaces one model list with a new List built from its view.
            SaveDataSources();
            SaveGlobalFilters();
            SaveWidgets();
        }

        private void SaveWidgets()
        {
            // Reading Widgets builds the view from the model if it is still null, so saving an
            // untouched document writes back the same widgets.
            var temp = Widgets;
            var output = new List<Widget>();
            if (temp != null)
            {
                for (int i = temp.Count, x = 0; x < i; x++)
                {
                    // The cast throws if the view holds anything other than a Widget, such as an
                    // item supplied through the Widgets setter.
                    output.Add((Widget)temp[x]);
                }
            }
            _dashboardModel.Widgets = output;
        }

        private void SaveGlobalFilters()
        {
            // As with widgets, reading GlobalFilters builds the view from the model first if it
            // has not been read yet.
            var temp = GlobalFilters;
            var output = new List<GlobalFilter>();
            if (temp != null)
            {
                for (int i = temp.Count, x = 0; x < i; x++)
                {
                    output.Add((GlobalFilter)temp[x]);
                }
            }
            _dashboardModel.GlobalFilters = output;
        }

        private void SaveDataSources()
        {
            // Reads the field rather than a property, so a null view produces an empty model list
            // instead of being rebuilt.
            var temp = _dataSources;
            var output = new List<BaseDataSource>();
            if (temp != null)
            {
                for (int i = temp.Count, x = 0; x < i; x++)
                {
                    var ds = (BaseDataSource)temp[x];

                    output.Add(ds);
                }
            }
            _dashboardModel.DataSources = output;
        }
    }
}
