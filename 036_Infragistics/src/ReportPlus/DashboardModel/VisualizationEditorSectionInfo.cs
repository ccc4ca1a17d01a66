/*
 * Describes one section of a visualization editor: its size limits, its localization keys and
 * which field data types it accepts. The constructor fixes the section id and the aggregation,
 * hierarchy, date-only and XMLA flags, which have private setters. The string-only and
 * numeric-only flags, the keys and SectionTypes are set later through public setters.
 * IsTypeSupported reads these flags to accept or reject a field type.
 */
namespace Infragistics.ReportPlus.DashboardModel
{
    public class VisualizationEditorSectionInfo
    {
        public int MinSize { get; set; }
        public int MaxSize { get; private set;}        
        public string SectionId { get; private set; }
        public bool NumericAggregationAllowed { get; private set; }
        public bool DateAggregationAllowed { get; private set; }
        public bool HierarchyAllowed { get; private set; }
        public bool IsDateOnly { get; private set; }
        public bool IsXmla { get; private set; }
        public string SectionLocalizationKey { get; set; }
        public bool IsStringOnly { get; set; }
        public bool IsNumericOnly { get; set; }
        public string PlaceholderLocalizationKey { get; set; }

        public bool ShowSectionHeader { get; set; }
        public CPList SectionTypes { get; set; }

        public VisualizationEditorSectionInfo(string section, int sizeLimit, bool numeric, bool hierarchy, bool dateOnly, bool dateAggregation, bool xmla)
        {
            // A new section has no minimum size, uses its section id as its localization key and
            // shows its header until a caller changes these.
            MinSize = 0;
            SectionId = section;
            MaxSize = sizeLimit;
            NumericAggregationAllowed = numeric;
            HierarchyAllowed = hierarchy;
            IsDateOnly = dateOnly;
            IsXmla = xmla;
            DateAggregationAllowed = dateAggregation;

            SectionLocalizationKey = section;
            ShowSectionHeader = true;
        }

        /// <summary>
        /// The checks run in a fixed order and the first flag that is set decides: XMLA, then
        /// date-only, then string-only, then numeric-only; with none set, every type is accepted.
        /// For example, an XMLA section without numeric aggregation accepts Date and rejects
        /// Number, even if IsNumericOnly is also set.
        /// </summary>
        public bool IsTypeSupported(DashboardDataType fieldType)
        {
            if (this.IsXmla)
            {
                // In XMLA sections the numeric aggregation flag splits field types in two: only
                // Number when it is set, and everything except Number when it is not.
                if (this.NumericAggregationAllowed)
                {
                    return fieldType == DashboardDataType.Number;
                }
                else
                {
                    return fieldType != DashboardDataType.Number;
                }
            }
            else if (this.IsDateOnly)
            {
                switch (fieldType)
                {
                    case DashboardDataType.Date:
                    case DashboardDataType.Time:
                    case DashboardDataType.DateTime:
                        return true;
                    default:
                        return false;
                }
            }
            else if (this.IsStringOnly)
            {
                return fieldType == DashboardDataType.String;
            }
            else if (this.IsNumericOnly)
            {
                return fieldType == DashboardDataType.Number;
            }

            return true;
        }
    }
}
