/*
 * Holds the pivot-style layout of a summarization: row and column dimension fields, value fields,
 * ad hoc expanded elements and grand-total flags. The spec can be created empty, copied member by
 * member through CloneList, or rebuilt from a JSON dictionary, and ToJson writes the same keys
 * back. KeepOriginalNameForAggregatedFields and OptionalTotals are copied by Clone but are neither
 * written nor read as JSON, so they are lost on a JSON round trip. Helper queries scan Values,
 * Rows and Columns to split calculated fields, match fields by name and detect sorting, filtering
 * or sort-by use.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;
using FilterUtility = Infragistics.ReportPlus.DataLayer.Engine.FilterUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// A specification of how to perform a summarization operation on an entity.
	/// </summary>
	public class SummarizationSpec : IDashboardModelObject, IJSONSerializable
	{
        #region Public properties
		public bool HideGrandTotalRow { get; set; }
		public bool HideGrandTotalCol { get; set; }
		public int? AdHocFields { get; set; }
		public List<SummarizationDimensionField> Rows { get; set; }
		public List<SummarizationDimensionField> Columns { get; set; }
		public List<SummarizationValueField> Values { get; set; }
		public List<AdHocExpandedElement> AdHocExpandedElements { get; set; }
		#endregion
		/// <summary>
		/// Not part of the JSON form; only the copy constructor carries it over.
		/// </summary>
		public bool KeepOriginalNameForAggregatedFields { get; set; }



        #region Constructors
		public SummarizationSpec()
		{
			Rows = new List<SummarizationDimensionField>();
			Columns = new List<SummarizationDimensionField>();
			Values = new List<SummarizationValueField>();
			AdHocExpandedElements = new List<AdHocExpandedElement>();
		}

		/// <summary>
		/// The four collections go through CloneList with new target lists, and the two non-JSON
		/// flags are copied last by CopyAdditionalProperties.
		/// </summary>
		public SummarizationSpec(SummarizationSpec other)
		{
			HideGrandTotalRow = other.HideGrandTotalRow;
			HideGrandTotalCol = other.HideGrandTotalCol;
			AdHocFields = other.AdHocFields;
			Rows = CloneListUtils.CloneList(other.Rows, new List<SummarizationDimensionField>());
			Columns = CloneListUtils.CloneList(other.Columns, new List<SummarizationDimensionField>());
			Values = CloneListUtils.CloneList(other.Values, new List<SummarizationValueField>());
			AdHocExpandedElements = CloneListUtils.CloneList(other.AdHocExpandedElements, new List<AdHocExpandedElement>());
			CopyAdditionalProperties(other);
		}

		public SummarizationSpec(IReadOnlyDictionary<string, object> json)
		{
			HideGrandTotalRow = JsonUtility.LoadBool(json, "HideGrandTotalRow");
			HideGrandTotalCol = JsonUtility.LoadBool(json, "HideGrandTotalCol");
			AdHocFields = JsonUtility.LoadOptionalInt(json, "AdHocFields");
			// A missing "Rows" key leaves an empty list rather than null, and the same holds for
			// the other three collections below.
			Rows = new List<SummarizationDimensionField>();
			if (JsonUtility.ContainsKey(json, "Rows"))
			{
				var jsonList = json.GetJsonList("Rows");
				for (var i = 0; i < jsonList.Count; i++)
				{
					// Entries are typed by SummarizationBaseField.FromJson; a null result is
					// skipped, but a result that is not a SummarizationDimensionField makes the
					// cast throw InvalidCastException.
					var row = (SummarizationDimensionField)(object)SummarizationBaseField.FromJson(jsonList[i].GetJsonObject());
					if (row != null)
						Rows.Add(row);
				}
			}
			Columns = new List<SummarizationDimensionField>();
			if (JsonUtility.ContainsKey(json, "Columns"))
			{
				var jsonList = json.GetJsonList("Columns");
				for (var i = 0; i < jsonList.Count; i++)
				{
					var column = (SummarizationDimensionField)(object)SummarizationBaseField.FromJson(jsonList[i].GetJsonObject());
					if (column != null)
						Columns.Add(column);
				}
			}
			Values = new List<SummarizationValueField>();
			if (JsonUtility.ContainsKey(json, "Values"))
			{
				var jsonList = json.GetJsonList("Values");
				for (var i = 0; i < jsonList.Count; i++)
					Values.Add(new SummarizationValueField(jsonList[i].GetJsonObject()));
			}
			AdHocExpandedElements = new List<AdHocExpandedElement>();
			if (JsonUtility.ContainsKey(json, "AdHocExpandedElements"))
			{
				var jsonList = json.GetJsonList("AdHocExpandedElements");
				for (var i = 0; i < jsonList.Count; i++)
					AdHocExpandedElements.Add(new AdHocExpandedElement(jsonList[i].GetJsonObject()));
			}
		}
		#endregion

		#region IDashboardModelObject interface
		public virtual object Clone()
		{
			return new SummarizationSpec(this);
		}

		/// <summary>
		/// Writes the grand-total flags, AdHocFields and the four containers;
		/// KeepOriginalNameForAggregatedFields and OptionalTotals are not written.
		/// </summary>
		public virtual Dictionary<string, object> ToJson()
		{
			var json = new Dictionary<string, object>();
			JsonUtility.SaveBool(json, "HideGrandTotalRow", HideGrandTotalRow);
			JsonUtility.SaveBool(json, "HideGrandTotalCol", HideGrandTotalCol);
			JsonUtility.SaveOptionalInt(json, "AdHocFields", AdHocFields);
			JsonUtility.SaveContainer(json, "Rows", Rows);
			JsonUtility.SaveContainer(json, "Columns", Columns);
			JsonUtility.SaveContainer(json, "Values", Values);
			JsonUtility.SaveContainer(json, "AdHocExpandedElements", AdHocExpandedElements);
			return json;
		}

		public static SummarizationSpec FromJson(IReadOnlyDictionary<string, object> json)
		{
			return new SummarizationSpec(json);
		}
		#endregion

		#region Public methods
		/// <summary>
		/// Delegates the name lookup to DashboardModelUtils.GetValueField; FilterValueFields treats
		/// a null result as no match.
		/// </summary>
		public SummarizationValueField ValueField(string fieldName)
		{
			return DashboardModelUtils.GetValueField(Values, fieldName);
		}

		public List<SummarizationValueField> NonCalculatedValueFields
		{
			get
			{
				// Builds a new list on each access, keeping the order of Values; together with
				// CalculatedValueFields it splits Values by IsCalculated.
				var list = new List<SummarizationValueField>();
				foreach (var field in this.Values)
				{
					if (!field.IsCalculated)
						list.Add(field);
				}
				return list;
			}
		}

		public List<SummarizationValueField> CalculatedValueFields
		{
			get
			{
				var list = new List<SummarizationValueField>();
				foreach (var field in this.Values)
				{
					if (field.IsCalculated)
						list.Add(field);
				}
				return list;
			}
		}

		public static List<string> GetValueFieldNames(List<SummarizationValueField> valueFields)
		{
			// Keeps the input order and any duplicates; for fields named "A", "B" and "A" it
			// returns ["A", "B", "A"].
			var list = new List<string>();
			foreach (var field in valueFields)
			{
				list.Add(field.FieldName);
			}
			return list;
		}

		#endregion
		#region Implementation
		/// <summary>
		/// Copies the two properties that have no JSON form, so Clone keeps them.
		/// </summary>
		private void CopyAdditionalProperties(SummarizationSpec other)
		{
			KeepOriginalNameForAggregatedFields = other.KeepOriginalNameForAggregatedFields;
			OptionalTotals = other.OptionalTotals;            
		}

		/// <summary>
		/// Only pass the fields that are part of the value
		/// </summary>
		public List<Field> FilterValueFields(List<Field> list)
		{
			// Keeps the input order and uses only FieldName; for input fields "Sales", "Region"
			// where only "Sales" is a value field, the result is just "Sales".
			var valueFields = new List<Field>();
			foreach (var field in list)
			{
				if (ValueField(field.FieldName) != null)
					valueFields.Add(field);
			}
			return valueFields;
		}

		/// <summary>
		/// Add a regular field with the given field name to the rows.
		/// </summary>
		public void AddRegularRow(string fieldName)
		{
			// The new field has empty drill-down and expanded lists and a null SortByField.
			var regular = new SummarizationRegularField();
			regular.FieldName = fieldName;
			Rows.Add(regular);            
		}

		public bool OptionalTotals { get; set; }


        /// <summary>
	    /// Returns true if sorting is not None for any Value
	    /// </summary>
	    public bool HasSortingInValues()
	    {
		    // Returns on the first value field whose Sorting is not None; with no value fields the
		    // result is false.
		    foreach (var valueField in this.Values)
		    {
			    if (valueField.Sorting != DashboardSortingType.None)
				    return true;
		    }
		    return false;
	    }

	    /// <summary>
	    /// Returns true if Filter is not empty
	    /// </summary>
	    public bool HasFilteringInValues()
	    {
		    foreach (var valueField in this.Values)
		    {
			    // A null Filter is skipped before FilterUtility is asked whether the filter
			    // actually filters anything.
			    if (valueField.Filter != null && FilterUtility.IsFilterFiltering(valueField.Filter))
				    return true;
		    }
		    return false;
	    }

        /// <summary>
        /// Returns true when some Row or Column has SortField defined
        /// </summary>
        public bool IsSortByFieldUsed()
        {
            // Only a null SortByField counts as unused; an empty string counts as set. Rows are
            // checked before Columns.
            foreach (var row in this.Rows)
                if (row.SortByField != null)
                    return true;
            foreach (var column in this.Columns)
                if (column.SortByField != null)
                    return true;
            return false;
        }

        #endregion
	}
}
