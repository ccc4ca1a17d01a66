using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents bindings (global filters) in <see cref="DataSpec"/>.
    /// </summary>
    public class DataSpecBindings : IDashboardModelObject, IJSONSerializable
    {
        #region Properties

        /// <summary>
        /// Gets the URL binding.
        /// </summary>
        /// <value>
        /// The URL binding.
        /// </value>
        public UrlBinding UrlBinding { get; set; }

        /// <summary>
        /// Gets the bindings.
        /// </summary>
        /// <value>
        /// The bindings.
        /// </value>
        public List<Binding> Bindings { get; set; }

        #endregion
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSpecBindings"/> class.
        /// </summary>
        public DataSpecBindings()
        {
            // Bindings starts as an empty list, while UrlBinding stays null until it is set.
            Bindings = new List<Binding>();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSpecBindings"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public DataSpecBindings(DataSpecBindings other)
        {
            UrlBinding = (UrlBinding)CloneUtils.CloneObject(other.UrlBinding);
            Bindings = CloneListUtils.CloneList<Binding>(other.Bindings,
                new List<Binding>());
        } 

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSpecBindings"/> class
        /// from the specified json.
        /// </summary>
        /// <param name="json"></param>
        public DataSpecBindings(IReadOnlyDictionary<string, object> json)
        {
            // UrlBinding stays null when the key is absent. ToJson then passes that null to
            // SaveJsonObject.
            if (JsonUtility.ContainsKey(json, "UrlBinding"))
            {
                UrlBinding = new UrlBinding(NativeDataLayerUtility.GetJsonObject(json["UrlBinding"]));
            }
            // Bindings is always a list after loading, empty when the key is absent. Entries keep
            // their stored order.
            Bindings = new List<Binding>();
            if (JsonUtility.ContainsKey(json, "Bindings"))
            {
                var fieldsJson = NativeDataLayerUtility.GetJsonList(json, "Bindings");
                for (var i = 0; i < fieldsJson.Count; i++)
                {
                    Bindings.Add(
                        new Binding(NativeDataLayerUtility.GetJsonObject(fieldsJson[i])));
                }
            }
        }
        #endregion
        #region Methods
        /// <summary>
        /// Returns a copy of <see cref="DataSpecBindings"/>.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new DataSpecBindings(this);
        }

        /// <summary>
        /// Returns a JSON representation of <see cref="DataSpecBindings"/>.
        /// </summary>
        /// <returns></returns>
        public virtual Dictionary<string, object> ToJson()
        {
            var ret = new Dictionary<string, object>();
            JsonUtility.SaveJsonObject(ret, "UrlBinding", UrlBinding);
            // Bindings is saved as a container, the list form that GetJsonList reads back in the
            // JSON constructor.
            JsonUtility.SaveContainer(ret, "Bindings", Bindings);
            return ret;
        }

        /// <summary>
        /// Returns a new instance of <see cref="DataSpecBindings"/>.
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static DataSpecBindings FromJson(IReadOnlyDictionary<string, object> json)
        {
            return new DataSpecBindings(json);
        }
        #endregion
    }
}
