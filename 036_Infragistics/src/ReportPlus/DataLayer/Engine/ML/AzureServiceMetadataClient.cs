/*
 * Fetches an Azure ML service's Swagger JSON and extracts what is needed to call its execute
 * endpoint: the full execute URL, the name and fields of the input and output arrays, and any
 * global parameters. The asynchronous GetServiceMetadata issues a GET and hands the parsed JSON to
 * the synchronous overload. That overload checks host, basePath, schemes and paths, picks the
 * execute path, then fills one AzureServiceMetadata through LoadExecutionRequest followed by
 * LoadExecutionResults. Both walk from the POST operation to a $ref, resolve it in the document's
 * definitions with ResolveDefinition, and read fields with LoadMetadataFields and LoadFields. A
 * failed check reports a ReportPlusError to the error handler, and the overall result is then
 * null.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel.DataSources.Library.Metadata;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Core;
using Infragistics.ReportPlus.DataLayer.Providers.WebResource;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Infragistics.ReportPlus.DataLayer.Engine.ML
{
    /// <summary>
    /// Holds no state of its own: every member is static, and the partly parsed document, the
    /// metadata being filled and the error handler are passed along as arguments.
    /// </summary>
    public class AzureServiceMetadataClient
    {
        /// <summary>
        /// Requests an azure discovery descriptor asynchronously and passes the parsed metadata to the success handler.
        /// </summary>
        /// <param name="context"></param>
        /// <param name="swaggerUrl">The URL of the SWAGGER document.</param>
        /// <param name="successHandler">Receives the parsed metadata.</param>
        /// <param name="errorHandler">Receives request or parsing errors.</param>
        /// <returns>A task handle for the request.</returns>
        public static TaskHandle GetServiceMetadata(IDataLayerContext context, string swaggerUrl, DataLayerObjectSuccessBlock successHandler, DataLayerErrorBlock errorHandler)
        {
            // The URL is kept in a local so that the error callback below can name it in the
            // converted error.
            string url = swaggerUrl;
            TaskHandle taskHandle = new TaskHandle();

            HttpRequestBuilder builder = new HttpRequestBuilder();
            builder.SetURL(url);
            builder.SetHttpMethod(SessionHTTPMethod.Get);
            builder.SetAccept("application/json");
            builder.SetResponseType(SessionResponseType.JSON);
            // SetResponseType asks for JSON, so the payload is cast to CPJSONObject. A null
            // payload ends the request without calling either handler.
            builder.SetRequestSuccessBlock(delegate (RequestBase r, object o)
            {
                CPJSONObject swaggerJson = (CPJSONObject)o;
                if (swaggerJson == null)
                {
                    return;
                }

                // The synchronous overload reports its own parse errors to errorHandler, so
                // successHandler runs only when a complete metadata object comes back.
                AzureServiceMetadata metadata = GetServiceMetadata(swaggerJson, errorHandler);
                if (metadata != null)
                    successHandler.Invoke(metadata);
            }
            );
            // Transport failures are converted to a ReportPlusError that carries the requested
            // URL.
            builder.SetErrorHandler(delegate (CloudError e)
            {
                errorHandler.Invoke(WebResourceMetadataProvider.GetRPErrorFromCloudError(e, url, ""));
            });
            builder.SetRetainRequest(true);
            RequestBase result = builder.Build();
            result.Execute();

            return taskHandle;
        }

        /*
         * @return https if it is in the list, otherwise the first one in the list.
         */
        private static string GetPreferredScheme(CPList schemes)
        {
            // A null list counts as empty, so the loop does not run and null is returned. The
            // caller then rejects the document for a missing scheme.
            int n = schemes == null ? 0 : schemes.Count;

            string s = null;
            // The first entry becomes the default, and a later "https" replaces it and ends the
            // search. For ["http","https"] the result is "https"; for ["http","ftp"] it is "http";
            // for ["https","http"] the first entry is already "https".
            for (int i = 0; i < n; i++)
            {
                string scheme = (string)schemes[i];
                if (s == null)
                {
                    s = scheme;
                }
                else if (scheme == "https")
                {
                    s = "https";
                    break;
                }
            }
            return s;
        }

        /// <summary>
        /// Parses an already downloaded Swagger object. The host, basePath and scheme are all
        /// required because they form the execute URL. A missing piece is reported to errorHandler
        /// and null is returned.
        /// </summary>
        public static AzureServiceMetadata GetServiceMetadata(CPJSONObject swaggerJson, DataLayerErrorBlock errorHandler)
        {
            string host = swaggerJson.ResolveStringForKey("host");
            string basePath = swaggerJson.ResolveStringForKey("basePath");
            string scheme = GetPreferredScheme(swaggerJson.ResolveListForKey("schemes"));
            if (string.IsNullOrEmpty(host) || string.IsNullOrEmpty(basePath) || string.IsNullOrEmpty(scheme))
            {
                errorHandler.Invoke(new ReportPlusError("Invalid SWAGGER document: host, basePath and schemes are required"));
                return null;
            }

            CPJSONObject paths = swaggerJson.ResolveJSONForKey("paths");
            if (paths == null)
            {
                errorHandler.Invoke(new ReportPlusError("Invalid SWAGGER document, no paths property found"));
                return null;
            }

            // Only the first key starting with "/execute?" is used, taken in the order GetKeys
            // returns. The query string stays part of the key and therefore part of the URL.
            CPList keys = paths.GetKeys();
            int iCount = keys.Count;
            string executePathKey = null;
            for (int i = 0; i < iCount; i++)
            {
                string key = (string)keys[i];
                if (key.StartsWith("/execute?"))
                {
                    executePathKey = key;
                    break;
                }
            }
            if (executePathKey == null)
            {
                errorHandler.Invoke(new ReportPlusError("No execute path found"));
                return null;
            }

            CPJSONObject executePath = paths.ResolveJSONForKey(executePathKey);
            CPJSONObject definitions = swaggerJson.ResolveJSONForKey("definitions");
            if (definitions == null)
            {
                errorHandler.Invoke(new ReportPlusError("Invalid SWAGGER document, no definitions property found"));
                return null;
            }

            // Request data is loaded before the results. If either step fails, the partly filled
            // metadata is dropped and null is returned without a second error report, since the
            // failing step has already reported.
            AzureServiceMetadata metadata = new AzureServiceMetadata();
            if (!LoadExecutionRequest(metadata, executePath, definitions, errorHandler))
                return null;
            if (!LoadExecutionResults(metadata, executePath, definitions, errorHandler))
                return null;

            metadata.ExecuteUrl = scheme + "://" + host + basePath + executePathKey;

            return metadata;
        }

        /*
         * Load request information out of the {paths:{executePath:{post:{...
         */
        private static bool LoadExecutionRequest(AzureServiceMetadata metadata, CPJSONObject executePath, CPJSONObject definitions, DataLayerErrorBlock errorHandler)
        {
            // The request body is the "parameters" entry named "body". Its schema $ref names a
            // definition whose properties must include Inputs and may include GlobalParameters.
            CPJSONObject post = executePath.ResolveJSONForKey("post");
            if (post == null)
            {
                errorHandler.Invoke(new ReportPlusError("No POST method found for executing the request"));
                return false;
            }

            CPJSONObject body = GetObjectInList(post.ResolveListForKey("parameters"), "name", "body");
            if (body == null)
            {
                errorHandler.Invoke(new ReportPlusError("No body definition found for executing the request"));
                return false;
            }
            CPJSONObject bodySchema = body.ResolveJSONForKey("schema");
            if (bodySchema == null)
            {
                errorHandler.Invoke(new ReportPlusError("No schema found in body definition"));
                return false;
            }

            CPJSONObject resolvedBodyDefinition = ResolveDefinition(bodySchema, definitions, "body definition", errorHandler);
            if (resolvedBodyDefinition == null)
                return false;

            CPJSONObject bodyProperties = resolvedBodyDefinition.ResolveJSONForKey("properties");
            if (bodyProperties == null)
            {
                errorHandler.Invoke(new ReportPlusError("Properties not found in definition referenced by body"));
                return false;
            }

            // GlobalParameters is optional and is handled only after Inputs has loaded
            // successfully.
            CPJSONObject inputsProperty = bodyProperties.ResolveJSONForKey("Inputs");
            CPJSONObject globalParametersProperty = bodyProperties.ResolveJSONForKey("GlobalParameters");
            if (inputsProperty == null)
            {
                errorHandler.Invoke(new ReportPlusError("No Inputs property specified for input body"));
                return false;
            }

            CPJSONObject inputDefinition = ResolveDefinition(inputsProperty, definitions, "Inputs", errorHandler);
            if (inputDefinition == null)
                return false;
            // On success this sets InputPropertyName and InputFields on metadata.
            if (!LoadMetadataFields(metadata, inputDefinition, definitions, true, errorHandler))
                return false;

            if (globalParametersProperty != null)
            {
                CPJSONObject globalParameters = ResolveDefinition(globalParametersProperty, definitions, "GlobalParameters", errorHandler);
                if (globalParameters == null)
                    return false;
                // The "parameters" argument is only the label used in LoadFields' error message.
                CPList loaded = LoadFields(globalParameters, "parameters", errorHandler);
                if (loaded == null)
                    return false;

                // When the document has no GlobalParameters, this member is left as it was.
                metadata.GlobalParameters = loaded;
            }

            return true;
        }

        /*
         * Load execution results out of {paths:{executePath:{post:{responses:{200:{schema:{definitions:{...
         */
        private static bool LoadExecutionResults(AzureServiceMetadata metadata, CPJSONObject executePath, CPJSONObject definitions, DataLayerErrorBlock errorHandler)
        {
            // The POST lookup is repeated because this method receives only executePath, not the
            // operation LoadExecutionRequest already found.
            CPJSONObject post = executePath.ResolveJSONForKey("post");
            if (post == null)
            {
                errorHandler.Invoke(new ReportPlusError("No POST method found for executing the request"));
                return false;
            }

            CPJSONObject responses = post.ResolveJSONForKey("responses");
            if (responses == null)
            {
                errorHandler.Invoke(new ReportPlusError("No responses found in request definition"));
                return false;
            }
            // Only the "200" response is read, and any other status codes in the document are
            // ignored.
            CPJSONObject response200 = responses.ResolveJSONForKey("200");
            if (response200 == null)
            {
                errorHandler.Invoke(new ReportPlusError("No 200 response found in request definition"));
                return false;
            }
            CPJSONObject schema = response200.ResolveJSONForKey("schema");
            if (schema == null)
            {
                errorHandler.Invoke(new ReportPlusError("No schema found in response definition"));
                return false;
            }

            CPJSONObject resolvedSchemaDefinition = ResolveDefinition(schema, definitions, "response definition", errorHandler);
            if (resolvedSchemaDefinition == null)
                return false;

            CPJSONObject schemaProperties = resolvedSchemaDefinition.ResolveJSONForKey("properties");
            if (schemaProperties == null)
            {
                errorHandler.Invoke(new ReportPlusError("Properties not found in definition referenced by response"));
                return false;
            }

            CPJSONObject resultsProperty = schemaProperties.ResolveJSONForKey("Results");
            if (resultsProperty == null)
            {
                errorHandler.Invoke(new ReportPlusError("No Results property specified for response"));
                return false;
            }

            CPJSONObject resultDefinition = ResolveDefinition(resultsProperty, definitions, "Results", errorHandler);
            if (resultDefinition == null)
                return false;
            // On success this sets OutputPropertyName and OutputFields on metadata.
            if (!LoadMetadataFields(metadata, resultDefinition, definitions, false, errorHandler))
                return false;

            return true;
        }

        /*
         * Load input or output fields out of a swagger document
         */
        private static bool LoadMetadataFields(AzureServiceMetadata metadata, CPJSONObject definition, CPJSONObject definitions, bool isInput, DataLayerErrorBlock errorHandler)
        {
            // The definition must hold exactly one property. That property must be an array whose
            // items carry a $ref to the definition describing one row.
            CPJSONObject properties = definition.ResolveJSONForKey("properties");

            CPList keys = properties.GetKeys();
            if (keys.Count != 1)
            {
                errorHandler.Invoke(new ReportPlusError("Invalid number of input properties: " + keys.Count));
                return false;
            }
            // Normally there should only be one property here, per the Azure Discovery doc, but we start with the
            // one and only property to find the name.
            string propertyName = (string)keys[0];
            CPJSONObject property = properties.ResolveJSONForKey(propertyName);

            string propertyType = property.ResolveStringForKey("type");
            if (propertyType == null || propertyType != "array")
            {
                errorHandler.Invoke(new ReportPlusError("Invalid property type: " + propertyType));
                return false;
            }

            CPJSONObject items = property.ResolveJSONForKey("items");
            if (items == null)
            {
                errorHandler.Invoke(new ReportPlusError("items element expected for array type"));
                return false;
            }

            // The label, either "input attribute" or "output attribute", only shapes error
            // messages.
            CPJSONObject resolvedItemsDefinition = ResolveDefinition(items, definitions, (isInput ? "input" : "output") + " attribute", errorHandler);
            if (resolvedItemsDefinition == null)
                return false;

            CPList loaded = LoadFields(resolvedItemsDefinition, (isInput ? "input" : "output") + " attribute", errorHandler);
            if (loaded == null)
                return false;

            // isInput picks which pair of metadata members receives the results. For example, an
            // Inputs definition whose single array property is "input1" sets InputPropertyName to
            // "input1" and InputFields to that row's fields.
            if (isInput)
            {
                metadata.InputPropertyName = propertyName;
                metadata.InputFields = loaded;
            }
            else
            {
                metadata.OutputPropertyName = propertyName;
                metadata.OutputFields = loaded;
            }
            return true;
        }

        /*
         * @param definition {CPJSONObject} a JSON object in the form {"properties":{...
         * @return {CPList(AzureServiceMetadataField)}
         */
        private static CPList LoadFields(CPJSONObject definition, string attributeName, DataLayerErrorBlock errorHandler)
        {
            CPJSONObject fields = definition.ResolveJSONForKey("properties");
            if (fields == null)
            {
                errorHandler.Invoke(new ReportPlusError("No properties found for " + attributeName + " definition"));
                return null;
            }

            CPList keys = fields.GetKeys();
            // Keys are sorted case-insensitively, so field order follows the names rather than the
            // document: "b", "A", "c" become "A", "b", "c".
            NativeDataLayerUtility.SortList(keys, delegate (object a, object b)
            {
                return NativeDataLayerUtility.CompareLiteralCaseInsensitive((string)a, (string)b);
            });
            int n = keys.Count;

            CPList fieldList = new CPList();
            for (int i = 0; i < n; i++)
            {
                string name = (string)keys[i];
                // Type and format are copied as given, with no conversion or validation here.
                CPJSONObject field = fields.ResolveJSONForKey(name);

                string type = field.ResolveStringForKey("type");
                string format = field.ResolveStringForKey("format");

                AzureServiceMetadataField f = new AzureServiceMetadataField();
                f.Name = name;
                f.Type = type;
                f.Format = format;
                fieldList.Add(f);
            }
            return fieldList;
        }

        /*
         * @param parent {CPJSONObject} in the format {$ref:"#/definitions/InputExecutionRequest"}
         * @param definitions {CPJSONObject} in the format {InputExecutionRequest:{...
         * @param name {string}
         * @param errorHandler
         * @return the value of the definition, or null if it cannot be found. Fires the error handler if null is returned.
         */
        private static CPJSONObject ResolveDefinition(CPJSONObject parent, CPJSONObject definitions, string name, DataLayerErrorBlock errorHandler)
        {
            // Newtonsoft.Json likes to mess with the '$' to '_' so accommodate for both
            string reference = parent.ResolveStringForKey("_ref");

            if (reference == null) // for unchanged standard references
                reference = parent.ResolveStringForKey("$ref");

            if (reference == null)
            {
                errorHandler.Invoke(new ReportPlusError("No $ref found in " + name));
                return null;
            }
            // Only local references into this document's definitions object are followed.
            if (!reference.StartsWith("#/definitions/"))
            {
                errorHandler.Invoke(new ReportPlusError("Invalid $ref found in " + name));
                return null;
            }
            // Strips the prefix so the remainder is looked up as a top-level key of definitions.
            // When that lookup fails, the error fires and the null result is still returned.
            string definitionName = CPStringUtility.Substring(reference, "#/definitions/".Length);
            CPJSONObject definition = definitions.ResolveJSONForKey(definitionName);
            if (definition == null)
            {
                errorHandler.Invoke(new ReportPlusError("Definition not found: " + definitionName));
            }
            return definition;
        }

        /**
         * @return the first object in the list whose attribute equals the value, otherwise null;
         */
        private static CPJSONObject GetObjectInList(CPList list, string attributeName, string value)
        {
            // A null list behaves as empty and yields null, which the caller reports as a missing
            // body.
            int n = list == null ? 0 : list.Count;
            for (int i = 0; i < n; i++)
            {
                // The patch edits the list's own JObject items in place, for every item scanned up
                // to the match, before each is converted. Items that are not JObjects are
                // converted unchanged.
                if (list[i] is JObject)
                {
                    // Newtonsoft likes to parse 'schema.$ref' into 'schema._ref' so patch it up so that
                    // the chained call to ResolveJSONForKey('schema').ResolveStringForKey('$ref') works.
                    JObject listItem = (JObject)list[i];
                    if (listItem["schema"] is JObject)
                    {
                        JObject schema = (JObject)listItem["schema"];
                        JToken token = schema["$ref"];
                        if (token != null)
                        {
                            schema.Remove("$ref");
                            schema["_ref"] = token;
                        }
                    }
                }

                CPJSONObject cpObject = JsonUtility.GetCPJSONObject(list[i]);
                string val = cpObject.ResolveStringForKey(attributeName);
                // Matching is exact and case-sensitive, and the first match wins.
                if (val != null && val == value)
                {
                    return cpObject;
                }
            }
            return null;
        }
    }
}
