using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents a date-based global filter binding target.
    /// </summary>
    public class DateGlobalFilterBindingTarget : BindingTarget, IDashboardModelObject, IJSONSerializable
    {
        #region Properties

        /// <summary>
        /// Gets or sets the global filter field name.
        /// </summary>
        public string GlobalFilterFieldName { get; set; }
        #endregion
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="DateGlobalFilterBindingTarget"/> class.
        /// </summary>
        public DateGlobalFilterBindingTarget()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DateGlobalFilterBindingTarget"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public DateGlobalFilterBindingTarget(DateGlobalFilterBindingTarget other) : base(other)
        {
            // GlobalFilterId is not declared in this class and is copied explicitly. The two
            // assignments are independent, so their order does not matter.
            GlobalFilterFieldName = other.GlobalFilterFieldName;
            GlobalFilterId = other.GlobalFilterId;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DateGlobalFilterBindingTarget"/> class from
        /// the specified json.
        /// </summary>
        /// <param name="json"></param>
        public DateGlobalFilterBindingTarget(IReadOnlyDictionary<string, object> json) : base(json)
        {
            GlobalFilterFieldName = JsonUtility.LoadString(json, "GlobalFilterFieldName");
            // Reads the same two keys that ToJson writes. Renaming one on only one side breaks the
            // round trip.
            GlobalFilterId = JsonUtility.LoadString(json, "GlobalFilterId");
        }

        #endregion
        #region Methods

        /// <summary>
        /// Returns a copy of <see cref="DateGlobalFilterBindingTarget"/>.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new DateGlobalFilterBindingTarget(this);
        }

        /// <summary>
        /// Returns a JSON representation of <see cref="DateGlobalFilterBindingTarget"/>.
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, object> ToJson()
        {
            var ret = new Dictionary<string, object>();
            // _type names the concrete class. DataBasedGlobalFilterBindingTarget writes the same
            // other two keys, so _type is the only entry that tells the two targets apart.
            JsonUtility.SaveObject(ret, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(ret, "GlobalFilterFieldName", GlobalFilterFieldName);
            JsonUtility.SaveObject(ret, "GlobalFilterId", GlobalFilterId);
            return ret;
        }

        #endregion
    }
}
