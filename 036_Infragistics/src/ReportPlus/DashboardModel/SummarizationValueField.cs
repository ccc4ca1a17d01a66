/*
 * Models one summarized value: the aggregated field with its label, aggregation type, sorting,
 * calculated expression, formatting, conditional formatting, filter and user caption. Instances
 * come from defaults, from a copy that clones the nested formatting and filter objects, or from a
 * JSON dictionary. ToJson writes the same keys that the JSON constructor reads, converting the
 * enums to strings and back.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// An field which can appear in a summarization and will be for creating a summarized value.
	/// It is assumed that these fields can consume more than one underlying raw data field.
	/// </summary>
	public class SummarizationValueField : SummarizationBaseField, IDashboardModelObject, IJSONSerializable
	{
		#region Public properties
		public string FieldLabel { get; set; }
		public bool IsHidden { get; set; }
		public DashboardAggregationType AggregationType { get; set; }
		public DashboardSortingType Sorting { get; set; }
		public bool IsCalculated { get; set; }
		public string Expression { get; set; }
		public FormattingSpec Formatting { get; set; }
		public FormattingSpec MetadataFormatting { get; set; }
		public ConditionalFormattingSpec ConditionalFormatting { get; set; }
		public Filter Filter { get; set; }
		public string UserCaption { get; set; }
		#endregion




		#region Constructors
		public SummarizationValueField()
		{
			// A new field defaults to Sum with no sorting, which is what
			// SummarizationSpec.HasSortingInValues treats as unsorted.
			AggregationType = DashboardAggregationType.Sum;
			Sorting = DashboardSortingType.None;
		}

		public SummarizationValueField(SummarizationValueField other) : base(other)
		{
			FieldLabel = other.FieldLabel;
			IsHidden = other.IsHidden;
			AggregationType = other.AggregationType;
			Sorting = other.Sorting;
			IsCalculated = other.IsCalculated;
			Expression = other.Expression;
			// The nested formatting, conditional-formatting and filter objects are cloned through
			// CloneUtils.CloneObject, so the copy does not share them with the original; the
			// string properties are assigned directly.
			Formatting = (FormattingSpec)CloneUtils.CloneObject(other.Formatting);
			MetadataFormatting = (FormattingSpec)CloneUtils.CloneObject(other.MetadataFormatting);
			ConditionalFormatting = (ConditionalFormattingSpec)CloneUtils.CloneObject(other.ConditionalFormatting);
			Filter = (Filter)CloneUtils.CloneObject(other.Filter);
			UserCaption = other.UserCaption;
		}

		public SummarizationValueField(IReadOnlyDictionary<string, object> json) : base(json)
		{
			FieldLabel = JsonUtility.LoadString(json, "FieldLabel");
			IsHidden = JsonUtility.LoadBool(json, "IsHidden");
			// The enums are stored as strings and converted back by DashboardEnumDeserialization,
			// matching the DashboardEnumSerialization calls in ToJson.
			AggregationType = DashboardEnumDeserialization.ReadAggregationType(JsonUtility.LoadString(json, "AggregationType"));
			Sorting = DashboardEnumDeserialization.ReadSortingType(JsonUtility.LoadString(json, "Sorting"));
			IsCalculated = JsonUtility.LoadBool(json, "IsCalculated");
			Expression = JsonUtility.LoadString(json, "Expression");
			// Optional nested objects are built only when their key is present; otherwise they
			// stay null, and HasFilteringInValues skips a null Filter.
			if (JsonUtility.ContainsKey(json, "Formatting"))
				Formatting = FormattingSpec.FromJson(json["Formatting"].GetJsonObject());
			if (JsonUtility.ContainsKey(json, "MetadataFormatting"))
				MetadataFormatting = FormattingSpec.FromJson(json["MetadataFormatting"].GetJsonObject());
			if (JsonUtility.ContainsKey(json, "ConditionalFormatting"))
				ConditionalFormatting = new ConditionalFormattingSpec(json["ConditionalFormatting"].GetJsonObject());
			if (JsonUtility.ContainsKey(json, "Filter"))
				Filter = DashboardModel.Filter.FromJson(json["Filter"].GetJsonObject());
			UserCaption = JsonUtility.LoadString(json, "UserCaption");
		}
		#endregion

		#region IDashboardModelObject interface
		/// <summary>
		/// Goes through the copy constructor, so the nested formatting and filter objects are
		/// cloned as well.
		/// </summary>
		public virtual object Clone()
		{
			return new SummarizationValueField(this);
		}

		/// <summary>
		/// The "_type" entry records the concrete class, and each key matches the one the JSON
		/// constructor reads.
		/// </summary>
		public override Dictionary<string, object> ToJson()
		{
			var json = new Dictionary<string, object>();
			JsonUtility.SaveObject(json, "_type", JsonUtility.GetClassTypeName(this));
			JsonUtility.SaveObject(json, "FieldName", FieldName);
			JsonUtility.SaveObject(json, "Description", Description);
			JsonUtility.SaveObject(json, "FieldLabel", FieldLabel);
			JsonUtility.SaveBool(json, "IsHidden", IsHidden);
			JsonUtility.SaveObject(json, "AggregationType", DashboardEnumSerialization.WriteAggregationType(AggregationType));
			JsonUtility.SaveObject(json, "Sorting", DashboardEnumSerialization.WriteSortingType(Sorting));
			JsonUtility.SaveBool(json, "IsCalculated", IsCalculated);
			JsonUtility.SaveObject(json, "Expression", Expression);
			JsonUtility.SaveJsonObject(json, "Formatting", Formatting);
			JsonUtility.SaveJsonObject(json, "MetadataFormatting", MetadataFormatting);
			JsonUtility.SaveJsonObject(json, "ConditionalFormatting", ConditionalFormatting);
			JsonUtility.SaveJsonObject(json, "Filter", Filter);
			JsonUtility.SaveObject(json, "UserCaption", UserCaption);
			return json;
		}
        #endregion
	}
}
