using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents data processing tasks. 
    /// </summary>
    public abstract class DataProcessingTask : IJSONSerializable
    {

        #region Properties

        /// <summary>
        /// Gets the list of <see cref="DataProcessingInputField"/> elements.
        /// </summary>
        public List<DataProcessingInputField> InputFields { get; set; }

        /// <summary>
        /// Gets the list of <see cref="DataProcessingOutputField"/> elements.
        /// </summary>
        public List<DataProcessingOutputField> OutputFields { get; set; }

        /// <summary>
        /// Gets the parameters list.
        /// </summary>
        public NativeTypedDictionary Parameters { get; set; }

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DataProcessingTask"/> class.
        /// </summary>
        protected DataProcessingTask()
        {
            // Both lists and the parameter dictionary start non-null, so callers can add fields or
            // parameters without a null check.
            InputFields = new List<DataProcessingInputField>();
            OutputFields = new List<DataProcessingOutputField>();
            Parameters = new NativeTypedDictionary();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataProcessingTask"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        protected DataProcessingTask(DataProcessingTask other)
        {
            // A fresh list is passed as the target of each copy, so the copy never holds the same
            // list instance as other.
            InputFields = CloneListUtils.CloneList<DataProcessingInputField>(other.InputFields,
                new List<DataProcessingInputField>());
            OutputFields = CloneListUtils.CloneList<DataProcessingOutputField>(other.OutputFields,
                new List<DataProcessingOutputField>());
            Parameters = CloneUtils.CloneDictionary(other.Parameters);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataProcessingTask"/> class with the specified json.
        /// </summary>
        /// <param name="json">The json.</param>
        protected DataProcessingTask(IReadOnlyDictionary<string, object> json)
        {
            // The lists are created before the keys are checked. A missing InputFields or
            // OutputFields key therefore leaves an empty list, never null.
            InputFields = new List<DataProcessingInputField>();

            if (JsonUtility.ContainsKey(json, "InputFields"))
            {
                var fieldsJson = NativeDataLayerUtility.GetJsonList(json, "InputFields");
                // Each stored entry is turned into a dictionary and passed to the field
                // constructor. The stored order of the fields is kept.
                for (var i = 0; i < fieldsJson.Count; i++)
                {
                    InputFields.Add(new DataProcessingInputField(
                        NativeDataLayerUtility.GetJsonObject(fieldsJson[i])));
                }
            }

            OutputFields = new List<DataProcessingOutputField>();

            if (JsonUtility.ContainsKey(json, "OutputFields"))
            {
                var fieldsJson = NativeDataLayerUtility.GetJsonList(json, "OutputFields");
                for (var i = 0; i < fieldsJson.Count; i++)
                {
                    OutputFields.Add(new DataProcessingOutputField(
                        NativeDataLayerUtility.GetJsonObject(fieldsJson[i])));
                }
            }

            Parameters = JsonUtility.LoadTypedDictionary(json, "Parameters");
        }

        /// <summary>
        /// Returns a JSON representation of the <see cref="DataProcessingTask"/>.
        /// </summary>
        /// <returns></returns>
        public abstract Dictionary<string, object> ToJson();

        /// <summary>
        /// Returns a new instance of <see cref="DataProcessingTask"/>.
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static DataProcessingTask FromJson(IReadOnlyDictionary<string, object> json)
        {
            // Check the type of the JSON descriptor
            var jsonType = json.ContainsKey("_type") ? (string)json["_type"] : null;

            // Dispatches on _type. A missing or unrecognised type returns null, so callers must
            // handle null. If _type holds a non-string value, the cast above throws
            // InvalidCastException.
            if (jsonType == "AmazonMLDataProcessingTaskType")
            {
                return new AmazonMLDataProcessingTask(json);
            }
            if (jsonType == "AzureMLDataProcessingTaskType")
            {
                return new AzureMLDataProcessingTask(json);
            }
            if (jsonType == "BigQueryMLDataProcessingTaskType")
            {
                return new BigQueryMLDataProcessingTask(json);
            }
            return null;
        }

        #endregion

    }
}
