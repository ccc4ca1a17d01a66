/*
 * Implements the concrete row or column field for summarizations. It adds no state of its own, so
 * its constructors only forward to SummarizationDimensionField; it also supplies Clone and the
 * JSON writer.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
    public class SummarizationRegularField : SummarizationDimensionField, IDashboardModelObject, IJSONSerializable
    {
        public SummarizationRegularField()
        {
        }

        public SummarizationRegularField(SummarizationRegularField other) : base(other)
        {
        }

        public SummarizationRegularField(IReadOnlyDictionary<string, object> json) : base(json)
        {
        }

        /// <summary>
        /// Goes through the copy constructor, so the drill-down and expanded lists come from
        /// CloneList and SortByField is carried over.
        /// </summary>
        public virtual object Clone()
        {
            return new SummarizationRegularField(this);
        }

        /// <summary>
        /// The "_type" entry names the concrete class; SummarizationSpec's JSON constructor reads
        /// row and column entries back through SummarizationBaseField.FromJson and casts them to
        /// SummarizationDimensionField.
        /// </summary>
        public override Dictionary<string, object> ToJson()
        {
            var json = new Dictionary<string, object>();
            JsonUtility.SaveObject(json, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(json, "FieldName", FieldName);
            JsonUtility.SaveObject(json, "Description", Description);
            JsonUtility.SaveStringList(json, "DrillDownElements", DrillDownElements);
            JsonUtility.SaveStringList(json, "ExpandedItems", ExpandedItems);
            JsonUtility.SaveObject(json, "SortByField", SortByField);
            return json;
        }
    }
}
