using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Determines a date group filter
    /// </summary>
    public class DateRange : IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// Start date
        /// </summary>
        public System.DateTime? From { get; set; }

        /// <summary>
        /// End date
        /// </summary>
        public System.DateTime? To { get; set; }

        /// <summary>
        /// Default constructor.
        /// </summary>
        public DateRange()
        {
        }

        /// <summary>
        /// A constructor that initializes the range boundaries.
        /// </summary>
        /// <param name="from"></param>
        /// <param name="to"></param>
        public DateRange(System.DateTime? from, System.DateTime? to)
        {
            // Either bound may be null. No ordering between From and To is enforced here.
            this.From = from;
            this.To = to;
        }


        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public DateRange(DateRange other)
        {
            From = other.From;
            To = other.To;

            // IsDateTimeFilter is carried over only by copying. It has no JSON key on either the
            // load or the save side.
            CopyAdditionalProperties(other);
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public DateRange(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
        {
            // Only the two bounds are read, matching the two keys that ToJson writes.
            From = DataLayer.JsonUtility.LoadDateTime(json, "From");
            To = DataLayer.JsonUtility.LoadDateTime(json, "To");
        }

        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone() { return new DateRange(this); }

        /// <summary>
        /// Serializes the DateRange to JSON
        /// </summary>
        /// <returns></returns>
        public virtual System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> dateFilterJson = new System.Collections.Generic.Dictionary<string, object>();

            DataLayer.JsonUtility.SaveObject(dateFilterJson, "From", From);
            DataLayer.JsonUtility.SaveObject(dateFilterJson, "To", To);

            return dateFilterJson;
        }
        /// <summary>
        /// Load from JSON
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static DateRange FromJson(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
        {
            return new DateRange(json);
        }

        /// <summary>
        /// This flag is kept apart from the range values. Clone preserves it through
        /// CopyAdditionalProperties.
        /// </summary>
        public bool IsDateTimeFilter { get; set; }

        /// <summary>
        /// Copies additional properties
        /// </summary>
        /// <param name="range"></param>
        private void CopyAdditionalProperties(DateRange range)
        {
            IsDateTimeFilter = range.IsDateTimeFilter;
        }
    }
}
