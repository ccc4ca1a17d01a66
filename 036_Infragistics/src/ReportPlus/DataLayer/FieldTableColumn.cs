/*
 * Provides table column types that take formatting, conditional formatting and sorting from a
 * model object they wrap instead of storing them: a dashboard Field, a pivot value field or an
 * XMLA element. Each type first lets the base TableColumn read the shared keys, then reads its own
 * members from the same JSON dictionary. ToJson appends those members to the base dictionary, so
 * the key names used in both directions must stay identical. Nested objects are built as the
 * subclass named by their "_type" string, and an unrecognised type leaves that member null.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    public class FieldTableColumn : TableColumn
    {
        public Field SourceField { get; set; }

        public FieldTableColumn()
        {
        }

        public FieldTableColumn(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // SourceField is optional. Without it, the three getters below fall back to null or
            // DashboardSortingType.None.
            if (JsonUtility.ContainsKey(json, "SourceField"))
                this.SourceField = new Field(NativeDataLayerUtility.GetJsonObject(json["SourceField"]));
        }

        public override FormattingSpec Formatting
        {
            get
            {
                if (SourceField != null)
                    return SourceField.Formatting;
                return null;
            }
        }

        public override ConditionalFormattingSpec ConditionalFormatting
        {
            get
            {
                if (SourceField != null)
                    return SourceField.ConditionalFormatting;
                return null;
            }
        }

        public override DashboardSortingType Sorting
        {
            get
            {
                if (SourceField != null)
                    return SourceField.Sorting;
                return DashboardSortingType.None;
            }
        }

        public override Dictionary<string, object> ToJson()
        {
            Dictionary<string, object> jsonObject = base.ToJson();
            JsonUtility.SaveJsonObject(jsonObject, "SourceField", SourceField);
            return jsonObject;
        }
    }

    /// <summary>
    /// A column whose value comes from the expression of its SourceField; the type of the computed
    /// result is kept separately in ResultType.
    /// </summary>
    public class ComputedColumn : FieldTableColumn
    {
        public DashboardDataType ResultType { get; set; }

        public ComputedColumn() : base()
        {
        }

        public ComputedColumn(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            this.ResultType = DashboardEnumDeserialization.ReadDataType(JsonUtility.LoadString(json, "ResultType"));
        }

        public string Expression
        {
            // Requires SourceField to be set, because unlike the formatting getters above it has
            // no null fallback.
            get { return SourceField.Expression; }
        }

        public override Dictionary<string, object> ToJson()
        {
            Dictionary<string, object> jsonObject = base.ToJson();
            // ResultType is written as the same string form that the JSON constructor reads back
            // through ReadDataType.
            jsonObject["ResultType"] = DashboardEnumSerialization.WriteDataType(ResultType);
            return jsonObject;
        }
    }

    /// <summary>
    /// A pivot dimension column. HierarchyName is the dimension field's FieldName, or null when no
    /// dimension field was loaded.
    /// </summary>
    public class PivotDimensionColumn : FieldTableColumn, IHierarchyColumn
    {
        public SummarizationDimensionField DimensionField { get; set; }

        public PivotDimensionColumn() : base()
        {
        }

        public string HierarchyName
        {
            get { return DimensionField != null ? DimensionField.FieldName : null; }
        }

        public PivotDimensionColumn(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            if (JsonUtility.ContainsKey(json, "DimensionField"))
            {
                var dimFieldJson = NativeDataLayerUtility.GetJsonObject(json["DimensionField"]);
                string dimFieldName = JsonUtility.LoadString(dimFieldJson, "_type");
                // Only the date and regular summarization kinds are recognised; any other "_type"
                // leaves DimensionField null, and HierarchyName then returns null.
                if (dimFieldName == "SummarizationDateFieldType")
                    DimensionField = new SummarizationDateField(dimFieldJson);
                else if (dimFieldName == "SummarizationRegularFieldType")
                    DimensionField = new SummarizationRegularField(dimFieldJson);
            }
        }

        public override Dictionary<string, object> ToJson()
        {
            Dictionary<string, object> jsonObject = base.ToJson();
            JsonUtility.SaveJsonObject(jsonObject, "DimensionField", DimensionField);
            return jsonObject;
        }

        public override FormattingSpec Formatting
        {
            get
            {
                // A date dimension's own DateFormatting takes precedence. Otherwise, including for
                // a regular dimension field, formatting comes from SourceField through the base
                // getter.
                if (DimensionField is SummarizationDateField && ((SummarizationDateField)DimensionField).DateFormatting != null)
                    return ((SummarizationDateField)DimensionField).DateFormatting;
                return base.Formatting;
            }
        }
    }

    /// <summary>
    /// A pivot measure column. Its formatting and sorting come from ValueField rather than from
    /// SourceField.
    /// </summary>
    public class PivotMeasureColumn : FieldTableColumn
    {
        public SummarizationValueField ValueField { get; set; }
        public bool IsTotalColumn { get; set; }

        public PivotMeasureColumn()
        {
        }

        public PivotMeasureColumn(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            if (JsonUtility.ContainsKey(json, "ValueField"))
            {
                ValueField = new SummarizationValueField(NativeDataLayerUtility.GetJsonObject(json["ValueField"]));
                // IsTotalColumn is read only inside this branch, so without a "ValueField" key it
                // stays false even when the JSON has "IsTotalColumn" set to true.
                IsTotalColumn = JsonUtility.LoadBool(json, "IsTotalColumn");
            }
        }

        public override FormattingSpec Formatting
        {
            // These three getters have no null fallback and require ValueField to be set, unlike
            // the SourceField-based getters they override.
            get { return ValueField.Formatting; }
        }

        public override ConditionalFormattingSpec ConditionalFormatting
        {
            get { return ValueField.ConditionalFormatting; }
        }

        public override DashboardSortingType Sorting
        {
            get { return ValueField.Sorting; }
        }

        public override Dictionary<string, object> ToJson()
        {
            Dictionary<string, object> jsonObject = base.ToJson();
            JsonUtility.SaveJsonObject(jsonObject, "ValueField", ValueField);
            JsonUtility.SaveBool(jsonObject, "IsTotalColumn", IsTotalColumn);
            return jsonObject;
        }
    }

    /// <summary>
    /// A dimension column whose DimensionField is expected to be a date field, exposing it and its
    /// date aggregation with the type already cast.
    /// </summary>
    public class PivotDateDimensionColumn : PivotDimensionColumn
    {
        public PivotDateDimensionColumn() : base()
        { }

        public PivotDateDimensionColumn(IReadOnlyDictionary<string, object> json)
            : base(json)
        { }

        public SummarizationDateField DateField
        {
            // The cast throws InvalidCastException when DimensionField is a regular field, and
            // DateAggregation throws NullReferenceException when DimensionField is null.
            get { return (SummarizationDateField)DimensionField; }
        }

        public DashboardDateAggregationType DateAggregation
        {
            get { return DateField.DateAggregationType; }
        }
    }

    /// <summary>
    /// A dimension column that also carries two level counts. They are read as ints and written
    /// straight into the JSON dictionary.
    /// </summary>
    public class PivotAdhocColumn : PivotDimensionColumn
    {
        public int LevelsCount { get; set; }
        public int DrillDownLevels { get; set; }

        public PivotAdhocColumn() : base()
        {
        }

        public PivotAdhocColumn(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            LevelsCount = JsonUtility.LoadInt(json, "LevelsCount");
            DrillDownLevels = JsonUtility.LoadInt(json, "DrillDownLevels");
        }

        public override Dictionary<string, object> ToJson()
        {
            Dictionary<string, object> jsonObject = base.ToJson();
            jsonObject["LevelsCount"] = LevelsCount;
            jsonObject["DrillDownLevels"] = DrillDownLevels;
            return jsonObject;
        }
    }

    /// <summary>
    /// Derives directly from TableColumn rather than FieldTableColumn, so Formatting stays null
    /// from the base, while Sorting comes from SourceElement.
    /// </summary>
    public class XmlaHierarchyColumn : TableColumn, IHierarchyColumn
    {
        public XmlaDimensionElement SourceElement { get; set; }
        public bool IsDrillUpEnabled { get; set; }
        public int LevelsCount { get; set; }
        public List<XmlaHierarchyLevel> Levels { get; set; }

        public XmlaHierarchyColumn() : base()
        {
        }

        public string HierarchyName { get { return SourceElement != null ? SourceElement.UniqueName : null; } }

        public XmlaHierarchyColumn(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            if (JsonUtility.ContainsKey(json, "SourceElement"))
            {
                var elemJson = NativeDataLayerUtility.GetJsonObject(json["SourceElement"]);
                string elemType = JsonUtility.LoadString(elemJson, "_type");
                // Four element kinds are recognised: dimension, hierarchy, hierarchy level and
                // set. Any other type leaves SourceElement null, so Sorting returns None and
                // HierarchyName returns null.
                if (elemType == "XmlaDimensionType")
                    SourceElement = new XmlaDimension(elemJson);
                else if (elemType == "XmlaHierarchyType")
                    SourceElement = new XmlaHierarchy(elemJson);
                else if (elemType == "XmlaHierarchyLevelType")
                    SourceElement = new XmlaHierarchyLevel(elemJson);
                else if (elemType == "XmlaSetType")
                    SourceElement = new XmlaSet(elemJson);
            }

            IsDrillUpEnabled = JsonUtility.LoadBool(json, "IsDrillUpEnabled");
            LevelsCount = JsonUtility.LoadInt(json, "LevelsCount");
            // Levels stays null when the key is absent, so code that reads it must expect null and
            // not an empty list.
            if (JsonUtility.ContainsKey(json, "Levels"))
            {
                var levelsJson = NativeDataLayerUtility.GetJsonList(json, "Levels");
                int count = levelsJson.Count;
                Levels = new List<XmlaHierarchyLevel>();
                // Each entry is converted through GetJsonObject and wrapped as an
                // XmlaHierarchyLevel, keeping the order of the JSON list.
                for (int i = 0; i < count; ++i)
                    Levels.Add(new XmlaHierarchyLevel(NativeDataLayerUtility.GetJsonObject(levelsJson[i])));
            }
        }

        public override DashboardSortingType Sorting
        {
            get
            {
                if (SourceElement != null)
                    return SourceElement.Sorting;
                return DashboardSortingType.None;
            }
        }

        public override Dictionary<string, object> ToJson()
        {
            Dictionary<string, object> jsonObject = base.ToJson();
            JsonUtility.SaveJsonObject(jsonObject, "SourceElement", SourceElement);
            jsonObject["IsDrillUpEnabled"] = IsDrillUpEnabled;
            jsonObject["LevelsCount"] = LevelsCount;
            JsonUtility.SaveContainer(jsonObject, "Levels", Levels);
            return jsonObject;
        }
    }
}
