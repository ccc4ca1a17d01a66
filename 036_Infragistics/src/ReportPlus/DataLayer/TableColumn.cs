/*
 * Describes a column by name, label, data type and a typed attribute dictionary. Formatting,
 * conditional formatting and sorting default to none here and are overridden by subclasses. ToJson
 * writes the runtime class name under "_type", so readers can rebuild the matching subclass.
 * Features are boolean attributes stored under a "Feature." prefix.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer
{
    public class TableColumn
    {
        /// <summary>
        /// For example, AddFeature(FeatureOutliers) sets the attribute "Feature.FeatureOutliers" to
        /// true, and HasFeature with the same argument then returns true.
        /// </summary>
        private const string FeaturePrefix = "Feature.";

        public const string FeatureForecastValue = "FeatureForecastValue";
        public const string FeatureForecastLowerBound = "FeatureForecastLower";
        public const string FeatureForecastUpperBound = "FeatureForecastUpper";
        public const string FeatureOutliers = "FeatureOutliers";

        public const string AttributeReferencedColumn = "ReferencedColumn";

        public string Name { get; set; }
        public string Label { get; set; }
        public DashboardDataType Type { get; set; }
        public NativeTypedDictionary Attributes { get; set; }

        public TableColumn()
        {
            Attributes = new NativeTypedDictionary();
        }

        public TableColumn(TableColumn other)
        {
            this.Name = other.Name;
            this.Label = other.Label;
            this.Type = other.Type;
            this.Attributes = CloneUtils.CloneDictionary(other.Attributes);
        }

        public TableColumn(IReadOnlyDictionary<string, object> json)
        {
            this.Name = JsonUtility.LoadString(json, "Name");
            this.Label = JsonUtility.LoadString(json, "Label");
            this.Type = DashboardEnumDeserialization.ReadDataType(JsonUtility.LoadString(json, "Type"));
            this.Attributes = JsonUtility.LoadTypedDictionary(json, "Attributes");
            // A null result from the loader is replaced with an empty dictionary, so HasFeature
            // and AddFeature can rely on Attributes being non-null.
            if (this.Attributes == null)
                this.Attributes = new NativeTypedDictionary();
        }

        public virtual FormattingSpec Formatting
        {
            get { return null; }
        }

        public virtual ConditionalFormattingSpec ConditionalFormatting
        {
            get { return null; }
        }

        public virtual DashboardSortingType Sorting
        {
            get { return DashboardSortingType.None; }
        }

        public bool HasFeature(string feature)
        {
            string featureAttribute = FeaturePrefix + feature;
            // A feature counts only when its key exists and its value is true, so an attribute
            // explicitly set to false reads the same as a missing one.
            return Attributes.ContainsKey(featureAttribute) && Attributes.GetBoolValue(featureAttribute);
        }

        public void AddFeature(string feature)
        {
            Attributes.SetBoolValue(FeaturePrefix + feature, true);
        }

        public virtual Dictionary<string, object> ToJson()
        {
            var jsonObject = new Dictionary<string, object>();
            JsonUtility.SaveObject(jsonObject, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(jsonObject, "Name", this.Name);
            JsonUtility.SaveObject(jsonObject, "Label", this.Label);
            JsonUtility.SaveObject(jsonObject, "Type", DashboardEnumSerialization.WriteDataType(this.Type));
            FormattingSpec formatting = Formatting;
            // Only Formatting is written, and only when present; ConditionalFormatting and Sorting
            // are not saved by this method.
            if (formatting != null)
                jsonObject["Formatting"] = ((IDashboardModelObject) formatting).ToJson();
            JsonUtility.SaveContainer(jsonObject, "Attributes", Attributes);
            return jsonObject; 
        }
    }
}
