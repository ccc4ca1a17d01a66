using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents an item in a data set.
    /// </summary>
    public class DataSetItem : IDashboardModelObject, IJSONSerializable
    {
        #region Properties

        /// <summary>
        /// Gets or sets the data set item alias.
        /// </summary>
        public string Alias { get; set; }

        /// <summary>
        /// Gets or sets the data set item specification.
        /// </summary>
        public DataSpec DataSpec { get; set; }

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSetItem"/> class.
        /// </summary>
        public DataSetItem()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSetItem"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public DataSetItem(DataSetItem other)
        {
            Alias = other.Alias;
            // Alias is a string and can be shared. DataSpec goes through CloneUtils.CloneObject,
            // so the copy does not simply point at the source's spec.
            DataSpec = (DataSpec)CloneUtils.CloneObject(other.DataSpec);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSetItem"/> class from the specified json.
        /// </summary>
        /// <param name="json"></param>
        public DataSetItem(IReadOnlyDictionary<string, object> json)
        {
            Alias = JsonUtility.LoadString(json, "Alias");
            // DataSpec stays null when the key is absent. It is also null when DataSpec.FromJson
            // does not recognise the stored _type, because that factory returns null.
            if (JsonUtility.ContainsKey(json, "DataSpec"))
            {
                DataSpec = DataSpec.FromJson(
                    NativeDataLayerUtility.GetJsonObject(json["DataSpec"]));
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Creates a copy of the <see cref="DataSetItem"/>.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new DataSetItem(this);
        }

        /// <summary>
        /// Returns a JSON representation of a <see cref="DataSetItem"/>.
        /// </summary>
        /// <returns></returns>
        public virtual Dictionary<string, object> ToJson()
        {
            var ret = new Dictionary<string, object>();
            JsonUtility.SaveObject(ret, "Alias", Alias);
            // The nested spec is saved as its own dictionary. DataSpec.FromJson needs a _type
            // inside it to rebuild the right subclass on load.
            JsonUtility.SaveJsonObject(ret, "DataSpec", DataSpec);
            return ret;
        }

        /// <summary>
        /// Returns a new instance of <see cref="DataSetItem"/>.
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static DataSetItem FromJson(IReadOnlyDictionary<string, object> json)
        {
            return new DataSetItem(json);
        }

        #endregion

    }
}
