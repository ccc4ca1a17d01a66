using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Includes settings related to DateTime fields
    /// </summary>
    public class DateTimeFieldSettings : FieldSettings, IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// The start month of the fiscal year.
        /// </summary>
        public int DateFiscalYearStartMonth { get; set; }
        /// <summary>
        /// Indicate whether the displayed DateTime value is in Local Time Zone.
        /// </summary>
        public bool DisplayInLocalTimeZone { get; set; }

        /// <summary>
        /// Default constructor
        /// </summary>
        public DateTimeFieldSettings()
        {
        }

        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public DateTimeFieldSettings(DateTimeFieldSettings other)
            : base(other)
        {
            // The base copy constructor handles the inherited settings. Only the two date-specific
            // values are copied here.
            DateFiscalYearStartMonth = other.DateFiscalYearStartMonth;
            DisplayInLocalTimeZone = other.DisplayInLocalTimeZone;
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public DateTimeFieldSettings(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // The month is accepted as stored, with no range check. Elsewhere 0 stands for "no
            // fiscal start month" when a field has no date settings.
            DateFiscalYearStartMonth = DataLayer.JsonUtility.LoadInt(json, "DateFiscalYearStartMonth");
            DisplayInLocalTimeZone = DataLayer.JsonUtility.LoadBool(json, "DisplayInLocalTimeZone");
        }

        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone()
        {
            return new DateTimeFieldSettings(this);
        }

        /// <summary>
        /// Serializes the DateTimeFieldSettings to JSON
        /// </summary>
        /// <returns></returns>
        public override System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> settingsJson = new System.Collections.Generic.Dictionary<string, object>();

            // The saved dictionary names this subclass under "_type". After it come only the
            // fiscal month and the time-zone flag.
            DataLayer.JsonUtility.SaveObject(settingsJson, "_type", DataLayer.JsonUtility.GetClassTypeName(this));

            DataLayer.JsonUtility.SaveInt(settingsJson, "DateFiscalYearStartMonth", DateFiscalYearStartMonth);
            DataLayer.JsonUtility.SaveBool(settingsJson, "DisplayInLocalTimeZone", DisplayInLocalTimeZone);

            return settingsJson;
        }
    }
}
