/*
 * Static helpers that turn JSON response strings into model objects. There are two parsing paths.
 * ParseValues reads a "values" array through NativeDataLayerUtility.ParseJson and casts it to a
 * list of dictionaries; the data source info, credentials and item info readers use it. The others
 * wrap the string in CPJSONObject, unwrap a ReportPlusResponse, and read its Result as a CPList.
 * Only the provider-metadata reader returns null on an empty result, and only the
 * additional-metadata reader turns a server error into an exception.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal;
using System;
using System.Collections.Generic;

namespace Infragistics
{
    public class RestApiDeserializers
    {
        public static ProviderMetadata ParseGetProviderMetadataResponse(string json)
        {
            // Only the first element is used; any further values are ignored, and a missing or
            // empty list yields null.
            CPList values = CPJSONObject.CreateFromString(json).ResolveListForKey("values");

            if (values != null && values.Count > 0)
            {
                return new ProviderMetadata((Dictionary<string, object>)values[0]);
            }
            else
            {
                return null;
            }
        }
        internal static IEnumerable<DataSourceInfo> ParseDataSourceInfoListResponse(string json)
        {
            var result = new List<DataSourceInfo>();
            var valueItems = ParseValues(json);
            foreach (var jsonItem in valueItems)
            {
                var dsi = DeserializeDataSourceInfo(jsonItem);
                result.Add(dsi);
            }
            return result;
        }
        private static DataSourceInfo DeserializeDataSourceInfo(Dictionary<string, object> itemJson)
        {
            // Id, Title, ProviderType and Subtitle are required string keys, and a missing one
            // throws KeyNotFoundException. The three trailing fields may be absent.
            return new DataSourceInfo((string)itemJson["Id"], (string)itemJson["Title"], (string)itemJson["ProviderType"], (string)itemJson["Subtitle"], OptionalInt(itemJson, "DefaultRefreshRate"), OptionalBool(itemJson, "ProcessDataOnServerDefaultValue"), OptionalBool(itemJson, "ProcessDataOnServerReadOnly"));
        }
        private static int? OptionalInt(Dictionary<string, object> jsonObject, string key)
        {
            // An absent key gives null. A present value must be a boxed int or null, since
            // unboxing to int? accepts nothing else.
            return jsonObject.ContainsKey(key) ? (int?)jsonObject[key] : null;
        }
        private static bool? OptionalBool(Dictionary<string, object> jsonObject, string key)
        {
            // Same rule as OptionalInt: null when absent, otherwise the value must be a boxed bool
            // or null.
            return jsonObject.ContainsKey(key) ? (bool?)jsonObject[key] : null;
        }

        internal static Exception CloudErrorToException(CloudError error)
        {
            // Keeps only the error message; other CloudError fields are dropped.
            return new Exception(error.ErrorMessage);
        }

        internal static LabelIdentifierPair DeserializeGetCredentialsInfoResponse(string json)
        {
            // Reads only the first value; an empty list throws ArgumentOutOfRangeException.
            return DeserializeLabelIdentifierPair(ParseValues(json)[0]);
        }

        private static List<Dictionary<string, object>> ParseValues(string json)
        {
            var dic = (Dictionary<string, object>)NativeDataLayerUtility.ParseJson(json);
            // The root must be an object whose "values" entry is a List of Dictionary items, as
            // produced by ParseJson; any other shape fails the cast.
            return (List<Dictionary<string, object>>)dic["values"];
        }

        private static LabelIdentifierPair DeserializeLabelIdentifierPair(Dictionary<string, object> itemJson)
        {
            // Label and Identifier are both required string keys.
            return new LabelIdentifierPair((string)itemJson["Label"], (string)itemJson["Identifier"]);
        }

        internal static List<LabelIdentifierPair> DeserializeLabelIdentifierPairList(string json)
        {
            var valueItems = ParseValues(json);
            var result = new List<LabelIdentifierPair>();
            foreach (var itemJson in valueItems)
            {
                var lip = DeserializeLabelIdentifierPair(itemJson);
                result.Add(lip);
            }
            return result;
        }

        internal static List<MetadataItem> ParseGetAdditionalMetadataResponse(string json)
        {
            ReportPlusResponse response = ReportPlusRequestBase.ParseReportPlusResponseUtility(CPJSONObject.CreateFromString(json));
            // A server error is thrown as an Exception carrying the error message, which callers
            // see as a faulted task.
            if (response.Error != null)
            {
                throw CloudErrorToException(response.Error);
            }
            // Result must be a CPList whose items are dictionaries; each item becomes one
            // MetadataItem, in order.
            CPList list = (CPList)response.Result;
            var result = new List<MetadataItem>();
            for (int i = 0; i < list.Count; i++)
            {
                MetadataItem mi = MetadataItem.FromJson((Dictionary<string, object>)list[i]);
                result.Add(mi);
            }
            return result;
        }

        internal static MetadataItem ParseGetRootResponse(string json)
        {
            // No error check is made here; the root item is the first entry of Result.
            return MetadataItem.FromJson((Dictionary<string, object>)((CPList)(ReportPlusRequestBase.ParseReportPlusResponseUtility(CPJSONObject.CreateFromString(json)).Result))[0]);
        }

        internal static BaseDataSource ParseFindDataSourceResponse(string json)
        {
            // Casts the first Result entry to Dictionary and then to IReadOnlyDictionary, the form
            // BaseDataSource.FromJson takes.
            return BaseDataSource.FromJson((IReadOnlyDictionary<string, object>)(Dictionary<string, object>)((CPList)(ReportPlusRequestBase.ParseReportPlusResponseUtility(CPJSONObject.CreateFromString(json)).Result))[0]);
        }

        internal static DataSourceInfo ParseGetDataSourceInfoResponse(string json)
        {
            // Uses the same required and optional key rules as the list reader, applied to the
            // first value only.
            return DeserializeDataSourceInfo(ParseValues(json)[0]);
        }

        internal static IEnumerable<DataSourceItemInfo> ParseDataSourceItemInfoListResponse(string json)
        {
            var result = new List<DataSourceItemInfo>();
            var valueItems = ParseValues(json);
            foreach (var jsonItem in valueItems)
            {
                var dsii = DeserializeDataSourceItemInfo(jsonItem);
                result.Add(dsii);
            }
            return result;
        }
        private static DataSourceItemInfo DeserializeDataSourceItemInfo(Dictionary<string, object> itemJson)
        {
            // The nested "DataSource" object follows the DataSourceInfo key rules. Here the
            // optional flag key is ProcessDataOnServer rather than the DataSourceInfo's two
            // ProcessDataOnServer keys.
            return new DataSourceItemInfo((string)itemJson["Id"], (string)itemJson["Title"], DeserializeDataSourceInfo((Dictionary<string, object>)itemJson["DataSource"]), OptionalInt(itemJson, "DefaultRefreshRate"), OptionalBool(itemJson, "ProcessDataOnServer"));
        }
    }
}
