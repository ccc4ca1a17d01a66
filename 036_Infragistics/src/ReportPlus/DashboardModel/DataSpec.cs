using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents a specification for data bound to a widget.
    /// </summary>
    public abstract class DataSpec : IJSONSerializable
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSpec"/> class.
        /// </summary>
        protected DataSpec()
        {
            // Expiration is in minutes: 1440 = 24 × 60, one day. The JSON constructor uses the
            // same fallback for a missing key, so change both together.
            Expiration = 1440; // minutes = 24 hours
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSpec"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        protected DataSpec(DataSpec other)
        {
            // DataSourceItem and Bindings are passed through CloneUtils.CloneObject rather than
            // assigned by reference. Expiration is a plain int copy.
            DataSourceItem = (BaseDataSourceItem)CloneUtils.CloneObject(other.DataSourceItem);
            Expiration = other.Expiration;
            Bindings = (DataSpecBindings)CloneUtils.CloneObject(other.Bindings);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSpec"/> class from
        /// the specified json.
        /// </summary>
        /// <param name="json"></param>
        protected DataSpec(IReadOnlyDictionary<string, object> json)
        {
            // DataSourceItem stays null when the key is absent. Bindings does the same further
            // down.
            if (JsonUtility.ContainsKey(json, "DataSourceItem"))
            {
                DataSourceItem = BaseDataSourceItem.FromJson(
                    NativeDataLayerUtility.GetJsonObject(json["DataSourceItem"]));
            }
            // A missing Expiration falls back to 1440, matching the default constructor.
            Expiration = JsonUtility.LoadInt(json, "Expiration", 1440);
            if (JsonUtility.ContainsKey(json, "Bindings"))
            {
                Bindings = new DataSpecBindings(NativeDataLayerUtility.GetJsonObject(json["Bindings"]));
            }
        }
        #endregion
        #region Properties

        /// <summary>
        /// Gets or sets the data source item.
        /// </summary>
        public BaseDataSourceItem DataSourceItem { get; set; }

        /// <summary>
        /// Gets or sets the expiration.
        /// </summary>
        public int Expiration { get; set; }

        /// <summary>
        /// The widget data binidngs
        /// </summary>
        public DataSpecBindings Bindings { get; set; }

        #endregion
        #region Methods

        /// <summary>
        /// When overridden in the inheriting class, gets whether the specified data spec supports
        /// numerical aggregation.
        /// </summary>
        public abstract bool SupportsNumericAggregation { get; }

        /// <summary>
        /// When overridden in the inheriting class, gets whether the specified data spec
        /// supports data filters.
        /// </summary>
        public abstract bool SupportsDataFilters { get; }

        /// <summary>
        /// When overridden in the inheriting class, gets whether the specified data spec
        /// supports date aggregation.
        /// </summary>
        public abstract bool SupportsDateAggregation { get; }

        /// <summary>
        /// When overridden in the inheriting class, gets whether the data spec returns tabular data.
        /// </summary>
        public abstract bool IsTabular { get; }

        public abstract bool IsXmla { get; }

        /// <summary>
        /// Returns a JSON representation of the specified data spec.
        /// </summary>
        /// <returns></returns>
        public abstract Dictionary<string, object> ToJson();

        /// <summary>
        /// Returns a new instance of <see cref="DataSpec"/> class.
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static DataSpec FromJson(IReadOnlyDictionary<string, object> json)
        {
            // Check the type of the JSON descriptor
            var jsonType = json.ContainsKey("_type") ? (string)json["_type"] : null;


            // Each branch calls the subclass JSON constructor, which runs the base JSON
            // constructor first. A missing or unknown _type returns null. A non-string _type makes
            // the cast above throw InvalidCastException.
            if (jsonType == "ResourceDataSpecType")
            {
                return new ResourceDataSpec(json);
            }
            if (jsonType == "TabularDataSpecType")
            {
                return new TabularDataSpec(json);
            }
            if (jsonType == "TextBoxDataSpecType")
            {
                return new TextBoxDataSpec(json);
            }
            if (jsonType == "XmlaDataSpecType")
            {
                return new XmlaDataSpec(json);
            }
            if (jsonType == "EmbeddedDataSpecType")
            {
                return new EmbeddedDataSpec(json);
            }
            return null;
        }

        #endregion
    }
}
