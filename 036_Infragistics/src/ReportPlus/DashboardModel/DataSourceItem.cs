using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents a data source item of a dashboard.
    /// </summary>
    public class DataSourceItem : BaseDataSourceItem, IDashboardModelObject, IJSONSerializable
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSourceItem"/> class.
        /// </summary>
        public DataSourceItem()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSourceItem"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public DataSourceItem(DataSourceItem other) : base(other)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSourceItem"/> class
        /// from the specified json.
        /// </summary>
        /// <param name="json"></param>
        public DataSourceItem(IReadOnlyDictionary<string, object> json) : base(json)
        {
        }

        /// <summary>
        /// Returns a copy of <see cref="DataSourceItem"/>.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new DataSourceItem(this);
        }

        /// <summary>
        /// Returns a JSON representation of <see cref="DataSourceItem"/>.
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, object> ToJson()
        {
            var ret = new Dictionary<string, object>();
            // _type is written first so the dictionary names its concrete class. The remaining
            // keys are the item's identity, text and container values.
            JsonUtility.SaveObject(ret, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(ret, "Id", Id);
            JsonUtility.SaveObject(ret, "Title", Title);
            JsonUtility.SaveObject(ret, "Description", Description);
            JsonUtility.SaveObject(ret, "Subtitle", Subtitle);
            JsonUtility.SaveObject(ret, "DataSourceId", DataSourceId);
            // HasTabularData and HasAsset are always written, whether true or false.
            JsonUtility.SaveBool(ret, "HasTabularData", HasTabularData);
            JsonUtility.SaveBool(ret, "HasAsset", HasAsset);
            JsonUtility.SaveContainer(ret, "Properties", Properties);
            JsonUtility.SaveContainer(ret, "Settings", Settings);
            JsonUtility.SaveContainer(ret, "Parameters", Parameters);
            JsonUtility.SaveJsonObject(ret, "ResourceItem", ResourceItem);
            // IsTemplate is written only when true, so ordinary items produce no IsTemplate key.
            if (IsTemplate)
            {
                JsonUtility.SaveBool(ret, "IsTemplate", IsTemplate);
            }
            return ret;
        }

        /// <summary>
        /// Optional for created DataSourceItems for the time being
        /// </summary>
        /// <param name="identifier"></param>
        public DataSourceItem(string subTitle, string identifier, string dsId, bool hasTabularData, NativeTypedDictionary properties)
        {
            // Title and Subtitle both take subTitle. Description, Settings, Parameters
            // and ResourceItem are not set by this constructor.
            var self = this;
            self.Id = identifier;
            self.DataSourceId = dsId;
            self.HasTabularData = hasTabularData;
            self.Subtitle = subTitle;
            self.Title = subTitle;
            self.Properties = properties;
        }
        #endregion
    }
}
