/*
 * Two read-only Json.NET converters turn JSON objects into Dictionary<string, object> and JSON
 * arrays into List<object>, recursing into nested values instead of leaving JObject and JArray
 * tokens. When both are registered on the serializer they call each other through ToObject, so a
 * whole document becomes plain dictionaries, lists and primitive values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Infragistics.ReportPlus.DataLayer
{
    public class GenericsDictionaryConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            return objectType == typeof(Dictionary<string, object>);
        }

        public override object ReadJson(JsonReader reader,
                                Type objectType,
                                 object existingValue,
                             JsonSerializer serializer)
        {
            // Loads the whole object from the reader, so a token that is not an object throws
            // here.
            JObject jsonObject = JObject.Load(reader);

            return ConvertJObjectToDictionary(jsonObject, serializer);
        }

        public override void WriteJson(JsonWriter writer,
                                      object value,
                                     JsonSerializer serializer)
        {
            // Writing is not supported, so these converters serve for reading only.
            throw new NotSupportedException();
        }

        private Dictionary<string, object> ConvertJObjectToDictionary(JObject jsonObject, JsonSerializer serializer)
        {
            var result = new Dictionary<string, object>();
            foreach (var jsonProperty in jsonObject)
            {
                if (jsonProperty.Value.Type == JTokenType.Object)
                {
                    // Passing the serializer lets the registered converters handle nested values;
                    // with both registered, {"a":1,"b":[{"c":true}]} yields a mapped to 1 as a
                    // long and b mapped to a List holding a Dictionary with c mapped to true.
                    result[jsonProperty.Key] = jsonProperty.Value.ToObject<Dictionary<string, object>>(serializer);
                }
                else if (jsonProperty.Value.Type == JTokenType.Array)
                {
                    result[jsonProperty.Key] = jsonProperty.Value.ToObject<List<object>>(serializer);
                }
                else
                {
                    // Scalars are converted without the serializer and become their plain CLR
                    // values, such as long, double, string, bool or null.
                    result[jsonProperty.Key] = jsonProperty.Value.ToObject<object>();
                }
            }

            return result;
        }
    }




    public class GenericsListConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            return objectType == typeof(List<object>);
        }

        public override object ReadJson(JsonReader reader,
                                       Type objectType,
                                       object existingValue,
                                       JsonSerializer serializer)
        {
            JArray jsonArray = JArray.Load(reader);

            // Capacity is set to the array length, and each element follows the same object, array
            // and scalar rules as the dictionary converter.
            var result = new List<object>(jsonArray.Count);
            foreach (var item in jsonArray)
            {
                object convertedItem;
                if (item.Type == JTokenType.Object)
                {
                    convertedItem = item.ToObject<Dictionary<string, object>>(serializer);
                }
                else if (item.Type == JTokenType.Array)
                {
                    convertedItem = item.ToObject<List<object>>(serializer);
                }
                else
                {
                    convertedItem = item.ToObject<object>();
                }
                result.Add(convertedItem);
            }

            return result;
        }

        public override void WriteJson(JsonWriter writer,
                                         object value,
                                         JsonSerializer serializer)
        {
            throw new NotSupportedException();
        }
    }
}
