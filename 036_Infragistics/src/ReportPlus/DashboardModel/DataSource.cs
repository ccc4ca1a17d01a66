using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents a data source in a dashboard.
    /// </summary>
    public class DataSource : BaseDataSource, IDashboardModelObject, IJSONSerializable
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSource"/> class.
        /// </summary>
        public DataSource()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSource"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public DataSource(DataSource other) : base(other)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSource"/> class
        /// from the specified json.
        /// </summary>
        /// <param name="json"></param>
        public DataSource(IReadOnlyDictionary<string, object> json) : base(json)
        {
        }

        /// <summary>
        /// Returns a copy of <see cref="DataSource"/>.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new DataSource(this);
        }

        /// <summary>
        /// Returns a JSON representation of <see cref="DataSource"/>.
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, object> ToJson()
        {
            var ret = new Dictionary<string, object>();
            // Writes Provider but none of the item-level keys, such as DataSourceId or
            // HasTabularData, that DataSourceItem writes.
            JsonUtility.SaveObject(ret, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(ret, "Id", Id);
            JsonUtility.SaveObject(ret, "Provider", Provider);
            JsonUtility.SaveObject(ret, "Description", Description);
            JsonUtility.SaveObject(ret, "Subtitle", Subtitle);
            JsonUtility.SaveContainer(ret, "Properties", Properties);
            JsonUtility.SaveContainer(ret, "Settings", Settings);
            // As in DataSourceItem, the IsTemplate key appears only when the value is true.
            if (IsTemplate)
            {
                JsonUtility.SaveBool(ret, "IsTemplate", IsTemplate);
            }
            return ret;
        }

        #endregion
    }
}
