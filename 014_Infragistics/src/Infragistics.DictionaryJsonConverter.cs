/*
 * Reads arbitrary JSON into plain .NET values: objects become Dictionary<string, object>, arrays
 * become CPList, and scalar tokens come back as the reader's own value. ReadJson hands the current
 * token to ReadValue. ReadValue skips comments and dispatches on the token type. ReadObject and
 * ReadList call back into ReadValue for every nested value, so nesting of any depth is handled by
 * recursion. Writing is left to the serializer because CanWrite is false. Every error is raised as
 * a JsonSerializationException whose message ends with the reader's path and, when known, its line
 * and position.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using JsonBase = Newtonsoft.Json;
using System.Globalization;


namespace Infragistics
{
    public class DictionaryJsonConverter : JsonBase.JsonConverter
    {
        public override void WriteJson(JsonBase.JsonWriter writer, object value, JsonBase.JsonSerializer serializer)
        {
        }

        public override object ReadJson(JsonBase.JsonReader reader, Type objectType, object existingValue, JsonBase.JsonSerializer serializer)
        {
            // objectType and existingValue are ignored, so the result is always built fresh from
            // the reader's current token.
            return ReadValue(reader);
        }

        public override bool CanConvert(Type objectType)
        {
            // Including typeof(object) means this converter is offered for any member declared as
            // object, not just for dictionary or list members.
            return objectType == typeof(object) ||
                objectType == typeof(Dictionary<string, object>) ||
                objectType == typeof(CPList) || objectType == typeof(CPDictionary);
        }

        public override bool CanWrite
        {
            get
            {
                // Json.NET does not call WriteJson when CanWrite is false and serializes these
                // types itself, so the empty WriteJson body is not used for output.
                return false;
            }
        }

        private object ReadValue(JsonBase.JsonReader reader)
        {
            // Comments placed before a value are stepped over; running out of input while skipping
            // them throws.
            while (reader.TokenType == JsonBase.JsonToken.Comment)
            {
                if (!reader.Read())
                {
                    throw JsonSerializationExceptionCreate(reader, "Unexpected end when reading IDictionary<string, object>.");
                }
            }

            // This is set on the reader itself, so it lasts for every token read afterwards:
            // nested date-like strings stay strings instead of becoming DateTime.
            reader.DateParseHandling = JsonBase.DateParseHandling.None;
            switch (reader.TokenType)
            {
                case JsonBase.JsonToken.StartObject:
                    return ReadObject(reader);
                case JsonBase.JsonToken.StartArray:
                    return ReadList(reader);
                default:
                    // Scalars are returned as the reader already typed them; a JSON null yields
                    // null.
                    if (IsPrimitiveToken(reader.TokenType))
                    {
                        return reader.Value;
                    }

                    // Any other token, such as a stray EndObject or PropertyName, cannot start a
                    // value and is reported with its token type.
                    throw JsonSerializationExceptionCreate(reader, string.Format(CultureInfo.InvariantCulture, "Unexpected token when converting IDictionary<string, object>: {0}", reader.TokenType));
            }
        }

        private object ReadList(JsonBase.JsonReader reader)
        {
            CPList list = new CPList();

            // Each Read moves to the next element. A nested ReadValue call consumes up to its own
            // closing token, so the next Read lands on the following element. "[]" returns an
            // empty CPList.
            while (reader.Read())
            {
                switch (reader.TokenType)
                {
                    case JsonBase.JsonToken.Comment:
                        break;
                    default:
                        var value = ReadValue(reader);

                        list.Add(value);
                        break;
                    case JsonBase.JsonToken.EndArray:
                        return list;
                }
            }

            // The input ended before the matching EndArray.
            throw JsonSerializationExceptionCreate(reader, "Unexpected end when reading IDictionary<string, object>.");
        }

        private object ReadObject(JsonBase.JsonReader reader)
        {
            var dictionary = new Dictionary<string, object>();

            while (reader.Read())
            {
                // Tokens other than the three handled here fall through and are ignored.
                switch (reader.TokenType)
                {
                    case JsonBase.JsonToken.PropertyName:
                        // After the name, one more Read is needed to move the reader onto the
                        // property's value.
                        var propertyName = reader.Value.ToString();

                        if (!reader.Read())
                        {
                            throw JsonSerializationExceptionCreate(reader, "Unexpected end when reading IDictionary<string, object>.");
                        }

                        var value = ReadValue(reader);

                        // The indexer overwrites, so a repeated key keeps the last value:
                        // {"a":1,"a":2} gives a = 2.
                        dictionary[propertyName] = value;
                        break;
                    case JsonBase.JsonToken.EndObject:
                        return dictionary;
                    case JsonBase.JsonToken.Comment:
                        break;
                }
            }

            throw JsonSerializationExceptionCreate(reader, "Unexpected end when reading IDictionary<string, object>.");
        }

        /// <summary>
        /// Undefined, Date and Bytes count as scalar values too, along with the usual JSON
        /// literals.
        /// </summary>
        internal static bool IsPrimitiveToken(JsonBase.JsonToken token)
        {
            switch (token)
            {
                case JsonBase.JsonToken.Integer:
                case JsonBase.JsonToken.Float:
                case JsonBase.JsonToken.String:
                case JsonBase.JsonToken.Boolean:
                case JsonBase.JsonToken.Null:
                case JsonBase.JsonToken.Undefined:
                case JsonBase.JsonToken.Date:
                case JsonBase.JsonToken.Bytes:
                    return true;
            }

            return false;
        }

        private static JsonBase.JsonSerializationException JsonSerializationExceptionCreate(JsonBase.JsonReader reader, string message, Exception ex = null)
        {
            // If the reader does not implement IJsonLineInfo, the cast gives null and the message
            // carries only the path.
            return JsonSerializationExceptionCreate(reader as JsonBase.IJsonLineInfo, reader.Path, message, ex);
        }

        private static JsonBase.JsonSerializationException JsonSerializationExceptionCreate(JsonBase.IJsonLineInfo lineInfo, string path, string message, Exception ex)
        {
            message = JsonPositionFormatMessage(lineInfo, path, message);
            return new JsonBase.JsonSerializationException(message, ex);
        }

        internal static string JsonPositionFormatMessage(JsonBase.IJsonLineInfo lineInfo, string path, string message)
        {
            if (!message.EndsWith(Environment.NewLine))
            {
                message = message.Trim();

                if (!message.EndsWith(".", StringComparison.Ordinal))
                {
                    message += ".";
                }

                message += " ";
            }

            message += string.Format(CultureInfo.InvariantCulture, "Path '{0}'", path);

            if (lineInfo != null && lineInfo.HasLineInfo())
            {
                message += string.Format(CultureInfo.InvariantCulture, ", line {0}, position {1}", lineInfo.LineNumber, lineInfo.LinePosition);
            }

            message += ".";

            return message;
        }
    }
}
