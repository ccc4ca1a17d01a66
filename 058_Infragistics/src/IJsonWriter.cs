/*
 * Builds JSON step by step. Each value kind has a form that takes a property name and a bare Value
 * form without one. Objects and arrays are opened by a start call and closed by an end call, and
 * every number is passed as a double.
 */
namespace Infragistics
{
    public interface IJsonWriter
    {
        void WriteBoolean(string propertyName, bool val);
        void WriteBooleanValue(bool val);
        void WriteEndArray();
        void WriteEndObject();
        void WriteNull(string propertyName);
        void WriteNullValue();
        void WriteNumber(string propertyName, double value);
        void WriteNumberValue(double v);
        void WriteStartArray(string propertyName);
        void WriteStartArray();
        void WriteStartObject(string propertyName);
        void WriteStartObject();
        void WriteString(string propertyName, string c);
        void WriteStringValue(string v);
    }
}
