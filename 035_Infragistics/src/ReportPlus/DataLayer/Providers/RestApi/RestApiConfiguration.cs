/*
 * Turns a JSON connector description into a REST configuration, and builds request URLs from it.
 * The main constructor first runs the parameterless one so the lists and dictionaries exist. It
 * then resolves named lookups in a fixed order: factory tables, field readers, extensions, request
 * parameters, provider fields, iteration settings, optional default pagination and the request
 * body producer. Each provider field gets inherited properties, a column config and an aggregation
 * expression. Field, FieldByInternalName and AllFieldNames scan ProviderFields in order. BuildUrl
 * merges the service URL's own query with values that the request parameters produce.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using Infragistics.ReportPlus.DataLayer.Providers.WebResource;
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi {
	public class RestApiConfiguration {

		public string ConnectorName { get; set; }
		public string ServiceUrl { get; set; }
		public CPDictionary ServiceHeaders { get; set; }
        public IRequestBodyProducer RequestBodyProducer { get; set; }

		public CPList ProviderFields { get; set; } //RestApiProviderField 
		public CPList RestApiRequestParameters { get; set; }
		/// <summary>
		/// Copied from jsonParseConfig together with IterationLevelConfig; this class only stores
		/// both.
		/// </summary>
		public int IterationDepth { get; set; }
		public CPList IterationLevelConfig { get; set; }
		public string DefaultProjectionUrlParameterName { get; set; }
        public CPList Preparers { get; set; }
        public CPList RequestProcessors { get; set; }
        public string DefaultFilteringParameterName { get; set; }
        public RestApiRequestPerformer RequestPerformer { get; set; }
        /// <summary>
        /// Filled only by the JSON constructor from the 'extensions' section; CreateColumnConfig
        /// and the request body lookup later find objects here by name.
        /// </summary>
        public CPDictionary Extensions { get; private set; }
        public bool PreemptiveAuthentication { get; set; }
        public bool Anonymous { get; set; }
        /// <summary>
        /// Assigned last by the JSON constructor; the parameterless constructor leaves it null.
        /// </summary>
        public OAuthProvider OAuthProvider { get; private set; }

        /// <summary>
        /// Gives a default request performer and empty collections, so the Add calls during JSON
        /// loading find them. ServiceHeaders is later replaced by whatever the JSON load returns,
        /// and RequestBodyProducer stays null.
        /// </summary>
        public RestApiConfiguration() {
            this.RequestPerformer = new RestApiRequestPerformer();
            this.Preparers = new CPList();
            this.RequestProcessors = new CPList();
            this.RestApiRequestParameters = new CPList();
            this.Extensions = new CPDictionary();

            this.ProviderFields = new CPList();
            this.ServiceHeaders = new CPDictionary();
        }

		/// <summary>
		/// Loads the resource named jsonResourceName plus '.json' relative to scope, e.g. 'x' loads
		/// 'x.json', and deserializes it into the dictionary form the JSON constructors accept.
		/// </summary>
		public static Dictionary<string, object> ReadJson(System.Type scope, string jsonResourceName) {
            string jsonResource = Infragistics.ReportPlus.DataLayer.Providers.NativeConnectorsUtility.LoadResource(scope, jsonResourceName + ".json");
			return NativeJSONUtility.Deserialize(jsonResource);
		}

        /// <summary>
        /// Passes an empty custom dictionary, so only the built-in request parameter, pagination
        /// and builder types can be named.
        /// </summary>
        public RestApiConfiguration(
            Dictionary<string, object> json,
            OAuthProvider oAuthProvider)
            : this(json, new CPDictionary(), oAuthProvider) {

        }

		/// <summary>
		/// customParamsP has two roles: its entries join the factory table, and its
		/// 'configurationExtensionsPrototypes' entry supplies the prototypes for extensions.
		/// </summary>
		public RestApiConfiguration(Dictionary<string, object> json, CPDictionary customParamsP, OAuthProvider oauthProvider) : this() {
			// A null argument is treated like an empty dictionary, so the later Get and AddAll
			// calls have something to work on.
			if (customParamsP == null) {
				customParamsP = new CPDictionary();
			}

            // Built-in factories, keyed by the names that JSON uses in 'custom_type',
            // 'pagination-type' and 'aggregationExpressionBuilder'.
            CPDictionary defaultRestApiRequestParameterTypes = new CPDictionary {
				{ "hierarchy_level", new RequestParameterHierarchy() },
				{ "projection_parameter", new RestApiProjectionRequestParameter() },
                { "offset-pagination", new RestApiOffsetPagination() }
            };
            // After the merge, this one table serves request parameters, default pagination and
            // aggregation expression builders.
            defaultRestApiRequestParameterTypes.AddAll(customParamsP);
            // Named property sets that apiProviderFields entries pull in through 'inherit'.
            Dictionary<string, object> baseInstances = (Dictionary<string, object>)JsonUtility.LoadObject(json, "baseInstances");

            // Prototypes selected by the 'type' value of each entry in
            // 'fieldJsonReadConfigurators'.
            CPDictionary defaultJsonFieldConfiguratorTypes = new CPDictionary {
                { "fromSubDictionary", new FieldJsonReadFromSubDictionary() },
                { "removePrefix", new FieldJsonRemovePrefix() },
                { "objectProperty", new JsonObjectPropertyReadConfigurator() },
            };

            CPDictionary jsonFieldConfigurators = LoadJsonFieldConfigurators(json, defaultJsonFieldConfiguratorTypes);
            string defaultJsonConfiguratorName = JsonUtility.LoadString(json, "defaultJsonConfiguratorName");
            // With no defaultJsonConfiguratorName, a FieldJsonReadDefaultConfigurator is used.
            // Otherwise the name is looked up among the configurators loaded just above.
            IFieldJsonReadConfigurator defaultJsonReadConfigurator =
                defaultJsonConfiguratorName == null ? new FieldJsonReadDefaultConfigurator()
                : (IFieldJsonReadConfigurator)jsonFieldConfigurators[defaultJsonConfiguratorName];

            // Each format is read in two steps. For example, defaultDateFormatName 'fmtA' together
            // with fmtA 'yyyy-MM-dd' yields 'yyyy-MM-dd'.
            string defaultDateTimeFormat = LoadSettingByRef(json, "defaultDateTimeFormatName");
            string defaultDateFormat = LoadSettingByRef(json, "defaultDateFormatName");

            this.ServiceUrl = JsonUtility.LoadString(json, "ServiceUrl");
			this.ServiceHeaders = JsonUtility.LoadCPDictionary(json, "serviceHeaders");
			this.DefaultProjectionUrlParameterName = JsonUtility.LoadString(json, "defaultProjectionUrlParameterName");
			this.DefaultFilteringParameterName = JsonUtility.LoadString(json, "defaultFilteringParameterName");
			// Left as null when the section is absent; the loop below guards against that.
			CPList restApiRequestParameterJsonConfig = (CPList)JsonUtility.LoadObject(json, "requestParameters");

            // An absent prototype table becomes empty, so the extensions loop can still index it.
            CPDictionary configurationExtensionsPrototypes = (CPDictionary)customParamsP.Get("configurationExtensionsPrototypes");
            if (configurationExtensionsPrototypes == null) {
                configurationExtensionsPrototypes = new CPDictionary();
            }

            Dictionary<string, object> extensions = (Dictionary<string, object>)JsonUtility.LoadObject(json, "extensions");
            if (extensions != null) {
                foreach (string name in NativeDataLayerUtility.GetJsonKeysList(extensions)) {
                    Dictionary<string, object> json2 = (Dictionary<string,object>)extensions[name];

                    string type = JsonUtility.LoadString(json2, "type");
                    // The entry's 'type' selects a prototype. A factory prototype builds a new
                    // object from the entry; any other prototype is stored as is, so entries with
                    // the same non-factory type share one instance.
                    object prototype = configurationExtensionsPrototypes[type];
                    this.Extensions[name] = prototype is IConfigurationObjectFactory 
                        ? ((IConfigurationObjectFactory)prototype).Create(json2) : prototype;
                }
            }

			// The null test in the loop condition makes a missing 'requestParameters' section add
			// nothing.
			for (int i = 0; restApiRequestParameterJsonConfig != null && i < restApiRequestParameterJsonConfig.Count; i++) {
				Dictionary<string, object> restApiRequestParameterJson = (Dictionary<string, object>)restApiRequestParameterJsonConfig[i];
                string customType = JsonUtility.LoadString(restApiRequestParameterJson, "custom_type");
                // Entries without 'custom_type' become plain RestApiRequestParameter objects.
                // Other entries are built by the factory registered under that name, whether
                // built-in or custom.
                RestApiRequestParameter restApiRequestParameter = customType == null ?
                    new RestApiRequestParameter(restApiRequestParameterJson)
					: ((RestApiRequestParameterFactory)defaultRestApiRequestParameterTypes[customType]).RestApiRequestParameter(restApiRequestParameterJson);

				// List order is kept, and BuildUrl later runs the parameters in this order.
				this.RestApiRequestParameters.Add(restApiRequestParameter);
			}

			Dictionary<string, object> jsonParseConfig = (Dictionary<string, object>)JsonUtility.LoadObject(json, "jsonParseConfig");
			// columnsConfig serves both field paths: a lookup table when apiProviderFields exists,
			// and the sole field source otherwise.
			CPList columnsConfig = (CPList)JsonUtility.LoadObject(jsonParseConfig, "columnsConfig");

            // When 'apiProviderFields' is present it alone defines the fields, and columnsConfig
            // only supplies per-field column entries.
            CPList apiProviderFieldConfigs = (CPList)JsonUtility.LoadObject(json, "apiProviderFields");
            if (apiProviderFieldConfigs != null) {
                for (int i = 0; i < apiProviderFieldConfigs.Count; i++) {
                    Dictionary<string, object> apiProviderFieldConfig = (Dictionary<string, object>)apiProviderFieldConfigs[i];
                    // Inheritance must be merged before the field is built, because the
                    // constructor reads only this dictionary. The JSON entry is changed in place.
                    AddInheritedProperties(apiProviderFieldConfig, baseInstances);

                    RestApiProviderField apiField = new RestApiProviderField(apiProviderFieldConfig);
                    // Extensions were built earlier, so value converter names inside column
                    // configs can resolve here.
                    apiField.ColumnConfig = CreateColumnConfig(apiField, defaultJsonReadConfigurator, jsonFieldConfigurators, columnsConfig, 
                        defaultDateTimeFormat, defaultDateFormat, this.Extensions);
                    // Runs after construction because it needs the field's own expression and
                    // builder name.
                    InitAggregationExpression(apiField, defaultRestApiRequestParameterTypes);

                    this.ProviderFields.Add(apiField);
                }
            } else { // legacy column config
                for (int i = 0; i < columnsConfig.Count; i++) {
                    Dictionary<string, object> columnConfig = (Dictionary<string, object>)columnsConfig[i];
                    this.ProviderFields.Add(RestApiProviderField.CreateWithColumnConfig(columnConfig));
                }
            }

            this.IterationDepth = JsonUtility.LoadInt(jsonParseConfig, "iterationDepth");
            this.IterationLevelConfig = (CPList)JsonUtility.LoadObject(jsonParseConfig, "iterationLevelConfig");

            // this will add either a pagination preparer or a request processor or both
            bool useDefaultPagination = JsonUtility.LoadBool(json, "useDefaultPagination", false);
            // 'default-pagination' is read only when useDefaultPagination is true. 'next-page-url'
            // is constructed directly; any other pagination-type is created by the factory
            // registered under that name.
            if (useDefaultPagination) {
                Dictionary<string, object> defaultPagination = (Dictionary<string, object>)JsonUtility.LoadObject(json, "default-pagination");
                string paginationType = JsonUtility.LoadString(defaultPagination, "pagination-type");

                object paginationInstance = (paginationType == "next-page-url")
                    ? new RestApiNextPageUrlPagination(defaultPagination)
                    : ((IConfigurationObjectFactory)defaultRestApiRequestParameterTypes[paginationType]).Create(defaultPagination);

                // The same instance goes into each list whose interface it implements. Any state
                // it keeps is therefore shared between preparing requests and processing
                // responses.
                if (paginationInstance is IRestApiRequestPreparer) {
                    this.Preparers.Add(paginationInstance);
                }

                if (paginationInstance is IRestApiResponseProcessor) {
                    this.RequestProcessors.Add(paginationInstance);
                }
            }

            // Here 'type' names an extension, not a class. The producer is set only if that
            // extension exists and implements IRequestBodyProducer; otherwise RequestBodyProducer
            // stays null.
            var requestBodyProducerJson = (Dictionary<string, object>)JsonUtility.LoadObject(json, "requestBodyProducer");
            if (requestBodyProducerJson != null) {
                var type = JsonUtility.LoadString(requestBodyProducerJson, "type");
                if (type != null && this.Extensions.ContainsKey(type)) {
                    object container = this.Extensions[type];
                    if (container is IRequestBodyProducer) {
                        this.RequestBodyProducer = (IRequestBodyProducer) container;
                    }
                }
            }

            this.OAuthProvider = oauthProvider;
        }

        /// <summary>
        /// An explicit aggregationExpression wins. Otherwise a named builder, looked up in the
        /// merged factory table, computes the expression from the field. With neither, the
        /// expression stays null.
        /// </summary>
        private void InitAggregationExpression(
            RestApiProviderField providerField,
            CPDictionary customParams) {

            if (providerField.AggregationExpression != null) {
                return;
            }
            if (providerField.AggregationExpressionBuilder == null) {
                return;
            }
            IRestApiAggregationExpressionBuilder builder =
                (IRestApiAggregationExpressionBuilder)customParams[providerField.AggregationExpressionBuilder];
            providerField.AggregationExpression = builder.AggregationExpression(providerField);
        }

        /// <summary>
        /// Returns null when the referring key is missing, and also when the key it names is
        /// missing.
        /// </summary>
        private static string LoadSettingByRef(Dictionary<string, object> json, string settingRef) {
            string result = null;
            string settingName = JsonUtility.LoadString(json, settingRef);
            if (settingName != null) {
                result = JsonUtility.LoadString(json, settingName);
            }
            return result;
        }

        /// <summary>
        /// Copies from the named base instance only the keys the entry lacks, so the entry's own
        /// values win. For example, base {type:'number', isMeasure:true} with entry {inherit:'b',
        /// type:'text'} ends with type 'text' and isMeasure true.
        /// </summary>
        private static void AddInheritedProperties(Dictionary<string, object> entry, Dictionary<string, object> baseInstances) {
            string inheritRefName = JsonUtility.LoadString(entry, "inherit");
            if (inheritRefName == null) {
                return;
            }

            Dictionary<string, object> baseProperties = (Dictionary<string, object>)JsonUtility.LoadObject(baseInstances, inheritRefName);
            foreach (string baseKey in NativeDataLayerUtility.GetJsonKeysList(baseProperties)) {
                if (!entry.ContainsKey(baseKey)) {
                    entry[baseKey] = baseProperties[baseKey];
                }
            }
        }

        /// <summary>
        /// Each named entry's 'type' picks a prototype, and the prototype's Create builds the
        /// configurator from that entry's JSON. A missing section yields an empty dictionary.
        /// </summary>
        private static CPDictionary LoadJsonFieldConfigurators(Dictionary<string, object> json, CPDictionary jsonFieldConfiguratorTypes) {
            CPDictionary result = new CPDictionary();
            Dictionary<string, object> jsonFieldConfigurators = (Dictionary<string,object>)JsonUtility.LoadObject(json, "fieldJsonReadConfigurators");
            if (jsonFieldConfigurators == null) {
                return result;
            }
            foreach (string name in NativeDataLayerUtility.GetJsonKeysList(jsonFieldConfigurators)) {
                Dictionary<string, object> jsonFieldConfiguratorJson = (Dictionary<string,object>)jsonFieldConfigurators[name];
                string jsonFieldConfiguratorTypeName = JsonUtility.LoadString(jsonFieldConfiguratorJson, "type");
                IFieldJsonReadConfigurator jsonFieldConfiguratorType = (IFieldJsonReadConfigurator)jsonFieldConfiguratorTypes[jsonFieldConfiguratorTypeName];
                result[name] = jsonFieldConfiguratorType.Create(jsonFieldConfiguratorJson);
            }
            return result;
        }

        /// <summary>
        /// Linear scan by ProviderName; returns the first match, or null.
        /// </summary>
        public RestApiProviderField Field(string fieldName) {
            for (int i = 0; i < this.ProviderFields.Count; i++) {
                RestApiProviderField field = (RestApiProviderField)this.ProviderFields[i];
                if (field.ProviderName == fieldName) {
                    return field;
                }
            }
            return null;
        }

        /// <summary>
        /// Same as Field but matches InternalName, the name that column configs and filtering
        /// defaults are keyed by.
        /// </summary>
        public RestApiProviderField FieldByInternalName(string internalName) {
            for (int i = 0; i < this.ProviderFields.Count; i++) {
                RestApiProviderField field = (RestApiProviderField)this.ProviderFields[i];
                if (field.InternalName == internalName) {
                    return field;
                }
            }
            return null;
        }

        /// <summary>
        /// Names come in ProviderFields order, and duplicates are kept.
        /// </summary>
        public List<string> AllFieldNames() {
            List<string> result = new List<string>();
            for (int i = 0; i < this.ProviderFields.Count; i++) {
                RestApiProviderField field = (RestApiProviderField)this.ProviderFields[i];
                result.Add(field.ProviderName);
            }
            return result;
        }

        /// <summary>
        /// Builds the URL in steps. First urlParameterValues are applied to ServiceUrl. Then the
        /// request parameters add their query entries, and finally the URL's query string is
        /// rebuilt from the merged set.
        /// </summary>
        public string BuildUrl(CPDictionary urlParameterValues) {

            string url = WebResourceUtils.AddURLParameters(this.ServiceUrl, urlParameterValues);

			CPDictionary queryParameterValues = new CPDictionary();

			// Each request parameter reads the same urlParameterValues and may add entries to
			// queryParameterValues, in list order.
			for (int i = 0; i < this.RestApiRequestParameters.Count; i++) {
				RestApiRequestParameter reqParamConfig = (RestApiRequestParameter)this.RestApiRequestParameters[i];
                reqParamConfig.BuildUrl(urlParameterValues, queryParameterValues);
			}

            // The URL's existing query parameters go in first. Computed names and values are then
            // URI-encoded and assigned, so a computed entry replaces an existing key equal to its
            // encoded name.
            CPDictionary queryValues = new CPDictionary();
            queryValues.AddAll(CPStringUtility.GetQueryParametersDictionary(url, false));
            CPList keys = NativeDictionaryUtility.GetKeys(queryParameterValues);
            for (int i = 0; i < keys.Count; i++) {
                string name = (string)keys[i];
                queryValues[NativeStringUtility.EncodeURIQueryParam(name)] = NativeStringUtility.EncodeURIQueryParam(NativeStringUtility.ToString(queryParameterValues[name]));
            }
            return RQHTTPUtils.ReplaceQueryString(url, queryValues, false);
        }

        /// <summary>
        /// Chooses the source in this order: a dynamic configurator name yields null; next, a named
        /// configurator; next, the columnsConfig entry named by ColumnConfigEntryName or else
        /// InternalName; last, the default configurator.
        /// </summary>
        private static Dictionary<string, object> CreateColumnConfig(RestApiProviderField apiField,
            IFieldJsonReadConfigurator defaultFieldJsonReadConfigurator, CPDictionary fieldJsonReadConfigurators,
            CPList columnsConfig, string defaultDateTimeFormat, string defaultDateFormat, CPDictionary extensions) {

            if (apiField.JsonDynamicConfiguratorName != null) {
                return null;
            }

            Dictionary<string, object> result;
            if (apiField.JsonConfiguratorName != null) {
                result = ((IFieldJsonReadConfigurator)fieldJsonReadConfigurators.Get(apiField.JsonConfiguratorName)).
                        Configuration(apiField);
            } else {
                string configEntryName = apiField.ColumnConfigEntryName != null ? apiField.ColumnConfigEntryName
                    : apiField.InternalName;
                Dictionary<string, object> columnConfig = TabularDataSourceConfig.ColumnConfigJson(columnsConfig,
                    configEntryName);
                if (columnConfig != null) {
                    result = columnConfig;
                } else {
                    result = defaultFieldJsonReadConfigurator.Configuration(apiField);
                }
            }

            // An existing 'dateFormat' is kept. DateTime fields get the default date-time format
            // and Date fields the default date format, and nothing is added when the chosen
            // default is null.
            if (result != null && !result.ContainsKey("dateFormat")) {
                string dateFormat = null;
                if (apiField.Type == DashboardDataType.DateTime && defaultDateTimeFormat != null) {
                    dateFormat = defaultDateTimeFormat;
                } else if (apiField.Type == DashboardDataType.Date) {
                    dateFormat = defaultDateFormat;
                }
                if (dateFormat != null) {
                    result["dateFormat"] = dateFormat;
                }
            }

            // 'valueConverterExtension' names an extension; that object is stored under
            // 'valueConverter' as a ValueConverter.
            if (result != null && result.ContainsKey("valueConverterExtension")) {
                string valueConverterExtensionName = (string) result["valueConverterExtension"];
                result["valueConverter"] = (ValueConverter) extensions.Get(valueConverterExtensionName);
            }

            return result;
        }
	}
}
