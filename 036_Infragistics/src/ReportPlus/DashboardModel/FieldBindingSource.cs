using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Binding source which uses field name as an identifier
    /// </summary>
    public class FieldBindingSource : BindingSource, IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// The field name to display
        /// </summary>
        public string FieldName { get; set; }

        /// <summary>
        /// Default constructor
        /// </summary>
        public FieldBindingSource() { }

        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public FieldBindingSource(FieldBindingSource other)
            : base(other)
        {
            // The base copy constructor copies the inherited binding state. Only the field name is
            // added here.
            FieldName = other.FieldName;
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public FieldBindingSource(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // The field name identifies this binding source, so it must survive the round trip
            // under the same "FieldName" key.
            FieldName = DataLayer.JsonUtility.LoadString(json, "FieldName");
        }


        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone() { return new FieldBindingSource(this); }

        /// <summary>
        /// Serializes the FieldBindingSource to JSON
        /// </summary>
        /// <returns></returns>
        public override System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> bindingJson = new System.Collections.Generic.Dictionary<string, object>();
            // The class name is stored under "_type" so the saved dictionary records which binding
            // source subclass it came from.
            DataLayer.JsonUtility.SaveObject(bindingJson, "_type", DataLayer.JsonUtility.GetClassTypeName(this));
            DataLayer.JsonUtility.SaveObject(bindingJson, "FieldName", FieldName);
            return bindingJson;
        }
    }
}
