/*
 * Defines the shared base for summarization fields placed on rows or columns. It adds a drill-down
 * element list, an expanded-item list and a sort-by field name to the inherited field data.
 * Instances are built in one of three ways: empty, as a copy of another field, or from a JSON
 * dictionary. Each concrete subclass must write its own ToJson.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
    public abstract class SummarizationDimensionField : SummarizationBaseField
    {
        public abstract override Dictionary<string, object> ToJson();
        public List<string> DrillDownElements { get; set; }
        public List<string> ExpandedItems { get; set; }
        public string SortByField { get; set; }

        /// <summary>
        /// Both lists start empty so callers can add to them without null checks, while SortByField
        /// stays null, which SummarizationSpec.IsSortByFieldUsed treats as not set.
        /// </summary>
        protected SummarizationDimensionField()
        {
            DrillDownElements = new List<string>();
            ExpandedItems = new List<string>();
        }

        protected SummarizationDimensionField(SummarizationDimensionField other) : base(other)
        {
            // Each list is passed to CloneList together with a new empty list, so the copy does
            // not hand back the other field's list objects.
            DrillDownElements = CloneListUtils.CloneList(other.DrillDownElements, new List<string>());
            ExpandedItems = CloneListUtils.CloneList(other.ExpandedItems, new List<string>());
            SortByField = other.SortByField;
        }

        protected SummarizationDimensionField(IReadOnlyDictionary<string, object> json) : base(json)
        {
            DrillDownElements = JsonUtility.LoadStringList(json, "DrillDownElements");
            ExpandedItems = JsonUtility.LoadStringList(json, "ExpandedItems");
            SortByField = JsonUtility.LoadString(json, "SortByField");
        }
    }
}
