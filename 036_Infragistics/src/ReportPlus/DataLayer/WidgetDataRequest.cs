/*
 * Builds a request for one widget's data, carrying the widget, its context, cache settings and
 * optional row, cell and paging limits. The plain constructors derive cache freshness from the
 * widget's data spec expiration. The dictionary constructor first rewrites API-style keys into
 * internal names, then reads them, and ToJson reverses that mapping. Copy methods and Create build
 * new requests, and the row-count members turn the first page of a paged grid into a count query.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer {
	public class WidgetDataRequest : IJSONDeserializable, IDataLayerDataSourceRequest, IJSONSerializable
	{
		public Widget Widget { get; set; }

		public WidgetContext Context { get; private set; }

		public RequestCacheSettings CacheSettings { get; set; }

		public bool AggregateInMemory { get; set; }
		public int? MaxRows { get; set; }
		public int? MaxCells { get; set; }
		public int? PagingPageSize { get; set; }
		public int? PagingStartIndex { get; set; }
		public string DashboardId { get; set; }

		public string WidgetId
		{
			// Reads through Widget, so this throws when Widget is null, which the dictionary
			// constructor allows.
			get { return Widget.Id; }
		}

		public WidgetDataRequest(Widget w, WidgetContext ctx) {
			this.Widget = w;
			this.Context = ctx;
			this.SetCacheSettingsFromWidgetExpiration();
		}

		/// <summary>
		/// With Expiration 30, data must be no older than 30 minutes ago. A zero or negative
		/// expiration, or no data spec, skips the cache. Assumes Widget is not null.
		/// </summary>
		private void SetCacheSettingsFromWidgetExpiration() {
			if(this.Widget.DataSpec != null && this.Widget.DataSpec.Expiration > 0) {
				this.CacheSettings = RequestCacheSettings.CreateNotOlderThanSettings(NotOlderThanFromDataSpecExpiration(this.Widget));
			} else {
				this.CacheSettings = RequestCacheSettings.CreateSkipCacheSettings();
			}
		}

		public WidgetDataRequest(Widget w, WidgetContext ctx, RequestCacheSettings cacheSettingsOriginal) {
			this.Widget = w;
			this.Context = ctx;
			// Rebuilds the settings from their JSON form instead of holding the caller's instance,
			// because NotOlderThan may be overwritten below.
			this.CacheSettings = new RequestCacheSettings(cacheSettingsOriginal.ToJson());
			
			if(w.DataSpec != null && w.DataSpec.Expiration > 0) {
				var notOlderThan = NotOlderThanFromDataSpecExpiration(w);
				// Keeps the later, stricter of the two dates. If the original allows data from 60
				// minutes ago and the expiration is 10, the date 10 minutes ago wins. A missing
				// NotOlderThan is always replaced.
				if(NativeNullableUtility.IsNull(this.CacheSettings.NotOlderThan) || NativeDataLayerUtility.CompareDates(notOlderThan, NativeNullableUtility.UnwrapDateTime(this.CacheSettings.NotOlderThan)) > 0) {
					this.CacheSettings.NotOlderThan = notOlderThan;
				}
			}
		}

		private static DateTime NotOlderThanFromDataSpecExpiration(Widget w) {
			return NativeDataLayerUtility.GetDateTimeWithMinutesFromNow(-w.DataSpec.Expiration);
		}

		public WidgetDataRequest(Dictionary<string, object> json) {
			// Must run first: it mutates json in place so the lookups below find the internal key
			// names.
			FromRequestJson(json);

			if(JsonUtility.ContainsKey(json, "Widget")) {
				this.Widget = new Widget(NativeDataLayerUtility.GetJsonObject(json["Widget"]));
			}

			if(JsonUtility.ContainsKey(json, "Context")) {
				this.Context = new WidgetContext(NativeDataLayerUtility.GetJsonObject(json["Context"]));
			}

			// Explicit cache settings take precedence over expiration. With neither settings nor a
			// widget, CacheSettings stays null.
			if(JsonUtility.ContainsKey(json, "CacheSettings")) {
				this.CacheSettings = new RequestCacheSettings(NativeDataLayerUtility.GetJsonObject(json["CacheSettings"]));
			} else if(this.Widget != null) {
				this.SetCacheSettingsFromWidgetExpiration();
			}

			this.MaxRows = JsonUtility.LoadOptionalInt(json, "MaxRows");
			this.MaxCells = JsonUtility.LoadOptionalInt(json, "MaxCells");
			this.PagingPageSize = JsonUtility.LoadOptionalInt(json, "PagingPageSize");
			this.PagingStartIndex = JsonUtility.LoadOptionalInt(json, "PagingStartIndex");
			this.DashboardId = JsonUtility.LoadString(json, "DashboardId");

			// A refresh flag demands data no older than the moment of deserialization.
			if(JsonUtility.LoadBool(json, "refresh")) {
				this.CacheSettings.NotOlderThan = DateTime.Now;
			}
		}

		/// <summary>
		/// Builds the internal-shaped dictionary first, then ToRequestJson renames its keys into
		/// the API shape. Null limits and a null DashboardId are omitted.
		/// </summary>
		public virtual Dictionary<string, object> ToJson() {
			var dict = new Dictionary<string, object>();

			JsonUtility.SaveObject(dict, "Widget", this.Widget);

			if(this.Context != null) {
				dict["Context"] = this.Context.ToJson();
			}

			if(this.CacheSettings != null) {
				dict["CacheSettings"] = this.CacheSettings.ToJson();
			}

			if(!NativeNullableUtility.IsNullInt(this.MaxRows)) {
				dict["MaxRows"] = this.MaxRows;
			}
			if(!NativeNullableUtility.IsNullInt(this.MaxCells)) {
				dict["MaxCells"] = this.MaxCells;
			}
			if(!NativeNullableUtility.IsNullInt(this.PagingPageSize)) {
				dict["PagingPageSize"] = this.PagingPageSize;
			}
			if(!NativeNullableUtility.IsNullInt(this.PagingStartIndex)) {
				dict["PagingStartIndex"] = this.PagingStartIndex;
			}
			if(this.DashboardId != null) {
				JsonUtility.SaveObject(dict, "DashboardId", this.DashboardId);
			}

			ToRequestJson(dict);

			return dict;
		}

		public WidgetDataRequest CopyWithWidget(Widget w) {
			return this.CopyWithWidget(w, this.Context);
		}

		protected virtual WidgetDataRequest CopyWithWidget(Widget w, WidgetContext wc) {
			// The initializer runs after the constructor, so the cache settings derived from the
			// new widget are replaced by this request's CacheSettings instance, shared by
			// reference.
			return new WidgetDataRequest(w, wc) {CacheSettings = this.CacheSettings, AggregateInMemory = this.AggregateInMemory, MaxRows = this.MaxRows, MaxCells = this.MaxCells, PagingPageSize = this.PagingPageSize, PagingStartIndex = this.PagingStartIndex};
		}

		/// <summary>
		/// Maps API field names onto internal ones, moving several top-level fields under Context
		/// and capitalizing the limit and dashboard keys.
		/// </summary>
		private static void FromRequestJson(Dictionary<string, object> json) {
			Api.DTOUtil.Move(json, "dataSources", "Context", true);

			Api.DTOUtil.Rename(json, "timezone", "Context", "UserTimeZone");
			Api.DTOUtil.Rename(json, "userLanguage", "Context", "UserLanguage");
			Api.DTOUtil.Rename(json, "globalDateFilter", "Context", "DateGlobalFilter");
			Api.DTOUtil.Rename(json, "globalFilters", "Context", "GlobalFiltersContext");
			Api.DTOUtil.Rename(json, "quickFilters", "Context", "QuickFiltersContext");

			Api.DTOUtil.Rename(json, "selectedWidget", "Widget");

			Api.DTOUtil.Capitalize(json, "maxRows");
			Api.DTOUtil.Capitalize(json, "maxCells");
			Api.DTOUtil.Capitalize(json, "pagingPageSize");
			Api.DTOUtil.Capitalize(json, "pagingStartIndex");
			Api.DTOUtil.Capitalize(json, "dashboardId");
		}

		/// <summary>
		/// Reverses FromRequestJson, except that UserTimeZone and UserLanguage stay nested under
		/// Context.
		/// </summary>
		private static void ToRequestJson(Dictionary<string, object> dict) {
			Api.DTOUtil.Rename(dict, new[] {"Context", "DataSources"}, "dataSources");
			Api.DTOUtil.Rename(dict, new[] {"Context", "DateGlobalFilter"}, "globalDateFilter");
			Api.DTOUtil.Rename(dict, new[] {"Context", "GlobalFiltersContext"}, "globalFilters");
			Api.DTOUtil.Rename(dict, new[] { "Context", "QuickFiltersContext" }, "quickFilters");

			Api.DTOUtil.Rename(dict, "Widget", "selectedWidget");

			Api.DTOUtil.Rename(dict, "MaxRows", "maxRows");
			Api.DTOUtil.Rename(dict, "MaxCells", "maxCells");
			Api.DTOUtil.Rename(dict, "PagingPageSize", "pagingPageSize");
			Api.DTOUtil.Rename(dict, "PagingStartIndex", "pagingStartIndex");
			Api.DTOUtil.Rename(dict, "DashboardId", "dashboardId");
		}

		public WidgetDataRequest CopyWithWidgetAndNewDataSources(Widget newWidget, List<BaseDataSource> newDataSources) {
			var newContext = this.Context.ShallowCopy();

			// A fresh list keeps the additions out of the original context's list. Existing data
			// sources come first, then the new ones.
			newContext.DataSources = new List<BaseDataSource>();
			newContext.DataSources.AddRange(this.Context.DataSources);
			newContext.DataSources.AddRange(newDataSources);

			return this.CopyWithWidget(newWidget, newContext);
		}

		public BaseDataSource GetResourceOrMainDataSource() {
			// Throws if the widget has no data spec or the context is null.
			return DashboardModelUtils.GetResourceOrMainDataSource(Widget.DataSpec.DataSourceItem, Context.DataSources);
		}

		public BaseRequestContext GetBaseRequestContext() {
			return this.Context;
		}

		public static WidgetDataRequest Create(DashboardModel.DashboardModel dashboardModel, Widget widget, int maxCells, string timezone) {
			var wc = new WidgetContext();
			for(int i = 0; i < dashboardModel.DataSources.Count; i++) {
				wc.DataSources.Add(dashboardModel.DataSources[i]);
			}

			var req = new WidgetDataRequest(widget, wc);
			// Zero or negative leaves MaxCells null, meaning no cell limit is sent.
			if(maxCells > 0) {
				req.MaxCells = maxCells;
			}

			req.Context.UserTimeZone = timezone;

			// Global filters are copied into a CPList before being applied to the context. A null
			// filter list applies an empty one.
			var cpl = new CPList();

			var globalFilters = dashboardModel.GlobalFilters;
			if(globalFilters != null) {
				for(int i = 0; i < globalFilters.Count; i++) {
					cpl.Add(globalFilters[i]);
				}
			}

			req.Context.ApplyGlobalFilters(cpl);

			return req;
		}

		/// <summary>
		/// True only when a page size is set, paging starts at index 0, and the widget is a grid
		/// with at least one column. Only the first page asks for the total row count.
		/// </summary>
		public bool NeedsRowCount {
			get {
				return ! NativeDataLayerUtility.IsNullInt(PagingPageSize) && Widget.VisualizationDataSpec is GridVisualizationDataSpec
					&& ! NativeNullableUtility.IsNullInt(PagingStartIndex) && NativeDataLayerUtility.UnwrapInt(PagingStartIndex) == 0
					&& ((GridVisualizationDataSpec)Widget.VisualizationDataSpec).Columns.Count > 0;
			}
		}

		public void ApplyRowCountSummarizationSpec() {
			// Expects NeedsRowCount to hold. Otherwise the casts throw InvalidCastException, and
			// an empty column list throws on index 0.
			var columnSpec = ((GridVisualizationDataSpec) Widget.VisualizationDataSpec).Columns[0];
			var summarizationSpec = new SummarizationSpec();
			var summarizationValueField = new SummarizationValueField();
			summarizationValueField.AggregationType = DashboardAggregationType.CountRows;
			summarizationValueField.FieldName = columnSpec.FieldName;
			// The count uses the first column's field, so the result is a single CountRows value
			// in place of the grid's rows.
			summarizationSpec.Values.Add(summarizationValueField);
			((TabularDataSpec) Widget.DataSpec).SummarizationSpec = summarizationSpec;
			// Clearing the visualization spec means the widget no longer asks for grid-shaped
			// output, only the summarization.
			Widget.VisualizationDataSpec = null;
		}
	}
}
