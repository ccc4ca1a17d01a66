using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents an input field in data processing.
    /// </summary>
    public class DataProcessingInputField : IDashboardModelObject, IJSONSerializable
    {
        #region Properties
        /// <summary>
        /// Gets or sets the name of the result column.
        /// </summary>
        public string ResultColumnName { get; set; }

        /// <summary>
        /// Gets or sets the name of the input column.
        /// </summary>
        public string InputColumnName { get; set; }

        /// <summary>
        /// Gets or sets the fixed value.
        /// </summary>
        public string FixedValue { get; set; }

        #endregion

        #region Contructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DataProcessingInputField"/> class.
        /// </summary>
        public DataProcessingInputField()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataProcessingInputField"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public DataProcessingInputField(DataProcessingInputField other)
        {
            // All three values are strings, which are immutable, so copying the references gives
            // an independent copy.
            ResultColumnName = other.ResultColumnName;
            InputColumnName = other.InputColumnName;
            FixedValue = other.FixedValue;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataProcessingInputField"/> class from the specified json.
        /// </summary>
        /// <param name="json"></param>
        public DataProcessingInputField(IReadOnlyDictionary<string, object> json)
        {
            // Key names must match those written in ToJson. A missing key is handled by LoadString
            // rather than by the dictionary indexer.
            ResultColumnName = JsonUtility.LoadString(json, "ResultColumnName");
            InputColumnName = JsonUtility.LoadString(json, "InputColumnName");
            FixedValue = JsonUtility.LoadString(json, "FixedValue");
        }

        #endregion

        #region Methods

        /// <summary>
        /// Creates a copy of <see cref="DataProcessingInputField"/>.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new DataProcessingInputField(this);
        }

        /// <summary>
        /// Returns a JSON representation of a <see cref="DataProcessingInputField"/>.
        /// </summary>
        /// <returns></returns>
        public virtual Dictionary<string, object> ToJson()
        {
            // No _type key is written. The DataProcessingTask JSON constructor builds this class
            // directly instead of dispatching on a type name.
            var ret = new Dictionary<string, object>();
            JsonUtility.SaveObject(ret, "ResultColumnName", ResultColumnName);
            JsonUtility.SaveObject(ret, "InputColumnName", InputColumnName);
            JsonUtility.SaveObject(ret, "FixedValue", FixedValue);
            return ret;
        }

        /// <summary>
        /// Returns a new instance of <see cref="DataProcessingInputField"/>.
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static DataProcessingInputField FromJson(IReadOnlyDictionary<string, object> json)
        {
            // Thin wrapper over the JSON constructor, kept alongside the other FromJson factories.
            return new DataProcessingInputField(json);
        }

        #endregion
    }
}
