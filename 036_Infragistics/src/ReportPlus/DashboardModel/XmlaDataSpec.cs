using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Xmla;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Xmla query definition to load data.
	/// </summary>
	public class XmlaDataSpec : DataSpec, IDashboardModelObject, IJSONSerializable
	{
		#region Constructors & cloning

		#region Basic functions

		/// <summary>
		/// whether to show grand totals.
		/// </summary>
		public bool ShowGrandTotals { get; set; }

		/// <summary>
		/// xmla row axes.
		/// </summary>
		public List<XmlaDimensionElement> Rows { get; set; }

		/// <summary>
		/// xmla column axes.
		/// </summary>
		public List<XmlaDimensionElement> Columns { get; set; }

		/// <summary>
		/// xmla measures.
		/// </summary>
		public List<XmlaMeasure> Measures { get; set; }

		/// <summary>
		/// xmla filters.
		/// </summary>
		public List<XmlaDimensionElement> Filters { get; set; }
		/// <summary>
		/// xmla Data filters.
		/// </summary>
		public List<XmlaDimensionElement> DataFilters { get; set; }
		
		/// <summary>
		/// modification date of model.
		/// </summary>
		public DateTime? SchemaVersion { get; set; }

		/// <summary>
		/// default constructor
		/// </summary>
		public XmlaDataSpec()
		{
			// All five axis lists start empty so callers can add to them without null checks.
			this.Rows = new List<XmlaDimensionElement>();
			this.Columns = new List<XmlaDimensionElement>();
			this.Measures = new List<XmlaMeasure>();
			this.Filters = new List<XmlaDimensionElement>();
			this.DataFilters = new List<XmlaDimensionElement>();
		}

		/// <summary>
		/// clone constructor
		/// </summary>
		/// <param name="other"></param>
		public XmlaDataSpec(XmlaDataSpec other)
			: base(other)
		{
			this.ShowGrandTotals = other.ShowGrandTotals;
			this.Rows = CloneListUtils.CloneList(other.Rows, new List<XmlaDimensionElement>());
			this.Columns = CloneListUtils.CloneList(other.Columns, new List<XmlaDimensionElement>());
			this.Measures = CloneListUtils.CloneList(other.Measures, new List<XmlaMeasure>());
			this.Filters = CloneListUtils.CloneList(other.Filters, new List<XmlaDimensionElement>());
			this.DataFilters = CloneListUtils.CloneList(other.DataFilters, new List<XmlaDimensionElement>());
			this.SchemaVersion = other.SchemaVersion;
			// OptionalTotals is copied here but never written by ToJson or read by the JSON
			// constructor, so it survives cloning but not saving and loading.
			this.CopyAdditionalProperties(other);
		}

		/// <summary>
		/// json object constructor
		/// </summary>
		/// <param name="json"></param>
		public XmlaDataSpec(IReadOnlyDictionary<string, object> json)
			: base(json)
		{
			this.ShowGrandTotals = JsonUtility.LoadBool(json, "ShowGrandTotals");
			this.Rows = new List<XmlaDimensionElement>();
			if (JsonUtility.ContainsKey(json, "Rows"))
			{
				CPList jsonList = NativeDataLayerUtility.GetJsonList(json, "Rows");
				for (int i = jsonList.Count, j = 0; j < i; j++)
				{
					XmlaDimensionElement xde = XmlaDimensionElement.FromJson(NativeDataLayerUtility.GetJsonObject(jsonList[j]));
					if(xde != null)
					{
						this.Rows.Add(xde);
					}
				}
			}
			this.Columns = new List<XmlaDimensionElement>();
			if (JsonUtility.ContainsKey(json, "Columns"))
			{
				CPList jsonList = NativeDataLayerUtility.GetJsonList(json, "Columns");
				for (int i = jsonList.Count, j = 0; j < i; j++)
				{
					XmlaDimensionElement xde = XmlaDimensionElement.FromJson(NativeDataLayerUtility.GetJsonObject(jsonList[j]));
					if (xde != null)
					{
						this.Columns.Add(xde);
					}
				}
			}
			this.Measures = new List<XmlaMeasure>();
			if (JsonUtility.ContainsKey(json, "Measures"))
			{
				CPList jsonList = NativeDataLayerUtility.GetJsonList(json, "Measures");
				for (int i = jsonList.Count, j = 0; j < i; j++)
				{
					// Unlike the dimension lists, measures are added without a null check, so
					// every stored entry becomes a measure.
					this.Measures.Add(new XmlaMeasure(NativeDataLayerUtility.GetJsonObject(jsonList[j])));
				}
			}
			this.Filters = new List<XmlaDimensionElement>();
			if (JsonUtility.ContainsKey(json, "Filters"))
			{
				CPList jsonList = NativeDataLayerUtility.GetJsonList(json, "Filters");
				for (int i = jsonList.Count, j = 0; j < i; j++)
				{
					XmlaDimensionElement xde = XmlaDimensionElement.FromJson(NativeDataLayerUtility.GetJsonObject(jsonList[j]));
					if (xde != null)
					{
						this.Filters.Add(xde);
					}
				}
			}
			this.DataFilters = new List<XmlaDimensionElement>();
			if (JsonUtility.ContainsKey(json, "DataFilters"))
			{
				CPList jsonList = NativeDataLayerUtility.GetJsonList(json, "DataFilters");
				for (int i = jsonList.Count, j = 0; j < i; j++)
				{
					XmlaDimensionElement xde = XmlaDimensionElement.FromJson(NativeDataLayerUtility.GetJsonObject(jsonList[j]));
					if (xde != null)
					{
						this.DataFilters.Add(xde);
					}
				}
			}
			// DataSourceItem, Expiration and Bindings are read by the base constructor, yet ToJson
			// writes them itself.
			this.SchemaVersion = JsonUtility.LoadDateTime(json, "SchemaVersion");
		}
		
		/// <summary>
		/// hardcopy this instance
		/// </summary>
		/// <returns></returns>
		public virtual object Clone()
		{
			return new XmlaDataSpec(this);
		}

		/// <summary>
		/// Converts this object to json.
		/// </summary>
		/// <returns>The json for this object.</returns>
		public override Dictionary<string, object> ToJson()
		{
			Dictionary<string, object> dictionary = new Dictionary<string, object>();
			// Base-class fields are written explicitly here; a new field on DataSpec must be added
			// to this list or it will not be saved.
			JsonUtility.SaveObject(dictionary, "_type", JsonUtility.GetClassTypeName(this));		
			JsonUtility.SaveJsonObject(dictionary, "DataSourceItem", this.DataSourceItem);
			JsonUtility.SaveInt(dictionary, "Expiration", this.Expiration);
			JsonUtility.SaveJsonObject(dictionary, "Bindings", this.Bindings);
			JsonUtility.SaveBool(dictionary, "ShowGrandTotals", this.ShowGrandTotals);
			JsonUtility.SaveContainer(dictionary, "Rows", this.Rows);
			JsonUtility.SaveContainer(dictionary, "Columns", this.Columns);
			JsonUtility.SaveContainer(dictionary, "Measures", this.Measures);
			JsonUtility.SaveContainer(dictionary, "Filters", this.Filters);
			JsonUtility.SaveContainer(dictionary, "DataFilters", this.DataFilters);
			JsonUtility.SaveJsonObject(dictionary, "SchemaVersion", this.SchemaVersion);
			return dictionary;
		}
		#endregion

		#region read-only properties

		/// <summary>
		/// Indicates whether the source of data supports date aggregation.
		/// It will always return false for a XmlaDataSpec.
		/// </summary>
		public override bool SupportsDateAggregation
		{
			get { return false; }
		}

		// Return true for Xmla supports data filters.
		public override bool SupportsDataFilters
		{
			get { return true; }
		}
		//Xmla data spec are not tabular
		public override bool IsTabular
		{
			get { return false; }
		}
	   //Xmla spec uses the new API when rendering
		public override bool IsXmla
		{
			get { return true; }
		}

		/// <summary>
		/// Indicates whether the spec supports numeric aggregations. 
		/// It will return false for a XmlaDataSpec.
		/// </summary>
		public override bool SupportsNumericAggregation
		{
			get { return false; }
		}


		#endregion

		#endregion

		#region Custom API

		/// <summary>
		/// get Xmla quick filter given a unique name of the filter.
		/// </summary>
		/// <param name="filterId"></param>
		/// <returns></returns>
		public XmlaDimensionElement GetXmlaQuickFilter(string filterId)
		{
			if (filterId == null)
				return null;
			// Filters are searched before DataFilters, so if both hold the same name the entry in
			// Filters wins.
			XmlaDimensionElement ret = DashboardModelUtils.GetXmlaElement(this.Filters, filterId);
			if (ret == null)
			{
				ret = DashboardModelUtils.GetXmlaElement(this.DataFilters, filterId);
			}
			return ret;
		}

		/// <summary>
		/// get Xmla element that represents a dimension at a row, column or filter axes.
		/// </summary>
		/// <param name="uniqueName"></param>
		/// <returns></returns>
		public XmlaDimensionElement GetXmlaDimensionElement(string uniqueName)
		{
			// Search order is rows, columns, then filters and data filters; the first match wins
			// if a name sits on more than one axis.
			XmlaDimensionElement ret = DashboardModelUtils.GetXmlaElement(this.Rows, uniqueName);
			if(ret != null)
			{
				return ret;
			}
			ret = DashboardModelUtils.GetXmlaElement(this.Columns, uniqueName);
			if(ret != null)
			{
				return ret;
			}

			return this.GetXmlaQuickFilter(uniqueName);
		}

		/// <summary>
		/// True if all totals are optional and may or may not return from the provided data set.
		/// </summary>
		public bool OptionalTotals { get; set; }

		private void CopyAdditionalProperties(XmlaDataSpec other)
		{
			this.OptionalTotals = other.OptionalTotals;
		}

		/// <summary>
		/// Adds the filter to the appropriate place in rows, columns, or filters.
		/// </summary>
		/// <param name="hierarchyWithFilter"></param>
		public void AddFilterForHierarchy(XmlaHierarchy hierarchyWithFilter)
		{
			// The non-short-circuit "|" is needed so the filter is applied on every axis holding
			// the hierarchy; with "||" the search would stop after rows. It is added as a new
			// filter only when no axis had a match.
			if(!(AddFilterForHierarchy(this.Rows, hierarchyWithFilter) | AddFilterForHierarchy(this.Columns, hierarchyWithFilter) | AddFilterForHierarchy(this.Filters, hierarchyWithFilter)))
			{
				this.Filters.Add(hierarchyWithFilter);
			}
		}

		private static bool AddFilterForHierarchy(List<XmlaDimensionElement> list, XmlaHierarchy hierarchyWithFilter)
		{
			bool appliedFilter = false;
			foreach(XmlaDimensionElement de in list)
			{
				// A dimension also matches when its default hierarchy is the filtered one, and
				// every matching entry gets the same XmlaFilter instance.
				if(de.UniqueName == hierarchyWithFilter.UniqueName || de is XmlaDimension && ((XmlaDimension)de).DefaultHierarchy == hierarchyWithFilter.UniqueName)
				{
					de.XmlaFilter = hierarchyWithFilter.XmlaFilter;
					appliedFilter = true;
				}
			}
			return appliedFilter;
		}

		/// <summary>
		/// Returns a data spec where one or both of the axes has been removed. This will perform XmlaDimensionElements to the filters
		/// BEFORE REMOVING THE AXIS.
		/// </summary>
		/// <param name="removeRowsAxis"></param>
		/// <param name="removeColsAxis"></param>
		/// <returns></returns>
		public XmlaDataSpec DataSpecByRemovingAxis(bool removeRowsAxis, bool removeColsAxis)
		{
			// Works on a clone, so this spec's rows and columns are left untouched.
			XmlaDataSpec cloned = (XmlaDataSpec)this.Clone();
			if(removeRowsAxis)
			{
				cloned.RemoveAxisPreservingFilters(cloned.Rows);
			}
			if(removeColsAxis)
			{
				cloned.RemoveAxisPreservingFilters(cloned.Columns);
			}
			return cloned;
		}

		private void RemoveAxisPreservingFilters(List<XmlaDimensionElement> dimList)
		{
			foreach(XmlaDimensionElement de in dimList)
			{
				// An element with a filter is moved to Filters so removing the axis does not drop
				// the filter, unless Filters already holds that name.
				if(de.XmlaFilter != null && XmlaUtils.GetElement(this.Filters, de.UniqueName) == null)
				{
					this.Filters.Add(de);
				}
				// A drill-down is kept by turning its last member into a selected-value filter, so
				// the removed axis still limits the result to the member the user drilled to.
				if(de.DrillDownMembers != null && de.DrillDownMembers.Count > 0)
				{
					XmlaFilter xf = CreateFilterForDrillDownElement(de);
					XmlaDimensionElement filter = XmlaUtils.GetElement(this.Filters, de.UniqueName);
					if(filter == null)
					{
						// The element itself is reused as the new filter entry; the axis list is
						// cleared afterwards, so it ends up only in Filters.
						de.XmlaFilter = xf;
						this.Filters.Add(de);
					}
					else
					{
						filter.XmlaFilter = xf;
					}
				}
			}
			// Cleared only after the loop, since clearing during enumeration would throw.
			dimList.Clear();
		}

		private static XmlaFilter CreateFilterForDrillDownElement(XmlaDimensionElement xe)
		{
			XmlaFilter xf = DashboardModelUtils.CreateDefaultXmlaFilter(xe);
			Filter f = xf.Filter;
			f.FilterType = DashboardFilterEnumType.SelectedValues;
			List<XmlaMember> drillDownMembers = xe.DrillDownMembers;
			// Only the last drill-down member is kept; the caller only calls this when the list is
			// non-empty.
			XmlaMember lastMember = drillDownMembers[drillDownMembers.Count - 1];
			FilterValue fv = new FilterValue();
			fv.Value = lastMember.UniqueName;
			fv.Name = lastMember.Caption;
			f.SelectedValues.Add(fv);
			return xf;
		}
		#endregion // Custom API
	}
}
