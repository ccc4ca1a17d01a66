/*
 * Json.NET converter that builds JSON objects as Dictionary<string, object>, including when the
 * target type is plain object.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using Newtonsoft.Json.Linq;

namespace Infragistics.ReportPlus.DataLayer
{
    internal class DictionaryJsonConverter :  CustomCreationConverter<Dictionary<string, object>>
    {
        public override Dictionary<string, object> Create(Type objectType)
        {
            return new Dictionary<string, object>();
        }

        public override bool CanConvert(Type objectType)
        {
            return (objectType == typeof (object)) || objectType == typeof (Dictionary<string, object>) || base.CanConvert(objectType);
        }

        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            // Only object and null tokens reach the base converter, which fills the dictionary
            // made by Create, while arrays and primitives are deserialized by the serializer's
            // default handling.
            if (reader.TokenType != JsonToken.StartObject && reader.TokenType != JsonToken.Null)
            {
                return serializer.Deserialize(reader);
            }
            return base.ReadJson(reader, objectType, existingValue, serializer);
        }
    }
}
