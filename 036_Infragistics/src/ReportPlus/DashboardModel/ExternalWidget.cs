using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// A widget whose data is provided through data spec bindings.
    /// </summary>
    public class ExternalWidget : BaseWidget, IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// Specifies the data bindings of the widget.
        /// </summary>
        public DataSpecBindings Bindings { get; set; }



        /// <summary>
        /// Default constructor.
        /// </summary>
        public ExternalWidget() { }

        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public ExternalWidget(ExternalWidget other)
            : base(other)
        {
            // The bindings are deep-cloned through CloneUtils, so the copied widget's bindings can
            // change without affecting the source.
            Bindings = (DataSpecBindings)DataLayer.CloneUtils.CloneObject(other.Bindings);
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public ExternalWidget(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // Without the key, Bindings stays null, and DashboardBindings then returns null too.
            if (DataLayer.JsonUtility.ContainsKey(json, "Bindings")) Bindings = new DataSpecBindings(DataLayer.NativeDataLayerUtility.GetJsonObject(json["Bindings"]));
        }


        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone() { return new ExternalWidget(this); }

        /// <summary>
        /// Serializes the ExternalWidget to JSON
        /// </summary>
        /// <returns></returns>
        public override System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> visualizationJson = new System.Collections.Generic.Dictionary<string, object>();
            // Id, RowSpan and ColumnSpan come from the base widget and are written here along with
            // the bindings.
            DataLayer.JsonUtility.SaveObject(visualizationJson, "_type", DataLayer.JsonUtility.GetClassTypeName(this));
            DataLayer.JsonUtility.SaveObject(visualizationJson, "Id", Id);
            DataLayer.JsonUtility.SaveInt(visualizationJson, "RowSpan", RowSpan);
            DataLayer.JsonUtility.SaveInt(visualizationJson, "ColumnSpan", ColumnSpan);
            DataLayer.JsonUtility.SaveJsonObject(visualizationJson, "Bindings", Bindings);
            return visualizationJson;
        }

        /// <summary>
        /// This returns the same Bindings instance, so changes made through either property are
        /// visible through both.
        /// </summary>
        public override DataSpecBindings DashboardBindings { get { return Bindings; } }

    }
}
