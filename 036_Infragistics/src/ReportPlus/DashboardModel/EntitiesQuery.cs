using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Entities Query
    /// </summary>
    public class EntitiesQuery : IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// List of selected (output) fields of the query. If empty then all fields are selected.
        /// </summary>
        public System.Collections.Generic.List<EntitiesQueryField> SelectedFields { get; set; }



        /// <summary>
        /// Default constructor.
        /// </summary>
        public EntitiesQuery()
        {
            // A new query starts with an empty list, which by the property's rule selects every
            // field.
            SelectedFields = new System.Collections.Generic.List<EntitiesQueryField>();
                
        }

        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public EntitiesQuery(EntitiesQuery other)
        {
            // Each selected field is cloned into a new list, so the copy's fields can be edited
            // separately.
            SelectedFields = DataLayer.CloneListUtils.CloneList(other.SelectedFields, new System.Collections.Generic.List<EntitiesQueryField>());
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public EntitiesQuery(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
        {
            // The list is created before the key check. JSON without "SelectedFields" therefore
            // gives an empty list, meaning all fields, just like the default constructor.
            SelectedFields = new System.Collections.Generic.List<EntitiesQueryField>();
            if (DataLayer.JsonUtility.ContainsKey(json, "SelectedFields"))
            {
                CPList SelectedFields__list = DataLayer.NativeDataLayerUtility.GetJsonList(json, "SelectedFields");
                // Each entry is turned into a dictionary and wrapped in a new EntitiesQueryField,
                // keeping the stored order.
                for (int SelectedFields__i = 0, SelectedFields__len = ((System.Collections.Generic.List<object>)SelectedFields__list).Count; SelectedFields__i < SelectedFields__len; SelectedFields__i++)
                {
                    SelectedFields.Add(new EntitiesQueryField(DataLayer.NativeDataLayerUtility.GetJsonObject(((System.Collections.Generic.List<object>)SelectedFields__list)[SelectedFields__i])));
                }
            }
        }


        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone() { return new EntitiesQuery(this); }

        /// <summary>
        /// Serializes the EntitiesQuery to JSON
        /// </summary>
        /// <returns></returns>
        public virtual System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> queryJson = new System.Collections.Generic.Dictionary<string, object>();

            // The fields are saved as a container under "SelectedFields", the key the JSON
            // constructor reads.
            DataLayer.JsonUtility.SaveContainer(queryJson, "SelectedFields", SelectedFields);

            return queryJson;
        }
        /// <summary>
        /// Load from JSON
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static EntitiesQuery FromJson(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
        {
            return new EntitiesQuery(json);
        }
    }
}
