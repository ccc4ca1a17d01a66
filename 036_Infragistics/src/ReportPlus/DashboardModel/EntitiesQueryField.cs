using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Entities Query Field
    /// </summary>
    public class EntitiesQueryField : IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// The name to be used in queries (if needed)
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Full Entity path specification. This is the chain of relationships from 
        /// primary entity to current field? ["Information Technology Supervisors"]["Information Technology Group"]["Information Technology"]["Information Technology Supervisor"]["Full Name"]
        /// </summary>
        public System.Collections.Generic.List<string> Path { get; set; }

        /// <summary>
        /// Default constructor.
        /// </summary>
        public EntitiesQueryField()
        {
            // Path starts empty rather than null, so segments can be appended straight away.
            Path = new System.Collections.Generic.List<string>();
                
        }

        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public EntitiesQueryField(EntitiesQueryField other)
        {
            Name = other.Name;
            // The path is copied into a new list, so adding or removing segments on the clone
            // leaves the source untouched.
            Path = DataLayer.CloneListUtils.CloneList(other.Path, new System.Collections.Generic.List<string>());
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public EntitiesQueryField(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
        {
            Name = DataLayer.JsonUtility.LoadString(json, "Name");
            // Segment order follows the relationship chain from the primary entity to the field,
            // so the list must keep its order. Here Path is whatever LoadStringList returns for
            // the key.
            Path = DataLayer.JsonUtility.LoadStringList(json, "Path");
        }


        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone() { return new EntitiesQueryField(this); }

        /// <summary>
        /// Serializes the EntitiesQueryField to JSON
        /// </summary>
        /// <returns></returns>
        public virtual System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> queryJson = new System.Collections.Generic.Dictionary<string, object>();

            DataLayer.JsonUtility.SaveObject(queryJson, "Name", Name);
            // The path is saved as a string list in its current order, which the JSON constructor
            // reads back.
            DataLayer.JsonUtility.SaveStringList(queryJson, "Path", Path);

            return queryJson;
        }
        /// <summary>
        /// Load from JSON
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static EntitiesQueryField FromJson(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
        {
            return new EntitiesQueryField(json);
        }
    }
}
