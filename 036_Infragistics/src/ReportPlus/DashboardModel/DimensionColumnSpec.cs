/*
 * Describes one dimension column backed by up to three sources: an XMLA dimension element, a
 * tabular field and a summarization field. Each overridden property picks its source in a fixed
 * order, and that order differs between members. Getters fall back to a default when none of their
 * sources is set, and setters with no usable source drop the value. The copy constructor
 * deep-clones every source, the JSON constructor rebuilds only the nested objects whose keys are
 * present, and ToJson writes the type tag plus the summarization field and XMLA element.
 */
using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Specifies a single dimension attribute
    /// </summary>
    public class DimensionColumnSpec : BaseColumnSpec, IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// Specifies the dimension field used in the summarization process. It is either a SummarizationFieldHierarchy or a SummarizationLevelField.
        /// </summary>
        public SummarizationDimensionField SummarizationField { get; set; }

        /// <summary>
        /// The Xmla dimension element referred by the column spec.
        /// </summary>
        public XmlaDimensionElement XmlaElement { get; set; }

        /// <summary>
        /// Default constructor
        /// </summary>
        public DimensionColumnSpec() { }

        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public DimensionColumnSpec(DimensionColumnSpec other)
            : base(other)
        {
            // Nested objects are cloned rather than shared, so edits on the copy do not reach the
            // source spec.
            SummarizationField = (SummarizationDimensionField)DataLayer.CloneUtils.CloneObject(other.SummarizationField);
            XmlaElement = (XmlaDimensionElement)DataLayer.CloneUtils.CloneObject(other.XmlaElement);
            // Runs after the base copy and the nested clones, and copies Location and a cloned
            // TabularField.
            CopyAdditionalProperties(other);
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public DimensionColumnSpec(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // A missing key leaves the property null. SummarizationBaseField.FromJson returns the
            // base type, so the explicit cast throws InvalidCastException if the JSON describes a
            // non-dimension field.
            if (DataLayer.JsonUtility.ContainsKey(json, "SummarizationField")) SummarizationField = (SummarizationDimensionField)SummarizationBaseField.FromJson(DataLayer.NativeDataLayerUtility.GetJsonObject(json["SummarizationField"]));
            if (DataLayer.JsonUtility.ContainsKey(json, "XmlaElement")) XmlaElement = XmlaDimensionElement.FromJson(DataLayer.NativeDataLayerUtility.GetJsonObject(json["XmlaElement"]));
        }

        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone() { return new DimensionColumnSpec(this); }

        /// <summary>
        /// Serializes the DimensionColumnSpec to JSON
        /// </summary>
        /// <returns></returns>
        public override System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> dataSpecJson = new System.Collections.Generic.Dictionary<string, object>();
            DataLayer.JsonUtility.SaveObject(dataSpecJson, "_type", DataLayer.JsonUtility.GetClassTypeName(this));
            // These keys match the ones the JSON constructor reads back.
            DataLayer.JsonUtility.SaveJsonObject(dataSpecJson, "SummarizationField", SummarizationField);
            DataLayer.JsonUtility.SaveJsonObject(dataSpecJson, "XmlaElement", XmlaElement);
            return dataSpecJson;
        }

        /// <summary>
        /// Builds a tabular-backed spec. XmlaElement stays null, so the getters take their tabular
        /// or summarization branches.
        /// </summary>
        public DimensionColumnSpec(string location, Model.Field field, SummarizationDimensionField dimensionField)
        {
            Location = location;
            TabularField = field;
            SummarizationField = dimensionField;
        }

        /// <summary>
        /// Builds an XMLA-backed spec. TabularField and SummarizationField stay null.
        /// </summary>
        public DimensionColumnSpec(string location, XmlaDimensionElement dimensionElement)
        {
            Location = location;
            XmlaElement = dimensionElement;
        }

        /// <summary>
        /// Copies additional properties
        /// </summary>
        /// <param name="other"></param>
        private void CopyAdditionalProperties(DimensionColumnSpec other)
        {
            Location = other.Location;
            // Clone() keeps later edits to the copy's field away from the original; a null field
            // stays null.
            TabularField = other.TabularField == null ? null : (Model.Field)other.TabularField.Clone();
        }

        /// <summary>
        /// Checks XmlaElement caption, then TabularField name, then SummarizationField name. For a
        /// spec from the tabular constructor this returns TabularField.FieldName, even though
        /// SummarizationField is also set.
        /// </summary>
        public override string Name
        {
            get
            {
                if (XmlaElement != null)
                    return XmlaElement.Caption;
                if (TabularField != null)
                    return TabularField.FieldName;
                if (SummarizationField != null)
                    return SummarizationField.FieldName;
                return null;
            }
        }

        /// <summary>
        /// For XMLA, a null or empty UserCaption falls back to Caption. Tabular fields use the
        /// display-name helper.
        /// </summary>
        public override string Label
        {
            get
            {
                if (XmlaElement != null)
                {
                    if (StringIsNullOrEmpty(XmlaElement.UserCaption))
                        return XmlaElement.Caption;

                    return XmlaElement.UserCaption;
                }
                if (TabularField != null)
                    return DataLayer.DashboardModelUtils.GetFieldDisplayName(TabularField);
                if (SummarizationField != null)
                    return SummarizationField.FieldName;
                return null;
            }
            // The setter checks TabularField before XmlaElement, the reverse of the getter. With
            // neither source set, the value is dropped.
            set
            {
                if (TabularField != null) TabularField.FieldLabel = value;
                else if (XmlaElement != null) XmlaElement.UserCaption = value;
            }
        }

        /// <summary>
        /// A tabular field without metadata yields null. For XMLA, a blank metadata description
        /// falls back to the hierarchy description, but only when the element is an XmlaHierarchy.
        /// </summary>
        public override string Description
        {
            get
            {
                if (TabularField != null)
                    return TabularField.Metadata != null ? TabularField.Metadata.Description : null;
                if (XmlaElement != null)
                {
                    return (XmlaElement.Metadata != null && !CPStringUtility.IsBlank(XmlaElement.Metadata.Description)) ? XmlaElement.Metadata.Description
                        : (XmlaElement is XmlaHierarchy) ? ((XmlaHierarchy)XmlaElement).Description : null;
                }
                if (SummarizationField != null)
                    return SummarizationField.Description;
                return null;
            }
        }

        /// <summary>
        /// An XMLA Date dimension maps to Date and any other dimension to String, and with no
        /// source the type is String. The setter ignores the value.
        /// </summary>
        public override DashboardDataType Type
        {
            get
            {
                if (TabularField != null)
                    return TabularField.FieldType;
                if (XmlaElement != null)
                    return XmlaElement.DimensionType == DashboardXmlaDimensionEnumType.Date ? DashboardDataType.Date : DashboardDataType.String;
                return DashboardDataType.String;
            }
            set
            {
            }
        }

        /// <summary>
        /// Always mirrors Type, so both change together.
        /// </summary>
        public override DashboardDataType DisplayType
        {
            get { return Type; }
        }

        /// <summary>
        /// Checks SummarizationField first, then XmlaElement. A spec holding only a TabularField
        /// returns null.
        /// </summary>
        public override string Identifier
        {
            get
            {
                if (SummarizationField != null)
                    return SummarizationField.FieldName;
                if (XmlaElement != null)
                    return XmlaElement.UniqueName;
                return null;
            }
        }

        /// <summary>
        /// Always reports Auto, and assignments are discarded.
        /// </summary>
        public override DashboardAggregationType Aggregation
        {
            get { return DashboardAggregationType.Auto; }
            set
            {
            }
        }

        /// <summary>
        /// The start month of the fiscal year.
        /// </summary>
        public override int DateFiscalYearStartMonth
        {
            // Checks XMLA first, then tabular settings that are DateTimeFieldSettings. Any other
            // case yields 0.
            get
            {
                if (XmlaElement != null)
                    return XmlaElement.DateFiscalYearStartMonth;
                if (TabularField != null &&
                    TabularField.Settings is DateTimeFieldSettings)
                    return ((DateTimeFieldSettings)TabularField.Settings).DateFiscalYearStartMonth;
                return 0;
            }
            set
            {
                if (TabularField != null)
                {
                    // Replaces non-date settings with a fresh DateTimeFieldSettings, discarding
                    // the previous settings object, so the assignment works on any tabular field.
                    if (!(TabularField.Settings is DateTimeFieldSettings))
                        TabularField.Settings = new DateTimeFieldSettings();
                    ((DateTimeFieldSettings)TabularField.Settings).DateFiscalYearStartMonth = value;
                }
                else if (XmlaElement != null)
                {
                    XmlaElement.DateFiscalYearStartMonth = value;
                }
            }
        }

        /// <summary>
        /// Only a SummarizationDateField or an XMLA element carry a date aggregation. Otherwise
        /// Year is reported and assignments are dropped.
        /// </summary>
        public override DashboardDateAggregationType DateAggregation
        {
            get
            {
                if (SummarizationField is SummarizationDateField)
                    return ((SummarizationDateField)SummarizationField).DateAggregationType;
                if (XmlaElement != null)
                    return XmlaElement.DateAggregationType;
                return DashboardDateAggregationType.Year;
            }
            set
            {
                if (SummarizationField is SummarizationDateField) ((SummarizationDateField)SummarizationField).DateAggregationType = value;
                else if (XmlaElement != null) XmlaElement.DateAggregationType = value;
            }
        }

        public override Model.Filter Filter
        {
            get
            {
                // An XMLA element with no XmlaFilter yields null rather than creating one;
                // creation happens only in the setter.
                if (TabularField != null) return TabularField.Filter;
                if (XmlaElement != null)
                {
                    if (XmlaElement.XmlaFilter != null)
                        return XmlaElement.XmlaFilter.Filter;
                    return null;
                }
                return null;
            }
            set
            {
                if (TabularField != null)
                {
                    TabularField.Filter = value;
                    // Returning here keeps a tabular spec from also creating an XMLA filter.
                    return;
                }
                if (XmlaElement != null)
                {
                    // The filter wrapper is created lazily on first assignment. Its DataType and
                    // UniqueName are taken from the element using the same Date/String rule as
                    // Type; an existing wrapper keeps its values.
                    if (XmlaElement.XmlaFilter == null)
                    {
                        XmlaElement.XmlaFilter = new XmlaFilter();
                        XmlaElement.XmlaFilter.DataType = XmlaElement.DimensionType == DashboardXmlaDimensionEnumType.Date ? DashboardDataType.Date : DashboardDataType.String;
                        XmlaElement.XmlaFilter.UniqueName = XmlaElement.UniqueName;
                    }
                    XmlaElement.XmlaFilter.Filter = value;
                }
            }
        }

        /// <summary>
        /// Date formatting of a SummarizationDateField takes priority over the tabular field's
        /// formatting.
        /// </summary>
        public override FormattingSpec Formatting
        {
            get
            {
                if (SummarizationField is SummarizationDateField)
                    return ((SummarizationDateField)SummarizationField).DateFormatting;
                if (TabularField != null)
                    return TabularField.Formatting;
                return null;
            }
            set
            {
                // Only a DateFormattingSpec goes to the date field. For example, a plain
                // FormattingSpec on a spec with both a date summarization field and a tabular
                // field is stored on TabularField, while the getter keeps returning the date
                // formatting.
                if (SummarizationField is SummarizationDateField && value is DateFormattingSpec) ((SummarizationDateField)SummarizationField).DateFormatting = (DateFormattingSpec)value;
                else if (TabularField != null) TabularField.Formatting = value;
            }
        }

        /// <summary>
        /// Only tabular fields hold conditional formatting. XMLA specs return null and ignore
        /// assignments.
        /// </summary>
        public override ConditionalFormattingSpec ConditionalFormatting
        {
            get
            {
                if (TabularField != null)
                    return TabularField.ConditionalFormatting;
                return null;
            }
            set
            {
                if (TabularField != null) TabularField.ConditionalFormatting = value;
            }
        }

        /// <summary>
        /// Checks TabularField, then XmlaElement, with None as the default.
        /// </summary>
        public override DashboardSortingType Sorting
        {
            get
            {
                if (TabularField != null) return TabularField.Sorting;
                if (XmlaElement != null) return XmlaElement.Sorting;
                return DashboardSortingType.None;
            }
            set
            {
                if (TabularField != null) TabularField.Sorting = value;
                else if (XmlaElement != null) XmlaElement.Sorting = value;
            }
        }


        /// <summary>
        /// Available only through SummarizationField, so XMLA-only specs return null and drop
        /// assignments.
        /// </summary>
        public override string SortByField
        {
            get
            {
                if (SummarizationField != null)
                    return SummarizationField.SortByField;
                return null;
            }
            set
            {
                if (SummarizationField != null)
                    SummarizationField.SortByField = value;
            }
        }

        /// <summary>
        /// IsHidden, IsCalculated and Expression below are fixed values for dimension columns, and
        /// their setters discard input.
        /// </summary>
        public override bool IsHidden
        {
            get { return false; }
            set
            {
            }
        }

        public override bool IsCalculated
        {
            get { return false; }
            set
            {
            }
        }

        public override string Expression
        {
            get { return null; }
            set
            {
            }
        }

        /// <summary>
        /// True only when an XMLA element sorts by label. Other specs return false and ignore
        /// assignments.
        /// </summary>
        public override bool SortByCaption
        {
            get { return XmlaElement != null && XmlaElement.FieldSortingByLabel; }
            set { if (XmlaElement != null) XmlaElement.FieldSortingByLabel = value; }
        }

        /// <summary>
        /// The getter reads XMLA first, but the setter writes tabular first.
        /// </summary>
        public override string UserCaption
        {
            get
            {
                if (XmlaElement != null)
                    return XmlaElement.UserCaption;
                if (TabularField != null)
                    return TabularField.UserCaption;
                return null;
            }
            set
            {
                if (TabularField != null)
                    TabularField.UserCaption = value;
                else if (XmlaElement != null)
                    XmlaElement.UserCaption = value;
            }
        }

        public override string DisplayCaption
        {
            get
            {
                // Goes through the UserCaption getter, so the XMLA caption wins when both sources
                // exist. A whitespace-only caption counts as blank and falls through to the
                // tabular display name or the XMLA DisplayCaption.
                if (UserCaption != null && !CPStringUtility.IsBlank(UserCaption))
                    return UserCaption;
                if (TabularField != null)
                    return DataLayer.DashboardModelUtils.GetFieldDisplayName(TabularField);
                if (XmlaElement != null)
                    return XmlaElement.DisplayCaption;
                return null;
            }
        }
    }
}
