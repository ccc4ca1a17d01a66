using Infragistics.ReportPlus.DataLayer;
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// When serialized, contains the entire data for a widget, so that it can be reused in write-back operations. The widget
    /// is passed through a properly configured data provider
    /// </summary>
    public class EmbeddedDataSpec : DataSpec, IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// Always returns false for EmbeddedDataSpec.
        /// </summary>
        public override bool SupportsNumericAggregation
        {
            get
            {
                // All five capability flags are fixed at false, whatever data the spec holds.
                return false;
            }
        }

        /// <summary>
        /// Always returns false for EmbeddedDataSpec.
        /// </summary>
        public override bool SupportsDataFilters
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Always returns false for EmbeddedDataSpec.
        /// </summary>
        public override bool SupportsDateAggregation
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Always returns false for EmbeddedDataSpec.
        /// </summary>
        public override bool IsTabular
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Always returns false for EmbeddedDataSpec.
        /// </summary>
        public override bool IsXmla
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// The setter is private, and the only assignment shown is in FromResource. Instances built
        /// through the constructors keep false.
        /// </summary>
        public bool IsResource { get; private set; }

        /// <summary>
        /// Returns a JSON representation of the specified data spce.
        /// </summary>
        /// <returns></returns>
        public override Dictionary<string, object> ToJson()
        {
            // Only the embedded fields are written. The inherited DataSpec properties
            // DataSourceItem, Expiration and Bindings are not part of this dictionary.
            var ret = new Dictionary<string, object>();
            JsonUtility.SaveObject(ret, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(ret, "Data", Data);
            JsonUtility.SaveObject(ret, "WidgetId", WidgetId);
            JsonUtility.SaveObject(ret, "Error", Error);
            JsonUtility.SaveObject(ret, "Visualization", Visualization);
            JsonUtility.SaveObject(ret, "Resource", Resource);
            return ret;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="EmbeddedDataSpec"/> class.
        /// </summary>
        public EmbeddedDataSpec()
        {

        }

        /// <summary>
        /// Initializes a new instance of the <see cref="EmbeddedDataSpec"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        public EmbeddedDataSpec(DataSpec other) : base(other)
        {
            var embedded = other as EmbeddedDataSpec;
            if (embedded != null)
            {
                Data = embedded.Data;
                WidgetId = embedded.WidgetId;
                Error = embedded.Error;
                Visualization = embedded.Visualization;
                Resource = embedded.Resource;
                IsResource = embedded.IsResource;
            }
           
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="EmbeddedDataSpec"/> class
        /// from the specified json.
        /// </summary>
        /// <param name="json"></param>
        public EmbeddedDataSpec(IReadOnlyDictionary<string, object> json) : base(json)
        {
            // The Data and Resource keys must be present. The IReadOnlyDictionary indexer throws
            // KeyNotFoundException for a missing key, unlike the LoadString calls beside it.
            Data = NativeDataLayerUtility.GetJsonObject(json["Data"]);
            WidgetId = JsonUtility.LoadString(json, "WidgetId");
            Error = JsonUtility.LoadString(json, "Error");
            Visualization = JsonUtility.LoadString(json, "Visualization");
            Resource = NativeDataLayerUtility.GetJsonObject(json["Resource"]);

        }

        /// <summary>
        /// Data for the widget in JSON format.
        /// </summary>
        /// <value>
        /// The data.
        /// </value>
        public IReadOnlyDictionary<string, object> Data { get; set; }

        /// <summary>
        /// Identifier of the widget.
        /// </summary>
        /// <value>
        /// The widget identifier.
        /// </value>
        public String WidgetId { get; set; }

        /// <summary>
        /// Error that occured while fetching the data.
        /// </summary>
        /// <value>
        /// The error.
        /// </value>
        public String Error { get; set; }

        /// <summary>
        /// Visualization type String for the widget.
        /// </summary>
        /// <value>
        /// The visialization.
        /// </value>
        public String Visualization { get; set; }

        /// <value>
        /// The resource
        /// </value>
        public IReadOnlyDictionary<string, object> Resource { get; set; }

        /// <summary>
        /// Creates a new instance of <see cref="EmbeddedDataSpec" /> with <see cref="EmbeddedDataSpec.Data" /> field data set to a dictionary containing the data as returned by <see cref="IDataTableResult.ToJson" /> for the specified <paramref name="data" />.
        /// </summary>
        /// <param name="data">The data object.</param>
        /// <param name="widget">The widget.</param>
        /// <returns></returns>
        public static EmbeddedDataSpec FromData(IDataTableResult data, Widget widget)
        {
            // widget must not be null because its Id is read. A null data leaves Data null.
            // Visualization holds the class type name of the widget's visualization spec.
            return new EmbeddedDataSpec() { Data = data != null ? data.ToJson() : null,
                WidgetId = widget.Id,
                Visualization = JsonUtility.GetClassTypeName(widget.VisualizationDataSpec) };
        }
        
        /// <summary>
        /// Creates a new instance of <see cref="EmbeddedDataSpec" /> with 
        /// <see cref="EmbeddedDataSpec.Data" /> 
        /// field data set to a dictionary containing the base64 encoded data of the specified <paramref name="resource" />.
        /// </summary>
        /// <param name="base64">The resource data encoded with base64.</param>
        /// <param name="resource">The resource.</param>
        /// <param name="widget">The widget.</param>
        /// <returns></returns>
        public static EmbeddedDataSpec FromResource(String base64, IReadOnlyDictionary<string, object> resource, Widget widget)
        {
            // The content type comes from _contentType, falling back to ContentType when that is
            // null or empty. If both are missing, concatenation treats null as empty and gives
            // "data:;base64, ..." as the content.
            var contentType = new Dictionary<string, object>();
            var contentTypeValue = JsonUtility.LoadString(resource, "_contentType");
            if (contentTypeValue == null || contentTypeValue == "") {
                contentTypeValue = JsonUtility.LoadString(resource, "ContentType");
            }
            // Example: content type image/png and base64 "AAAA" give "data:image/png;base64,
            // AAAA", stored under the key content. Note the space after the comma.
            JsonUtility.SaveJsonObject(contentType, "content", "data:" + contentTypeValue + ";base64, " + base64);
            return new EmbeddedDataSpec() {
                Data = contentType,
                WidgetId = widget.Id,
                Resource = resource,
                Visualization = JsonUtility.GetClassTypeName(widget.VisualizationDataSpec),
                IsResource = true
            };
        }
        
        /// <summary>
        /// Creates a new instance of <see cref="EmbeddedDataSpec" /> with <see cref="EmbeddedDataSpec.Error" /> field containing the specified error.
        /// </summary>
        /// <param name="error">The error.</param>
        /// <param name="widget">The widget.</param>
        /// <returns></returns>
        public static EmbeddedDataSpec FromError(String error, Widget widget)
        {
            // Only Error and WidgetId are set. Data, Visualization and Resource stay null, and
            // widget must not be null.
            return new EmbeddedDataSpec() { Error = error, WidgetId = widget.Id };
        }

        /// <summary>
        /// Gets the <see cref="IDataTableResult" /> object providing tabular access to the data of this spec.
        /// </summary>
        /// <returns></returns>
        public DataTableResult GetTableResult()
        {
            // Each call wraps the current Data in a new DataTableResult, so results are not cached
            // between calls.
            return new DataTableResult(Data);
        }

        /// <summary>
        /// Creates a copy of the instance.
        /// </summary>
        /// <returns></returns>
        public virtual object Clone()
        {
            return new EmbeddedDataSpec(this);
        }


    }
}
