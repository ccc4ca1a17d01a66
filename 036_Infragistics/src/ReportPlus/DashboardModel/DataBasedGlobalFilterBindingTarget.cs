using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents a data-based global filter binding target.
    /// </summary>
    public class DataBasedGlobalFilterBindingTarget : BindingTarget, IDashboardModelObject, IJSONSerializable
    {
        #region Properties

        /// <summary>
        /// The global filter field name.
        /// </summary>
        public string GlobalFilterFieldName { get; set; }

        #endregion

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="DataBasedGlobalFilterBindingTarget"/> class.
        /// </summary>
        public DataBasedGlobalFilterBindingTarget()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataBasedGlobalFilterBindingTarget"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public DataBasedGlobalFilterBindingTarget(DataBasedGlobalFilterBindingTarget other) : base(other)
        {
            // GlobalFilterId is not declared in this class, so it is copied here explicitly after
            // base(other) has run, alongside the field name.
            GlobalFilterId = other.GlobalFilterId;
            GlobalFilterFieldName = other.GlobalFilterFieldName;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataBasedGlobalFilterBindingTarget"/> class with specified json.
        /// </summary>
        /// <param name="json"></param>
        public DataBasedGlobalFilterBindingTarget(IReadOnlyDictionary<string, object> json) : base(json)
        {
            // Reads the same two keys that ToJson writes. Renaming a key on only one side breaks
            // the round trip through JSON.
            GlobalFilterId = JsonUtility.LoadString(json, "GlobalFilterId");
            GlobalFilterFieldName = JsonUtility.LoadString(json, "GlobalFilterFieldName");
        }

        #endregion

        #region Methods

        /// <summary>
        /// Creates a copy of <see cref="DataBasedGlobalFilterBindingTarget"/>.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new DataBasedGlobalFilterBindingTarget(this);
        }

        /// <summary>
        /// Returns a JSON representation of <see cref="DataBasedGlobalFilterBindingTarget"/>.
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, object> ToJson()
        {
            var ret = new Dictionary<string, object>();
            // The _type entry is written first so the saved dictionary names its concrete class.
            // Only these three keys are written, and nothing is added by a base call.
            JsonUtility.SaveObject(ret, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(ret, "GlobalFilterId", GlobalFilterId);
            JsonUtility.SaveObject(ret, "GlobalFilterFieldName", GlobalFilterFieldName);
            return ret;
        }
        #endregion

    }
}
