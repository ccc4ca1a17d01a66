using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// class that wraps a widget in the dashboard file.
	/// </summary>
	public class Widget : BaseWidget, IDashboardModelObject, IJSONSerializable
	{
		#region Constructors & cloning

		#region Basic functions

		/// <summary>
		/// True if the title should be shown.
		/// </summary>
		public bool IsTitleVisible { get; set; }

		/// <summary>
		/// Widget's title string.
		/// </summary>
		public string Title { get; set; }

		/// <summary>
		/// Widget's description.
		/// </summary>
		public string Description { get; set; }

		/// <summary>
		/// Whether or not the widget's individual filter button is visible.
		/// </summary>
		public bool? IsFilterVisible { get; set; }

		/// <summary>
		/// Defines the data source for this widget.
		/// </summary>
		public DataSpec DataSpec { get; set; }

		/// <summary>
		/// Defines the type of visualization to use for this widget.
		/// </summary>
		public VisualizationSettings VisualizationSettings { get; set; }

		/// <summary>
		/// Defines how the data is composed into the visualization.
		/// </summary>
		public VisualizationDataSpec VisualizationDataSpec { get; set; }

		/// <summary>
		/// Defines the actions the Widget has.
		/// </summary>
		public ActionsModel ActionsModel { get; set; }

		/// <summary>
		/// The Id of this widget’s associated visualization. Used to lookup the associated visualization vocabulary.
		/// </summary>
		public string MetadataId { get; set; }

		/// <summary>
		/// HTML color code that is used as a specific background color for the widget.
		/// </summary>
		public string CustomBackgroundColor { get; set; }

		/// <summary>
		/// List of PostTransformations that must be applied to the resulting column set and data set
		/// after the PrefilteredDataSpec and VisualizationDataSpec have been applied. 
		/// </summary>
		public List<PostTransformation> PostTransformations { get; set; }

		/// <summary>
		/// Structure containing information about Visualization AI (i.e. Alt Text, etc.)
		/// </summary>
		public VisualizationAI VisualizationAI { get; set; }

		/// <summary>
		/// create empty instance 
		/// </summary>
		public Widget()
		{
			// Both are created here so a new widget always serializes an empty PostTransformations
			// container and never has a null VisualizationAI.
			PostTransformations = new List<PostTransformation>();
			VisualizationAI = new VisualizationAI();
		}

		/// <summary>
		/// clone constructor
		/// </summary>
		/// <param name="other"></param>
		public Widget(Widget other) : base(other)
		{
			IsTitleVisible = other.IsTitleVisible;
			Title = other.Title;
			Description = other.Description;
			IsFilterVisible = other.IsFilterVisible;
			// Each nested spec goes through CloneUtils so the copy can be edited without touching
			// the source widget's data, visualization or actions.
			DataSpec = (DataSpec)CloneUtils.CloneObject(other.DataSpec);
			VisualizationSettings = (VisualizationSettings)CloneUtils.CloneObject(other.VisualizationSettings);
			VisualizationDataSpec = (VisualizationDataSpec)CloneUtils.CloneObject(other.VisualizationDataSpec);
			ActionsModel = (ActionsModel)CloneUtils.CloneObject(other.ActionsModel);
			MetadataId = other.MetadataId;
			CustomBackgroundColor = other.CustomBackgroundColor;
			// The list is rebuilt item by item into a fresh list, so adding or removing
			// transformations on the copy leaves the original's list unchanged.
			PostTransformations = CloneListUtils.CloneList(other.PostTransformations, new List<PostTransformation>());
			VisualizationAI = (VisualizationAI)CloneUtils.CloneObject(other.VisualizationAI);
		}

		/// <summary>
		/// json object constructor
		/// </summary>
		/// <param name="json"></param>
		public Widget(IReadOnlyDictionary<string, object> json) : base(json)
		{
			// Id, RowSpan and ColumnSpan are read by the base constructor; this one loads only the
			// widget's own keys.
			IsTitleVisible = JsonUtility.LoadBool(json, "IsTitleVisible");
			Title = JsonUtility.LoadString(json, "Title");
			Description = JsonUtility.LoadString(json, "Description");
			IsFilterVisible = JsonUtility.LoadOptionalBool(json, "IsFilterVisible");
			// Missing nested sections are skipped and leave the property null, so a widget with no
			// DataSpec still loads.
			if (JsonUtility.ContainsKey(json, "DataSpec"))
			{
				DataSpec = DataSpec.FromJson(NativeDataLayerUtility.GetJsonObject(json["DataSpec"]));
			}
			if (JsonUtility.ContainsKey(json, "VisualizationSettings"))
			{
				VisualizationSettings = VisualizationSettings.FromJson(NativeDataLayerUtility.GetJsonObject(json["VisualizationSettings"]));
			}
			if (JsonUtility.ContainsKey(json, "VisualizationDataSpec"))
			{
				VisualizationDataSpec = VisualizationDataSpec.FromJson(NativeDataLayerUtility.GetJsonObject(json["VisualizationDataSpec"]));
			}
			if (JsonUtility.ContainsKey(json, "ActionsModel"))
			{
				ActionsModel = new ActionsModel(NativeDataLayerUtility.GetJsonObject(json["ActionsModel"]));
			}
			MetadataId = JsonUtility.LoadString(json, "MetadataId");
			CustomBackgroundColor = JsonUtility.LoadString(json, "CustomBackgroundColor");
			// A list is always created, so an absent or empty "PostTransformations" key gives an
			// empty list, never null.
			PostTransformations = new List<PostTransformation>();
			if (JsonUtility.ContainsKey(json, "PostTransformations"))
			{
				CPList jsonList = NativeDataLayerUtility.GetJsonList(json, "PostTransformations");
				for (int i = jsonList.Count, j = 0; j < i; j++)
				{
					PostTransformation pt = PostTransformation.FromJson(NativeDataLayerUtility.GetJsonObject(jsonList[j]));
					// Entries that FromJson cannot turn into a transformation are dropped, so the
					// loaded list can be shorter than the stored one.
					if (pt != null)
					{
						PostTransformations.Add(pt);
					}
				}
			}
			// The JSON key is "AI", not the property name; it must match the key written in
			// ToJson.
			if (JsonUtility.ContainsKey(json, "AI"))
			{
				VisualizationAI = new VisualizationAI(NativeDataLayerUtility.GetJsonObject(json["AI"]));
			}
			else
			{
				// Without an "AI" key an empty instance is created, keeping the property non-null
				// after loading.
				VisualizationAI = new VisualizationAI();
			}
		}

		/// <summary>
		/// hardcopy this instance
		/// </summary>
		/// <returns></returns>
		public virtual object Clone()
		{
			return new Widget(this);
		}

		/// <summary>
		/// converts this object to json
		/// </summary>
		/// <returns>the json for this object</returns>
		public override Dictionary<string, object> ToJson()
		{
			Dictionary<string, object> dictionary = new Dictionary<string, object>();
			// "_type" is written first and carries the runtime class name, so a subclass's own
			// name is stored even though this method lists only Widget's fields.
			JsonUtility.SaveObject(dictionary, "_type", JsonUtility.GetClassTypeName(this));
			JsonUtility.SaveObject(dictionary, "Id", Id);
			JsonUtility.SaveInt(dictionary, "RowSpan", RowSpan);
			JsonUtility.SaveInt(dictionary, "ColumnSpan", ColumnSpan);
			JsonUtility.SaveBool(dictionary, "IsTitleVisible", IsTitleVisible);
			JsonUtility.SaveObject(dictionary, "Title", Title);
			JsonUtility.SaveObject(dictionary, "Description", Description);
			// Written with SaveOptionalBool so that null survives a round trip as distinct from
			// false.
			JsonUtility.SaveOptionalBool(dictionary, "IsFilterVisible", IsFilterVisible);
			JsonUtility.SaveJsonObject(dictionary, "DataSpec", DataSpec);
			JsonUtility.SaveJsonObject(dictionary, "VisualizationSettings", VisualizationSettings);
			JsonUtility.SaveJsonObject(dictionary, "VisualizationDataSpec", VisualizationDataSpec);
			JsonUtility.SaveJsonObject(dictionary, "ActionsModel", ActionsModel);
			JsonUtility.SaveObject(dictionary, "MetadataId", MetadataId);
			JsonUtility.SaveObject(dictionary, "CustomBackgroundColor", CustomBackgroundColor);
			JsonUtility.SaveContainer(dictionary, "PostTransformations", PostTransformations);
			// The "AI" section is written only when a Description exists, so an empty
			// VisualizationAI is left out and reloads as a new empty instance.
			if (VisualizationAI != null && VisualizationAI.Description != null)
			{
				JsonUtility.SaveJsonObject(dictionary, "AI", VisualizationAI);
			}
			return dictionary;
		}

		/// <summary>
		/// True if the widget supports DashboardExport.ExportDataToExcel.
		/// </summary>
		public bool SupportsExportToExcel
		{
			get
			{
				// Text box widgets are never exportable.
				if (this.DataSpec is TextBoxDataSpec)
				{
					return false;
				}
				else if (this.DataSpec is EmbeddedDataSpec)
				{
					EmbeddedDataSpec embDataSpec = (EmbeddedDataSpec)this.DataSpec;
					// An embedded spec is exportable only when it is not a resource and carries no
					// error; a null or zero-length Error both count as no error.
					return !embDataSpec.IsResource && (embDataSpec.Error == null || embDataSpec.Error.Length == 0);
				}
				else
				{
					return true;
				}
			}
		}

		/// <summary>
		/// For widgets with EmbeddedDataSpec.
		/// </summary>
		/// <returns></returns>
		public IDataTable GetEmbeddedDataTable()
		{
			IDataTable dataTable = null;
			EmbeddedDataSpec dataSource = this.DataSpec as EmbeddedDataSpec;
			if (dataSource != null)
			{
				// Returns null for every other DataSpec type, including a null one.
				var dataTableResult = new DataTableResult(dataSource.Data);
				dataTable = dataTableResult.Table;
			}

			return dataTable;
		}
		#endregion

		#region read-only properties

		// Returns true if the widget comes from another .rwb file.
		public bool IsExternalReference
		{
			// Decided only by the Id suffix: "panel_w" counts as external, "panel_W" or "panel_w2"
			// does not.
			get { return NativeStringUtility.EndsWith(this.Id, "_w"); }
		}
		#endregion

		#endregion

		#region Overrides

		/// <summary>
		/// get dashboard bindings.
		/// </summary>
		public override DataSpecBindings DashboardBindings
		{
			get
			{
				if (this.DataSpec != null)
					return this.DataSpec.Bindings;
				return null;
			}
		}

		#endregion

		#region Custom API

		/// <summary>
		/// get quick filter for a specific field name.
		/// </summary>
		/// <param name="fieldName"></param>
		/// <returns></returns>
		public QuickFilter GetQuickFilter(string fieldName)
		{
			// Quick filters are looked up only on tabular specs; every other spec type gives null.
			if (this.DataSpec == null || !(this.DataSpec is TabularDataSpec))
				return null;

			return ((TabularDataSpec)this.DataSpec).GetQuickFilter(fieldName);
		}

		/// <summary>
		/// get Xmla quick filter for a specific field name.
		/// </summary>
		/// <param name="filterId"></param>
		/// <returns></returns>
		public XmlaDimensionElement GetXmlaQuickFilter(string filterId)
		{
			// Only an XmlaDataSpec can answer; every other spec, or none, gives null.
			if (this.DataSpec == null || !(this.DataSpec is XmlaDataSpec))
				return null;

			return ((XmlaDataSpec)this.DataSpec).GetXmlaQuickFilter(filterId);
		}

		/// <summary>
		/// get widget xmladataspec
		/// </summary>
		public XmlaDataSpec XmlaDataSpec
		{
			get
			{
				if (!(this.DataSpec is XmlaDataSpec))
					return null;

				return (XmlaDataSpec)this.DataSpec;
			}
		}
		#endregion
	}
}
