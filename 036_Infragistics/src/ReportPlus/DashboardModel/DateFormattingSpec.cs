using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents formatting settings for dates.
    /// </summary>
    public class DateFormattingSpec : FormattingSpec, IDashboardModelObject, IJSONSerializable
    {
        #region Properties

        /// <summary>
        /// Gets or sets the date format.
        /// </summary>
        public string DateFormat { get; set; }

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DateFormattingSpec"/> class.
        /// </summary>
        public DateFormattingSpec()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DateFormattingSpec"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public DateFormattingSpec(DateFormattingSpec other) : base(other)
        {
            // DateFormat is the only property this class adds on top of what base(other) handles.
            DateFormat = other.DateFormat;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DateFormattingSpec"/> class from 
        /// the specified json.
        /// </summary>
        /// <param name="json"></param>
        public DateFormattingSpec(IReadOnlyDictionary<string, object> json) : base(json)
        {
            // Reads the key that ToJson writes. A missing key is handled by LoadString.
            DateFormat = JsonUtility.LoadString(json, "DateFormat");
        }

        #endregion

        #region Methods

        /// <summary>
        /// Returns a copy of <see cref="DateFormattingSpec"/>.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new DateFormattingSpec(this);
        }

        /// <summary>
        /// Returns a JSON representation of <see cref="DateFormattingSpec"/>.
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, object> ToJson()
        {
            var ret = new Dictionary<string, object>();
            JsonUtility.SaveObject(ret, "_type", JsonUtility.GetClassTypeName(this));
            // OverrideDefaultSettings and Locale are inherited but written here, with no base
            // call. A property added to FormattingSpec is therefore saved only if it is also added
            // here.
            JsonUtility.SaveBool(ret, "OverrideDefaultSettings", OverrideDefaultSettings);
            JsonUtility.SaveObject(ret, "Locale", Locale);
            JsonUtility.SaveObject(ret, "DateFormat", DateFormat);
            return ret;
        }

        #endregion
    }
}
